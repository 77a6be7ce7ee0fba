' Shows a project's name and remark in a dialog, taking them either from the passed record or from
' a record fetched by its id on a background worker. Save requires a non-blank name that does not
' already exist, may reset the parent number, inserts the record and keeps the returned id. It
' then calls MoveProject with that id as both arguments and closes with OK; Cancel or a load error
' closes with No.
Imports System.Data.SQLite
Imports App.Data
Imports App.Models
Imports BSlibc

Namespace ProjectForms
Partial Class ProjectEditForm

    Dim mProject As ProjectRecord = New ProjectRecord
    Dim mLoadFromDb As Boolean
    ''' <summary>
    ''' The record is shared with the caller, so edits made by ReadRecord are visible to the caller
    ''' unless DoWork has replaced mProject.
    ''' </summary>
    Public Sub New(ByRef 参数 As ProjectRecord, Optional ByVal loadFromDb As Boolean = False)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        mProject = 参数
        mLoadFromDb = loadFromDb
    End Sub

    Private Sub ProjectEditForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        If mLoadFromDb Then
            ' Only the repository call runs off the UI thread; the text boxes are filled in
            ' RunWorkerCompleted.
            BackgroundWorker1.RunWorkerAsync()
        Else
            ShowRecord(mProject)
        End If

    End Sub
    Private Sub ShowRecord(ByVal kctz As ProjectRecord)
        BsTextBox2.Text = kctz.XiangMuMingCheng
        BsTextBox3.Text = kctz.Remark

    End Sub
    Private Sub ReadRecord()
        mProject.XiangMuMingCheng = BsTextBox2.Text
        mProject.Remark = BsTextBox3.Text
    End Sub
    Private Sub CancelButton_Click(sender As Object, e As EventArgs) Handles BsButton1.Click
        Me.DialogResult = DialogResult.No

    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' This replaces mProject with the fetched object, so later edits no longer reach the
        ' caller's record.
        mProject = ProjectRepository.GetProjectById(CInt(mProject.ProjectId))
    End Sub
    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            Dim Msgee As New CyteRo.MsgBoxErr("错误", e.Error.Message)
            Msgee.ShowDialog()
            Me.DialogResult = DialogResult.No
            Exit Sub
        End If
        ShowRecord(mProject)
    End Sub
    Private Sub SaveButton_Click(sender As Object, e As EventArgs) Handles BsButton5.Click
        ' Whitespace-only input such as "  " trims to empty and is rejected.
        Dim pd As Boolean = BsTextBox2.Text.Trim <> ""
        If pd = False Then
            Dim Msgee As New CyteRo.MsgBoxErr("错误", "项目名称不能为空")
            Msgee.ShowDialog()
            Exit Sub
        End If
        ' The form values must be copied first, because the duplicate check reads the name from
        ' mProject and not from the text box.
        ReadRecord()

        Dim mPanDUAN As Boolean = ProjectRepository.ProjectNameExists(mProject.XiangMuMingCheng)
        If mPanDUAN = True Then
            Dim Msgee As New CyteRo.MsgBoxErr("错误", "已经存在相同名称")
            Msgee.ShowDialog()
            Exit Sub
        End If
        Dim keygqi As Boolean = BsCheckBox1.Checked
        ' When the box is checked, the parent number is set to 0 before the insert.
        If keygqi = True Then
            mProject.ShangJiBianHao = 0
        End If
        Dim xinID As Integer = CInt(ProjectRepository.InsertProjectChanges(mProject))
        ' Any id of zero or less counts as a failed insert.
        Dim chengGong As Boolean = xinID > 0
        If chengGong = False Then
            Dim Msgee As New CyteRo.MsgBoxErr("错误", "添加失败")
            Msgee.ShowDialog()
            Exit Sub
        End If
        mProject.ProjectId = xinID
        ProjectRepository.MoveProject(mProject.ProjectId, mProject.ProjectId)
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
End Namespace
