Namespace InputDialogs
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class InputDialog
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BsTextBox1 = New CyteRo.BRARORIA.CustomTextBox.BSTextBox()
        Me.BsButton1 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.BsButton2 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "请输入："
        '
        'BsTextBox1
        '
        Me.BsTextBox1.Location = New System.Drawing.Point(12, 36)
        Me.BsTextBox1.Name = "BsTextBox1"
        Me.BsTextBox1.Size = New System.Drawing.Size(338, 30)
        Me.BsTextBox1.TabIndex = 0
        '
        'BsButton1
        '
        Me.BsButton1.Location = New System.Drawing.Point(144, 80)
        Me.BsButton1.Name = "BsButton1"
        Me.BsButton1.Size = New System.Drawing.Size(100, 33)
        Me.BsButton1.TabIndex = 1
        Me.BsButton1.Text = "确定(&Q)"
        '
        'BsButton2
        '
        Me.BsButton2.Location = New System.Drawing.Point(250, 80)
        Me.BsButton2.Name = "BsButton2"
        Me.BsButton2.Size = New System.Drawing.Size(100, 33)
        Me.BsButton2.TabIndex = 2
        Me.BsButton2.Text = "取消(&C)"
        '
        'InputDialog
        '
        Me.AcceptButton = Me.BsButton1
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(362, 125)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.BsTextBox1)
        Me.Controls.Add(Me.BsButton1)
        Me.Controls.Add(Me.BsButton2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "InputDialog"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents BsTextBox1 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BsButton1 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsButton2 As CyteRo.BRARORIA.CustomButton.BSButton
End Class
End Namespace
