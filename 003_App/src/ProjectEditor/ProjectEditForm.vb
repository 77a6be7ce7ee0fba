' Edits a project record in a dialog. The constructor keeps the record and a flag, and on load the
' flag decides whether the fields are filled straight from that record or first reloaded by its ID
' on a background worker. Saving copies the two text boxes back into the record, rejects a blank
' or already existing name, and inserts the record. When the insert returns a positive ID, the
' form updates the parent and sort order, then closes with OK. Cancel and a failed reload close
' with No.
Imports CyteRo
Imports Projects
Imports Persistence
Namespace ProjectEditor
Friend Class ProjectEditForm
    Private mCurrentXiangMuManager As New ProjectRecord
    Private mChaXun As Boolean
    ''' <summary>
    ''' The form keeps the same object the caller passed in, so read_GUI's edits and the new ID are
    ''' visible to the caller, unless a reload replaces the field.
    ''' </summary>
    Public Sub New(ByRef pXiangMuManager As ProjectRecord, Optional pChaXun As Boolean = False)
        Me.InitializeComponent()
        Me.mCurrentXiangMuManager = pXiangMuManager
        Me.mChaXun = pChaXun
    End Sub
    Private Sub ProjectEditForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim mChaXun = Me.mChaXun
        With Me
            If mChaXun Then
                .BackgroundWorker1.RunWorkerAsync()
            Else
                .init_GUI()
            End If
        End With
    End Sub
    Private Sub init_GUI()
        Me.BsTextBox2.Text = Me.mCurrentXiangMuManager.XiangMuMingCheng
        Me.BsTextBox3.Text = Me.mCurrentXiangMuManager.Remark
    End Sub
    Private Sub read_GUI()
        Me.mCurrentXiangMuManager.XiangMuMingCheng = Me.BsTextBox2.Text
        Me.mCurrentXiangMuManager.Remark = Me.BsTextBox3.Text
    End Sub
    Private Sub BsButton5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BsButton5.Click
        Dim isExist As Boolean
        Dim newid As Integer
        With Me
            ' Trimming makes a name made only of spaces count as missing.
            If .BsTextBox2.Text.Trim = vbNullString Then
                Dim msg As MsgBoxErr
                msg = New MsgBoxErr("信息不完整", "项目名称未填写，请重新填写")
                msg.ShowDialog()
                Exit Sub
            End If
            ' The record must hold the typed name before the duplicate check, because
            ' HasRecordsByName is given the record's name, not the text box.
            .read_GUI()
            isExist = ProjectRepository.HasRecordsByName(.mCurrentXiangMuManager.XiangMuMingCheng)
            If isExist Then
                Dim msg As MsgBoxErr
                msg = New MsgBoxErr("信息不完整", "信息已经存在O__O 请重新输入")
                msg.ShowDialog()
                Exit Sub
            End If
            ' When the box is unchecked, ShangJiBianHao keeps whatever value the record already
            ' had.
            If .BsCheckBox1.Checked Then
                .mCurrentXiangMuManager.ShangJiBianHao = 0
            End If
            newid = CInt(ProjectRepository.SaveEntityAndGetId(.mCurrentXiangMuManager))
            ' A non-positive ID is treated as a failed insert. The dialog then stays open with no
            ' DialogResult set.
            If newid > 0 Then
                .mCurrentXiangMuManager.ID = newid
                ' The new ID is passed as both arguments.
                ProjectRepository.UpdateParentAndSortOrder(.mCurrentXiangMuManager.ID, .mCurrentXiangMuManager.ID)
            Else
                Dim msg As MsgBoxErr
                msg = New MsgBoxErr("信息不完整", "数据写入失败%_%")
                msg.ShowDialog()
                Exit Sub
            End If
        End With
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub

    Private Sub BsButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BsButton1.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        With Me
            ' This runs off the UI thread, so it touches no controls. The field is replaced by the
            ' loaded object, not updated in place.
            .mCurrentXiangMuManager = ProjectRepository.GetById(CInt(.mCurrentXiangMuManager.ID))
        End With
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            Dim msg As New MsgBoxErr("提示", e.Error.Message)
            msg.ShowDialog()
            Me.DialogResult = Windows.Forms.DialogResult.No
            Exit Sub
        End If
        With Me
            .init_GUI()
        End With
    End Sub
End Class
End Namespace
