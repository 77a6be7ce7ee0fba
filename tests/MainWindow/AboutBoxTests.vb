''' <summary>
''' Shows the startup form, clicks its button and, after pumping messages, expects the form to be
''' closed or hidden.
''' </summary>
Public Class AboutBoxTests
    <Fact>
    Public Sub AboutBox_ClosesOnItsButton()
        Using f As New App.Launcher.StartupForm()
            f.Show()
            Application.DoEvents()
            f.BsButton1.PerformClick()
            Application.DoEvents()
            Assert.True(f.IsDisposed OrElse Not f.Visible)
        End Using
    End Sub
End Class
