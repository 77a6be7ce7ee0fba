Namespace App.Export
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ExportForm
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

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BsButton2 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsButton1 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsButton3 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsButton6 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsButton7 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BsLinePanel1 As CyteRo.BRARORIA.CustomLinePanel.BSLinePanel
    Friend WithEvents BsLinePanel2 As CyteRo.BRARORIA.CustomLinePanel.BSLinePanel
    Friend WithEvents BsLinePanel3 As CyteRo.BRARORIA.CustomLinePanel.BSLinePanel
    Friend WithEvents BsDataGridView1 As CyteRo.BRARORIA.CustomDataGridView.BSDataGridView
    Friend WithEvents BsTextBox4 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents BsTextBox9 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BsCheckBox1 As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 查看ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 全选ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 反选ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除选中项ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BsRadioButton2 As CyteRo.BRARORIA.CustomRadioButton.BSRadioButton
    Friend WithEvents BsRadioButton1 As CyteRo.BRARORIA.CustomRadioButton.BSRadioButton
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents BsButton4 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BsLinePanel1 = New CyteRo.BRARORIA.CustomLinePanel.BSLinePanel()
        Me.BsDataGridView1 = New CyteRo.BRARORIA.CustomDataGridView.BSDataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.查看ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.全选ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.反选ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除选中项ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.BsRadioButton1 = New CyteRo.BRARORIA.CustomRadioButton.BSRadioButton()
        Me.BsRadioButton2 = New CyteRo.BRARORIA.CustomRadioButton.BSRadioButton()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.BsTextBox4 = New CyteRo.BRARORIA.CustomTextBox.BSTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.ComboBox1 = New System.Windows.Forms.ComboBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.BsTextBox9 = New CyteRo.BRARORIA.CustomTextBox.BSTextBox()
        Me.BsCheckBox1 = New CyteRo.BRARORIA.CustomCheckBox.BSCheckBox()
        Me.BsLinePanel3 = New CyteRo.BRARORIA.CustomLinePanel.BSLinePanel()
        Me.BsButton1 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.BsButton2 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.BsLinePanel2 = New CyteRo.BRARORIA.CustomLinePanel.BSLinePanel()
        Me.BsButton6 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.BsButton3 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.BsButton4 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.BsButton7 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.BsLinePanel1.SuspendLayout()
        CType(Me.BsDataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.BsLinePanel3.SuspendLayout()
        Me.BsLinePanel2.SuspendLayout()
        Me.SuspendLayout()
        '
        'BsLinePanel1
        '
        Me.BsLinePanel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BsLinePanel1.Controls.Add(Me.BsDataGridView1)
        Me.BsLinePanel1.Name = "BsLinePanel1"
        '
        'BsDataGridView1
        '
        Me.BsDataGridView1.BSTableStyle = CyteRo.BRARORIA.CustomDataGridView.BSDataGridView.TableStyle.Ddefault
        Me.BsDataGridView1.BSShowCheck = True
        Me.BsDataGridView1.BSShowNumber = True
        Me.BsDataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.BsDataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BsDataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.BsDataGridView1.Name = "BsDataGridView1"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.查看ToolStripMenuItem, Me.删除ToolStripMenuItem, Me.ToolStripSeparator1, Me.全选ToolStripMenuItem, Me.反选ToolStripMenuItem, Me.删除选中项ToolStripMenuItem})
        '
        '查看ToolStripMenuItem
        '
        Me.查看ToolStripMenuItem.Text = "查看"
        '
        '删除ToolStripMenuItem
        '
        Me.删除ToolStripMenuItem.Text = "删除"
        '
        '全选ToolStripMenuItem
        '
        Me.全选ToolStripMenuItem.Text = "全选"
        '
        '反选ToolStripMenuItem
        '
        Me.反选ToolStripMenuItem.Text = "反选"
        '
        '删除选中项ToolStripMenuItem
        '
        Me.删除选中项ToolStripMenuItem.Text = "删除选中项"
        '
        'Panel1
        '
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Size = New System.Drawing.Size(1000, 140)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Name = "Panel1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Size = New System.Drawing.Size(1000, 140)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.DateTimePicker2)
        Me.GroupBox1.Controls.Add(Me.BsRadioButton1)
        Me.GroupBox1.Controls.Add(Me.BsRadioButton2)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.BsTextBox4)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.ComboBox1)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.BsTextBox9)
        Me.GroupBox1.Controls.Add(Me.BsCheckBox1)
        Me.GroupBox1.Controls.Add(Me.BsLinePanel3)
        Me.GroupBox1.Name = "GroupBox1"
        '
        'DateTimePicker1
        '
        Me.DateTimePicker1.Location = New System.Drawing.Point(12, 24)
        Me.DateTimePicker1.Size = New System.Drawing.Size(170, 24)
        Me.DateTimePicker1.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker1.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DateTimePicker1.Name = "DateTimePicker1"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(188, 22)
        Me.Label2.Size = New System.Drawing.Size(24, 28)
        Me.Label2.Text = "至"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label2.Name = "Label2"
        '
        'DateTimePicker2
        '
        Me.DateTimePicker2.Location = New System.Drawing.Point(218, 24)
        Me.DateTimePicker2.Size = New System.Drawing.Size(170, 24)
        Me.DateTimePicker2.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.DateTimePicker2.CustomFormat = "yyyy-MM-dd HH:mm:ss"
        Me.DateTimePicker2.Name = "DateTimePicker2"
        '
        'BsRadioButton1
        '
        Me.BsRadioButton1.Location = New System.Drawing.Point(404, 24)
        Me.BsRadioButton1.Size = New System.Drawing.Size(120, 24)
        Me.BsRadioButton1.Text = Global.Localization.ResourceStrings.GetString(22004)
        Me.BsRadioButton1.Checked = True
        Me.BsRadioButton1.Name = "BsRadioButton1"
        '
        'BsRadioButton2
        '
        Me.BsRadioButton2.Location = New System.Drawing.Point(530, 24)
        Me.BsRadioButton2.Size = New System.Drawing.Size(120, 24)
        Me.BsRadioButton2.Text = Global.Localization.ResourceStrings.GetString(8092)
        Me.BsRadioButton2.Name = "BsRadioButton2"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(12, 60)
        Me.Label4.Size = New System.Drawing.Size(80, 28)
        Me.Label4.Text = Global.Localization.ResourceStrings.GetString(4414)
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label4.Name = "Label4"
        '
        'BsTextBox4
        '
        Me.BsTextBox4.Location = New System.Drawing.Point(98, 60)
        Me.BsTextBox4.Size = New System.Drawing.Size(160, 28)
        Me.BsTextBox4.Name = "BsTextBox4"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(268, 60)
        Me.Label5.Size = New System.Drawing.Size(80, 28)
        Me.Label5.Text = Global.Localization.ResourceStrings.GetString(22284)
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label5.Name = "Label5"
        '
        'ComboBox1
        '
        Me.ComboBox1.Items.AddRange(New Object() {Global.Localization.ResourceStrings.GetString(4278), Global.Localization.ResourceStrings.GetString(22156), Global.Localization.ResourceStrings.GetString(22164)})
        Me.ComboBox1.Location = New System.Drawing.Point(354, 62)
        Me.ComboBox1.Size = New System.Drawing.Size(160, 24)
        Me.ComboBox1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox1.Name = "ComboBox1"
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(12, 96)
        Me.Label9.Size = New System.Drawing.Size(80, 28)
        Me.Label9.Text = Global.Localization.ResourceStrings.GetString(4468)
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label9.Name = "Label9"
        '
        'BsTextBox9
        '
        Me.BsTextBox9.Location = New System.Drawing.Point(98, 96)
        Me.BsTextBox9.Size = New System.Drawing.Size(160, 28)
        Me.BsTextBox9.Name = "BsTextBox9"
        '
        'BsCheckBox1
        '
        Me.BsCheckBox1.Location = New System.Drawing.Point(278, 98)
        Me.BsCheckBox1.Size = New System.Drawing.Size(100, 24)
        Me.BsCheckBox1.Text = "模糊查询"
        Me.BsCheckBox1.Name = "BsCheckBox1"
        '
        'BsLinePanel3
        '
        Me.BsLinePanel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BsLinePanel3.Location = New System.Drawing.Point(790, 20)
        Me.BsLinePanel3.Size = New System.Drawing.Size(200, 40)
        Me.BsLinePanel3.Controls.Add(Me.BsButton1)
        Me.BsLinePanel3.Controls.Add(Me.BsButton2)
        Me.BsLinePanel3.Name = "BsLinePanel3"
        '
        'BsButton1
        '
        Me.BsButton1.Location = New System.Drawing.Point(5, 5)
        Me.BsButton1.Size = New System.Drawing.Size(90, 30)
        Me.BsButton1.Text = "查询"
        Me.BsButton1.Name = "BsButton1"
        '
        'BsButton2
        '
        Me.BsButton2.Location = New System.Drawing.Point(105, 5)
        Me.BsButton2.Size = New System.Drawing.Size(90, 30)
        Me.BsButton2.Text = "清空"
        Me.BsButton2.Name = "BsButton2"
        '
        'BsLinePanel2
        '
        Me.BsLinePanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BsLinePanel2.Size = New System.Drawing.Size(1000, 52)
        Me.BsLinePanel2.Controls.Add(Me.BsButton6)
        Me.BsLinePanel2.Controls.Add(Me.BsButton3)
        Me.BsLinePanel2.Controls.Add(Me.BsButton4)
        Me.BsLinePanel2.Controls.Add(Me.BsButton7)
        Me.BsLinePanel2.Name = "BsLinePanel2"
        '
        'BsButton6
        '
        Me.BsButton6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BsButton6.Location = New System.Drawing.Point(598, 11)
        Me.BsButton6.Size = New System.Drawing.Size(90, 30)
        Me.BsButton6.Text = "查看"
        Me.BsButton6.Name = "BsButton6"
        '
        'BsButton3
        '
        Me.BsButton3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BsButton3.Location = New System.Drawing.Point(698, 11)
        Me.BsButton3.Size = New System.Drawing.Size(90, 30)
        Me.BsButton3.Text = "删除"
        Me.BsButton3.Name = "BsButton3"
        '
        'BsButton4
        '
        Me.BsButton4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BsButton4.Location = New System.Drawing.Point(798, 11)
        Me.BsButton4.Size = New System.Drawing.Size(90, 30)
        Me.BsButton4.Text = "导出"
        Me.BsButton4.Name = "BsButton4"
        '
        'BsButton7
        '
        Me.BsButton7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BsButton7.Location = New System.Drawing.Point(898, 11)
        Me.BsButton7.Size = New System.Drawing.Size(90, 30)
        Me.BsButton7.Text = "关闭"
        Me.BsButton7.Name = "BsButton7"
        '
        'ExportForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1000, 600)
        Me.Text = Global.Localization.ResourceStrings.GetString(22256)
        Me.Controls.Add(Me.BsLinePanel1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.BsLinePanel2)
        Me.Name = "ExportForm"
        Me.BsLinePanel1.ResumeLayout(False)
        CType(Me.BsDataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.BsLinePanel3.ResumeLayout(False)
        Me.BsLinePanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
