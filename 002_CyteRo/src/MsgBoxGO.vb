''' <summary>
''' Serves as a two-choice confirmation dialog: the constructor sets the caption and Label2 text
''' from its optional arguments, then BsButton1 closes it with DialogResult.OK and BsButton2 with
''' DialogResult.No, for the caller to read.
''' </summary>
Public Class MsgBoxGO

    Public Sub New(Optional ByVal name As String = "确认提示", Optional ByVal txt As String = "确认继续!")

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

    Private Sub BsButton2_Click(sender As Object, e As EventArgs) Handles BsButton2.Click
        Me.DialogResult = DialogResult.No
        Me.Close()
    End Sub
End Class
