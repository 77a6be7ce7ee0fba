Namespace BS.CG.WindowUI
Partial Class PanelCheckLabel

    Private components As System.ComponentModel.IContainer

    Private Sub InitializeComponent()

    End Sub

End Class
End Namespace
