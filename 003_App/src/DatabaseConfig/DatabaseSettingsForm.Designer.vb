Namespace DatabaseConfig
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class DatabaseSettingsForm
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    '为 Windows 窗体设计器的必需
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtServer = New CyteRo.BRARORIA.CustomTextBox.BSTextBox()
        Me.BsButton2 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.BsCheckBox1 = New CyteRo.BRARORIA.CustomCheckBox.BSCheckBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtPassword = New CyteRo.BRARORIA.CustomTextBox.BSTextBox()
        Me.btnTest = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.BsButton1 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label1, Me.txtServer, Me.BsButton2, Me.BsCheckBox1})
        Me.GroupBox1.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox1.Size = New System.Drawing.Size(440, 100)
        Me.GroupBox1.Text = "数据库"
        Me.Label1.Location = New System.Drawing.Point(12, 30)
        Me.Label1.Size = New System.Drawing.Size(60, 24)
        Me.Label1.Text = "文件："
        Me.txtServer.Location = New System.Drawing.Point(75, 26)
        Me.txtServer.Size = New System.Drawing.Size(270, 30)
        Me.BsButton2.Location = New System.Drawing.Point(352, 26)
        Me.BsButton2.Size = New System.Drawing.Size(76, 30)
        Me.BsButton2.Text = "浏览"
        Me.BsCheckBox1.Location = New System.Drawing.Point(75, 64)
        Me.BsCheckBox1.Size = New System.Drawing.Size(200, 24)
        Me.BsCheckBox1.Text = "单机模式"
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.Label4, Me.txtPassword})
        Me.GroupBox2.Location = New System.Drawing.Point(12, 118)
        Me.GroupBox2.Size = New System.Drawing.Size(440, 70)
        Me.GroupBox2.Text = "密码"
        Me.Label4.Location = New System.Drawing.Point(12, 30)
        Me.Label4.Size = New System.Drawing.Size(60, 24)
        Me.Label4.Text = "密码："
        Me.txtPassword.Location = New System.Drawing.Point(75, 26)
        Me.txtPassword.Size = New System.Drawing.Size(270, 30)
        Me.btnTest.Location = New System.Drawing.Point(190, 200)
        Me.btnTest.Size = New System.Drawing.Size(125, 32)
        Me.btnTest.Text = "测试连接"
        Me.BsButton1.Location = New System.Drawing.Point(327, 200)
        Me.BsButton1.Size = New System.Drawing.Size(125, 32)
        Me.BsButton1.Text = "保存"
        Me.ClientSize = New System.Drawing.Size(464, 246)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox1, Me.GroupBox2, Me.btnTest, Me.BsButton1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "数据库设置"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtServer As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents txtPassword As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents btnTest As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsButton1 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsCheckBox1 As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox
    Friend WithEvents BsButton2 As CyteRo.BRARORIA.CustomButton.BSButton
End Class
End Namespace
