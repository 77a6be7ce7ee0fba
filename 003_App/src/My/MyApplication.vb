Namespace My
    ' The application framework (MyType WindowsForms) starts the program with this main window.
    Partial Friend Class MyApplication
        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = Global.My.Forms.TabDemoForm
        End Sub
    End Class
End Namespace
