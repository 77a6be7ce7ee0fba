Namespace My
    ' The application framework (MyType WindowsForms) starts the program with this main window.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.My.Forms.TabDemoForm
            AddHandler Me.UnhandledException, AddressOf ShowUnhandledException
        End Sub

        ' An error that reaches the message loop is shown and the program goes on, as Windows Forms
        ' does by default; Mono would end the program instead.
        Private Sub ShowUnhandledException(sender As Object, e As ApplicationServices.UnhandledExceptionEventArgs)
            e.ExitApplication = False
            Call New CyteRo.MsgBoxErr("错误", e.Exception.Message).ShowDialog()
        End Sub
    End Class
End Namespace
