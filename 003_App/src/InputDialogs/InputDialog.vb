Namespace InputDialogs
Friend Class InputDialog

    Private spec As Dialogs.DialogSpec

    Public Sub New(ByRef d As Dialogs.DialogSpec)
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.spec = d
    End Sub

    Private Sub InputDialog_Load(sender As Object, e As EventArgs) Handles Me.Load
        Me.Text = Me.spec.DuiHuaKuangMingCheng
        Me.BsTextBox1.Text = Me.spec.ShuRuCanShu1
        Me.BsTextBox1.Focus()
    End Sub

    Private Sub BsButton2_Click(sender As Object, e As EventArgs) Handles BsButton2.Click
        ' Cancel reports No, not Cancel, so callers must check for No.
        Me.DialogResult = System.Windows.Forms.DialogResult.No
    End Sub

    Private Sub BsButton1_Click(sender As Object, e As EventArgs) Handles BsButton1.Click
        ' Whitespace-only input counts as blank; returning without a DialogResult keeps the dialog
        ' open.
        If Me.BsTextBox1.Text.Trim() = "" Then
            Dim gs As New CyteRo.MsgBoxTS(Localization.ResourceStrings.qjg(3358),
                                Localization.ResourceStrings.qjg(44984))
            gs.ShowDialog()
            Return
        End If

        ' Set only after validation, so it is never blank.
        Me.spec.FanHuiCanShu1 = Me.BsTextBox1.Text.Trim()
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
    End Sub
End Class
End Namespace
