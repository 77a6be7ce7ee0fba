''' <summary>
''' Shows a progress dialog over an owner form: a maximum of zero is raised to one. A user's Close
''' only sets the report's IsClose flag and keeps the dialog alive; only RequestClose disposes it.
''' </summary>
Public Class ProgressDialogTests
    <Fact>
    Public Sub ProgressDialog_ShowsProgressAndClosesOnlyWhenTheTaskSaysSo()
        Using owner As New Form()
            owner.Show()
            Dim report As New [Shared].StatusReport()
            Dim dlg As New ProgressUi.ProgressDialog(report)
            dlg.Show(owner)
            Application.DoEvents()
            dlg.SetMaximum(0)
            dlg.SetProgress(1)
            Assert.Equal(1, dlg.BsProgressBar1.Maximum)
            Assert.Equal(1, dlg.BsProgressBar1.Value)
            ' A user's close only asks the task to stop.
            dlg.Close()
            Application.DoEvents()
            Assert.True(report.IsClose)
            Assert.False(dlg.IsDisposed)
            dlg.RequestClose()
            Application.DoEvents()
            Assert.True(dlg.IsDisposed)
        End Using
    End Sub
End Class
