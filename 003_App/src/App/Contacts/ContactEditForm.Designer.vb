Namespace App.Contacts
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ContactEditForm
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

    Friend WithEvents BsLinePanel1 As CyteRo.BRARORIA.CustomLinePanel.BSLinePanel
    Friend WithEvents BsButton1 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents LoadWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents BsLinePanel2 As CyteRo.BRARORIA.CustomLinePanel.BSLinePanel
    Friend WithEvents BsTextBox1 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BsTextBox2 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BsTextBox3 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BsTextBox4 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents BsTextBox5 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents BsTextBox6 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents BsTextBox7 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BsLinePanel1 = New CyteRo.BRARORIA.CustomLinePanel.BSLinePanel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BsTextBox1 = New CyteRo.BRARORIA.CustomTextBox.BSTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BsTextBox2 = New CyteRo.BRARORIA.CustomTextBox.BSTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BsTextBox3 = New CyteRo.BRARORIA.CustomTextBox.BSTextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.BsTextBox4 = New CyteRo.BRARORIA.CustomTextBox.BSTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.BsTextBox5 = New CyteRo.BRARORIA.CustomTextBox.BSTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.BsTextBox6 = New CyteRo.BRARORIA.CustomTextBox.BSTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.BsTextBox7 = New CyteRo.BRARORIA.CustomTextBox.BSTextBox()
        Me.BsLinePanel2 = New CyteRo.BRARORIA.CustomLinePanel.BSLinePanel()
        Me.BsButton1 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.LoadWorker = New System.ComponentModel.BackgroundWorker()
        Me.BsLinePanel1.SuspendLayout()
        Me.BsLinePanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'BsLinePanel1
        '
        Me.BsLinePanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BsLinePanel1.Controls.Add(Me.Label1)
        Me.BsLinePanel1.Controls.Add(Me.BsTextBox1)
        Me.BsLinePanel1.Controls.Add(Me.Label2)
        Me.BsLinePanel1.Controls.Add(Me.BsTextBox2)
        Me.BsLinePanel1.Controls.Add(Me.Label3)
        Me.BsLinePanel1.Controls.Add(Me.BsTextBox3)
        Me.BsLinePanel1.Controls.Add(Me.Label4)
        Me.BsLinePanel1.Controls.Add(Me.BsTextBox4)
        Me.BsLinePanel1.Controls.Add(Me.Label5)
        Me.BsLinePanel1.Controls.Add(Me.BsTextBox5)
        Me.BsLinePanel1.Controls.Add(Me.Label6)
        Me.BsLinePanel1.Controls.Add(Me.BsTextBox6)
        Me.BsLinePanel1.Controls.Add(Me.Label7)
        Me.BsLinePanel1.Controls.Add(Me.BsTextBox7)
        Me.BsLinePanel1.Name = "BsLinePanel1"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 16)
        Me.Label1.Size = New System.Drawing.Size(100, 30)
        Me.Label1.Text = Global.Localization.ResourceStrings.GetString(5258)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label1.Name = "Label1"
        '
        'BsTextBox1
        '
        Me.BsTextBox1.Location = New System.Drawing.Point(118, 16)
        Me.BsTextBox1.Size = New System.Drawing.Size(280, 30)
        Me.BsTextBox1.Name = "BsTextBox1"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 54)
        Me.Label2.Size = New System.Drawing.Size(100, 30)
        Me.Label2.Text = Global.Localization.ResourceStrings.GetString(32592)
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label2.Name = "Label2"
        '
        'BsTextBox2
        '
        Me.BsTextBox2.Location = New System.Drawing.Point(118, 54)
        Me.BsTextBox2.Size = New System.Drawing.Size(280, 30)
        Me.BsTextBox2.Name = "BsTextBox2"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 92)
        Me.Label3.Size = New System.Drawing.Size(100, 30)
        Me.Label3.Text = Global.Localization.ResourceStrings.GetString(32602)
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label3.Name = "Label3"
        '
        'BsTextBox3
        '
        Me.BsTextBox3.Location = New System.Drawing.Point(118, 92)
        Me.BsTextBox3.Size = New System.Drawing.Size(280, 30)
        Me.BsTextBox3.Name = "BsTextBox3"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 130)
        Me.Label4.Size = New System.Drawing.Size(100, 30)
        Me.Label4.Text = Global.Localization.ResourceStrings.GetString(32612)
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label4.Name = "Label4"
        '
        'BsTextBox4
        '
        Me.BsTextBox4.Location = New System.Drawing.Point(118, 130)
        Me.BsTextBox4.Size = New System.Drawing.Size(280, 30)
        Me.BsTextBox4.Name = "BsTextBox4"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 168)
        Me.Label5.Size = New System.Drawing.Size(100, 30)
        Me.Label5.Text = Global.Localization.ResourceStrings.GetString(32622)
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label5.Name = "Label5"
        '
        'BsTextBox5
        '
        Me.BsTextBox5.Location = New System.Drawing.Point(118, 168)
        Me.BsTextBox5.Size = New System.Drawing.Size(280, 30)
        Me.BsTextBox5.Name = "BsTextBox5"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 206)
        Me.Label6.Size = New System.Drawing.Size(100, 30)
        Me.Label6.Text = Global.Localization.ResourceStrings.GetString(8092)
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label6.Name = "Label6"
        '
        'BsTextBox6
        '
        Me.BsTextBox6.Location = New System.Drawing.Point(118, 206)
        Me.BsTextBox6.Size = New System.Drawing.Size(280, 30)
        Me.BsTextBox6.Name = "BsTextBox6"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(12, 244)
        Me.Label7.Size = New System.Drawing.Size(100, 30)
        Me.Label7.Text = Global.Localization.ResourceStrings.GetString(1816)
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label7.Name = "Label7"
        '
        'BsTextBox7
        '
        Me.BsTextBox7.Location = New System.Drawing.Point(118, 244)
        Me.BsTextBox7.Size = New System.Drawing.Size(280, 30)
        Me.BsTextBox7.Name = "BsTextBox7"
        '
        'BsLinePanel2
        '
        Me.BsLinePanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BsLinePanel2.Size = New System.Drawing.Size(420, 52)
        Me.BsLinePanel2.Controls.Add(Me.BsButton1)
        Me.BsLinePanel2.Name = "BsLinePanel2"
        '
        'BsButton1
        '
        Me.BsButton1.Location = New System.Drawing.Point(318, 11)
        Me.BsButton1.Size = New System.Drawing.Size(90, 30)
        Me.BsButton1.Text = "关闭"
        Me.BsButton1.Name = "BsButton1"
        '
        'ContactEditForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(420, 342)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = Global.Localization.ResourceStrings.GetString(32824)
        Me.Controls.Add(Me.BsLinePanel1)
        Me.Controls.Add(Me.BsLinePanel2)
        Me.Name = "ContactEditForm"
        Me.BsLinePanel1.ResumeLayout(False)
        Me.BsLinePanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
