''' <summary>
''' Dialog whose constructor sets the window title and message label text; its button closes it with
''' an OK result.
''' </summary>
Public Class MsgBoxTS

    Sub New(Optional ByVal name As String = "提示信息", Optional ByVal txt As String = "提示信息")

        ' 此调用是设计器所必需的。
        InitializeComponent()

        Me.Text = name
        Me.Label2.Text = txt
    End Sub

    Private Sub BsButton1_Click(sender As System.Object, e As System.EventArgs) Handles BsButton1.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

End Class
