' Shows a project record's name and remark for editing and saves the entered values as a new
' SQLite row. When the edit flag is set, loading waits for a background worker to re-read the
' record by its RecordId before filling the text boxes. Saving runs in order: blank-name check,
' copy the fields into the record, duplicate-name check, insert, then link the new row to itself.
' The dialog closes with OK only after all of these steps succeed.
Imports System.ComponentModel
Imports CyteRo.BSHook
Imports CyteRo.BSSQLiteDK
Imports CyteRo.BSFun
Imports CyteRo.BRARORIA
Imports CyteRo.BSRegexPublic

#Region ""
Namespace ProjectManagement
Class ProjectEditForm
    ''' <summary>
    ''' The record shared by loading, the worker and saving; in edit mode, the worker replaces it
    ''' with the stored copy.
    ''' </summary>
    Dim FSDk As New ProjectExport.ProjectRecord
    Sub New(ByRef ds As ProjectExport.ProjectRecord, Optional ByVal bj As Boolean = False)
        InitializeComponent()
        FSDk = ds
        bianjimoshi = bj
    End Sub
    Private Sub ProjectEditForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load

        ' In edit mode, the boxes are filled only after the worker finishes, from the re-read
        ' record rather than the one passed in.
        If bianjimoshi Then
            BackgroundWorker1.RunWorkerAsync()
            Exit Sub
        End If

        qdQXM(FSDk)
    End Sub
    Dim bianjimoshi As Boolean

    Private Sub qdQXM(ByVal ds As ProjectExport.ProjectRecord)
        BsTextBox2.Text = ds.XiangMuMingCheng
        BsTextBox3.Text = ds.Remark
    End Sub

    Private Sub qxQXM()
        FSDk.XiangMuMingCheng = BsTextBox2.Text
        FSDk.Remark = BsTextBox3.Text
    End Sub

    Private Sub BsButton1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BsButton1.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub
    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Only FSDk is replaced here, off the UI thread; the controls are updated in
        ' RunWorkerCompleted.
        FSDk = App.Data2.SqliteDataAccess.ReadProject(CInt(FSDk.RecordId))
    End Sub
    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' A failed read shows the error and closes the dialog with No.
        If e.Error IsNot Nothing Then
            Dim mmm As New CyteRo.MsgBoxErr(Localization.ResourceStrings.qjg(1880), e.Error.Message)
            mmm.ShowDialog()
            Me.DialogResult = Windows.Forms.DialogResult.No
            Exit Sub
        End If
        qdQXM(FSDk)
    End Sub

    Private Sub BsButton5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BsButton5.Click
        ' A blank or whitespace-only name stops the save before the record is changed.
        Select Case BsTextBox2.Text.Trim <> ""
            Case True
            Case Else
                Dim mmm As New CyteRo.MsgBoxErr(Localization.ResourceStrings.qjg(1880), Localization.ResourceStrings.qjg(8150))
                mmm.ShowDialog()
                Exit Sub
        End Select

        ' This copy has to come first, because the duplicate check reads FSDk's name.
        qxQXM()

        Select Case App.Data2.SqliteDataAccess.ExistsByCode(FSDk.XiangMuMingCheng)
            Case True
                Dim mmm As New CyteRo.MsgBoxErr(Localization.ResourceStrings.qjg(1880), Localization.ResourceStrings.qjg(28840))
                mmm.ShowDialog()
                Exit Sub
        End Select

        Select Case BsCheckBox1.Checked
            Case True
                FSDk.ShangJiBianHao = 0
        End Select

        Dim jg As Integer = CInt(App.Data2.SqliteDataAccess.InsertWithMappedFields(FSDk))

        ' A zero or negative result counts as a failed insert and leaves RecordId unchanged.
        Select Case jg > 0
            Case True
            Case Else
                Dim mmm As New CyteRo.MsgBoxErr(Localization.ResourceStrings.qjg(1880), Localization.ResourceStrings.qjg(28858))
                mmm.ShowDialog()
                Exit Sub
        End Select

        FSDk.RecordId = jg
        ' The new id is passed as both arguments, so the row is linked to itself.
        App.Data2.SqliteDataAccess.UpdateParentLink(FSDk.RecordId, FSDk.RecordId)

        Me.DialogResult = System.Windows.Forms.DialogResult.OK

    End Sub
End Class
End Namespace
#End Region
