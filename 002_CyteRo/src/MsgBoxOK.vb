''' <summary>
''' Serves as a single-button notice dialog: the constructor sets the caption and Label2 text, and
''' BsButton1 closes it with DialogResult.OK.
''' </summary>
Public Class MsgBoxOK

    ' 可替代了系统MSGBOX
    Public Sub New(Optional ByVal name As String = "完成", Optional ByVal txt As String = "完成操作!")

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.Text = name
        Me.Label2.Text = txt

    End Sub
    Private Sub BsButton1_Click(sender As Object, e As EventArgs) Handles BsButton1.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub
End Class
