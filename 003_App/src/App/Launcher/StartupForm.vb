' Shows a startup form whose only behaviour is closing itself when its single wired button is
' clicked.
Namespace App.Launcher
Friend Class StartupForm
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub StartupForm_Load(sender As Object, e As EventArgs) Handles Me.Load


    End Sub

    ''' <summary>
    ''' Closing the form is the only action; nothing is validated or passed back first.
    ''' </summary>
    Private Sub BsButton1_Click(sender As Object, e As EventArgs) Handles BsButton1.Click
        Me.Close()
    End Sub
End Class
End Namespace
