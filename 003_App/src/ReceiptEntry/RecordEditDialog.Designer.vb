Namespace ReceiptEntry
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RecordEditDialog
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

    Friend WithEvents BsButton5 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsButton1 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsLinePanel2 As CyteRo.BRARORIA.CustomLinePanel.BSLinePanel
    Friend WithEvents BsLinePanel1 As CyteRo.BRARORIA.CustomLinePanel.BSLinePanel
    Friend WithEvents BsTextBox2 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BsTextBox1 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents RichTextBoxEx1 As CyteRo.RichTextBoxEx
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BsTextBox4 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents BsTextBox5 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.BsLinePanel1 = New CyteRo.BRARORIA.CustomLinePanel.BSLinePanel()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.BsTextBox4 = New CyteRo.BRARORIA.CustomTextBox.BSTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.BsTextBox2 = New CyteRo.BRARORIA.CustomTextBox.BSTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.BsTextBox5 = New CyteRo.BRARORIA.CustomTextBox.BSTextBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BsTextBox1 = New CyteRo.BRARORIA.CustomTextBox.BSTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.RichTextBoxEx1 = New CyteRo.RichTextBoxEx()
        Me.BsLinePanel2 = New CyteRo.BRARORIA.CustomLinePanel.BSLinePanel()
        Me.BsButton5 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.BsButton1 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.BsLinePanel1.SuspendLayout()
        Me.BsLinePanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'BsLinePanel1
        '
        Me.BsLinePanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BsLinePanel1.Controls.Add(Me.Label4)
        Me.BsLinePanel1.Controls.Add(Me.BsTextBox4)
        Me.BsLinePanel1.Controls.Add(Me.Label3)
        Me.BsLinePanel1.Controls.Add(Me.BsTextBox2)
        Me.BsLinePanel1.Controls.Add(Me.Label5)
        Me.BsLinePanel1.Controls.Add(Me.BsTextBox5)
        Me.BsLinePanel1.Controls.Add(Me.Label6)
        Me.BsLinePanel1.Controls.Add(Me.DateTimePicker1)
        Me.BsLinePanel1.Controls.Add(Me.Label1)
        Me.BsLinePanel1.Controls.Add(Me.BsTextBox1)
        Me.BsLinePanel1.Controls.Add(Me.Label8)
        Me.BsLinePanel1.Controls.Add(Me.RichTextBoxEx1)
        Me.BsLinePanel1.Name = "BsLinePanel1"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 16)
        Me.Label4.Size = New System.Drawing.Size(100, 30)
        Me.Label4.Text = Global.Localization.ResourceStrings.qjg(1702)
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label4.Name = "Label4"
        '
        'BsTextBox4
        '
        Me.BsTextBox4.Location = New System.Drawing.Point(118, 16)
        Me.BsTextBox4.Size = New System.Drawing.Size(280, 30)
        Me.BsTextBox4.Name = "BsTextBox4"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 54)
        Me.Label3.Size = New System.Drawing.Size(100, 30)
        Me.Label3.Text = Global.Localization.ResourceStrings.qjg(1100)
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label3.Name = "Label3"
        '
        'BsTextBox2
        '
        Me.BsTextBox2.Location = New System.Drawing.Point(118, 54)
        Me.BsTextBox2.Size = New System.Drawing.Size(280, 30)
        Me.BsTextBox2.Name = "BsTextBox2"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 92)
        Me.Label5.Size = New System.Drawing.Size(100, 30)
        Me.Label5.Text = Global.Localization.ResourceStrings.qjg(4770)
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label5.Name = "Label5"
        '
        'BsTextBox5
        '
        Me.BsTextBox5.Location = New System.Drawing.Point(118, 92)
        Me.BsTextBox5.Size = New System.Drawing.Size(280, 30)
        Me.BsTextBox5.Name = "BsTextBox5"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(12, 130)
        Me.Label6.Size = New System.Drawing.Size(100, 30)
        Me.Label6.Text = Global.Localization.ResourceStrings.qjg(4760)
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label6.Name = "Label6"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(118, 130)
        Me.DateTimePicker1.Size = New System.Drawing.Size(280, 30)
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.CustomFormat = "yyyy-MM-dd"
        Me.DateTimePicker1.Name = "DateTimePicker1"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 168)
        Me.Label1.Size = New System.Drawing.Size(100, 30)
        Me.Label1.Text = Global.Localization.ResourceStrings.qjg(4770)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label1.Name = "Label1"
        '
        'BsTextBox1
        '
        Me.BsTextBox1.Location = New System.Drawing.Point(118, 168)
        Me.BsTextBox1.Size = New System.Drawing.Size(280, 30)
        Me.BsTextBox1.Name = "BsTextBox1"
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(12, 206)
        Me.Label8.Size = New System.Drawing.Size(100, 30)
        Me.Label8.Text = Global.Localization.ResourceStrings.qjg(1816)
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label8.Name = "Label8"
        '
        'RichTextBoxEx1
        '
        Me.RichTextBoxEx1.Location = New System.Drawing.Point(118, 206)
        Me.RichTextBoxEx1.Size = New System.Drawing.Size(280, 80)
        Me.RichTextBoxEx1.Name = "RichTextBoxEx1"
        '
        'BsLinePanel2
        '
        Me.BsLinePanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BsLinePanel2.Size = New System.Drawing.Size(420, 52)
        Me.BsLinePanel2.Controls.Add(Me.BsButton5)
        Me.BsLinePanel2.Controls.Add(Me.BsButton1)
        Me.BsLinePanel2.Name = "BsLinePanel2"
        '
        'BsButton5
        '
        Me.BsButton5.Location = New System.Drawing.Point(218, 11)
        Me.BsButton5.Size = New System.Drawing.Size(90, 30)
        Me.BsButton5.Text = "确定"
        Me.BsButton5.Name = "BsButton5"
        '
        'BsButton1
        '
        Me.BsButton1.Location = New System.Drawing.Point(318, 11)
        Me.BsButton1.Size = New System.Drawing.Size(90, 30)
        Me.BsButton1.Text = "取消"
        Me.BsButton1.Name = "BsButton1"
        '
        'RecordEditDialog
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(420, 354)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = Global.Localization.ResourceStrings.GetText(4798)
        Me.Controls.Add(Me.BsLinePanel1)
        Me.Controls.Add(Me.BsLinePanel2)
        Me.Name = "RecordEditDialog"
        Me.BsLinePanel1.ResumeLayout(False)
        Me.BsLinePanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
