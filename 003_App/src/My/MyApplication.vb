Namespace My
    ' The application framework (MyType WindowsForms) starts the program with this main window.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.My.Forms.TabDemoForm
        End Sub

        ' An error that reaches the message loop is shown and the program goes on, as Windows Forms
        ' does by default; Mono would end the program instead.
        Private Sub MyApplication_UnhandledException(sender As Object, e As ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            e.ExitApplication = False
            Call New CyteRo.MsgBoxErr("错误", e.Exception.Message).ShowDialog()
        End Sub
    End Class
End Namespace
