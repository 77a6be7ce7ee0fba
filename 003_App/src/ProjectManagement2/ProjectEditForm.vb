' A dialog that shows a project record's name and remarks and submits them through SqlQueryHelper.
' On load, a set constructor flag makes a background worker reload the record by its ID and
' display it once the worker finishes; otherwise the passed record is shown at once. The save
' button copies the text boxes into the record, rejects an empty or already existing name, and
' takes a positive number from the helper as the record's ID before closing with OK.
Imports ProjectData
Imports DataAccess2
Imports Localization

Namespace ProjectManagement2
Friend Class ProjectEditForm
    Dim MyData As New ProjectRecord
    Dim 新建 As Boolean
    ''' <summary>
    ''' Modify is stored in 新建 and decides in the Load handler whether the record is re-read from
    ''' the database.
    ''' </summary>
    Public Sub New(ByRef AirData As ProjectRecord, Optional Modify As Boolean = False)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        新建 = Modify
        MyData = AirData
    End Sub

    Private Sub ProjectEditForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        If 新建 Then
            BackgroundWorker1.RunWorkerAsync()
        Else
            ShowData(MyData)
        End If
    End Sub
    Private Sub ShowData(Data As ProjectRecord)
        BsTextBox2.Text = Data.XiangMuMingCheng
        BsTextBox3.Text = Data.Remarks
    End Sub
    Private Sub NewPro()
        MyData.XiangMuMingCheng = BsTextBox2.Text
        MyData.Remarks = BsTextBox3.Text
    End Sub
    Private Sub BsButton1_Click(sender As Object, e As EventArgs) Handles BsButton1.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub
    Private Sub Renwu(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        Dim VacData As Integer = MyData.ID
        ' This runs off the UI thread, so it only replaces MyData and leaves the controls to the
        ' completed handler.
        MyData = SqlQueryHelper.LoadItemByNumber(VacData)
    End Sub
    Private Sub 任务结束(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' If loading fails, the form sets DialogResult to No, which closes a modal dialog instead
        ' of showing stale fields.
        If e.Error IsNot Nothing Then
            Dim LoadMsg As New CyteRo.MsgBoxErr(ResourceStrings.qjg(1880), e.Error.Message)
            LoadMsg.ShowDialog()
            Me.DialogResult = Windows.Forms.DialogResult.No
            Exit Sub
        End If
        ShowData(MyData)
    End Sub
    Private Sub BsButton5_Click(sender As Object, e As EventArgs) Handles BsButton5.Click
        ' A name made only of spaces counts as empty.
        Dim HasName As Boolean = BsTextBox2.Text.Trim <> ""
        If HasName Then
            NewPro()
            Dim Exists As Boolean = SqlQueryHelper.NameExists(MyData.XiangMuMingCheng)
            If Exists Then
                Dim ExistsMsg As New CyteRo.MsgBoxErr(ResourceStrings.qjg(1880), ResourceStrings.qjg(28840))
                ExistsMsg.ShowDialog()
                Exit Sub
            End If
            If BsCheckBox1.Checked Then
                MyData.ShangJiBianHao = 0
            End If
            ' A result above zero becomes the record's ID; zero or less shows the failure message
            ' and keeps the dialog open.
            Dim NewID As Integer = CInt(SqlQueryHelper.CountItemsByFilters(MyData))
            If NewID > 0 Then
                MyData.ID = NewID
                SqlQueryHelper.SortSlotTaken(MyData.ID, MyData.ID)
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                Dim FailMsg As New CyteRo.MsgBoxErr(ResourceStrings.qjg(1880), ResourceStrings.qjg(28858))
                FailMsg.ShowDialog()
            End If
        Else
            Dim EmptyMsg As New CyteRo.MsgBoxErr(ResourceStrings.qjg(1880), ResourceStrings.qjg(8150))
            EmptyMsg.ShowDialog()
        End If
    End Sub

End Class
End Namespace
