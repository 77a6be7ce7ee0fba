''' <summary>
''' Error dialog whose caption and message come from the constructor. Its button closes it with an
''' OK result.
''' </summary>
Public Class MsgBoxErr
    ''' <summary>
    ''' 错误提示窗体
    ''' </summary>
    ''' <param name="name">名字</param>
    ''' <param name="txt">内容</param>
    Public Sub New(Optional ByVal name As String = "错误", Optional ByVal txt As String = "错误内容!")
        InitializeComponent()
        Me.Text = name
        Me.Label2.Text = txt
    End Sub

    Private Sub BsButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BsButton1.Click
        ' Setting OK before closing lets ShowDialog callers see the confirmation.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
End Class
