Namespace App.Grid
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class GridForm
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

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents BsButton2 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsButton1 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsButton3 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsButton6 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsButton5 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsButton4 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsButton7 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BsLinePanel1 As CyteRo.BRARORIA.CustomLinePanel.BSLinePanel
    Friend WithEvents BsLinePanel2 As CyteRo.BRARORIA.CustomLinePanel.BSLinePanel
    Friend WithEvents BsLinePanel3 As CyteRo.BRARORIA.CustomLinePanel.BSLinePanel
    Friend WithEvents BsDataGridView1 As CyteRo.BRARORIA.CustomDataGridView.BSDataGridView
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
    Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BsCheckBox1 As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 查看ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 新增ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 修改ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 全选ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 反选ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除选中项ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BsLinePanel1 = New CyteRo.BRARORIA.CustomLinePanel.BSLinePanel()
        Me.BsDataGridView1 = New CyteRo.BRARORIA.CustomDataGridView.BSDataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.查看ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.新增ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.修改ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.全选ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.反选ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.删除选中项ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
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
        Me.BsCheckBox1 = New CyteRo.BRARORIA.CustomCheckBox.BSCheckBox()
        Me.BsLinePanel3 = New CyteRo.BRARORIA.CustomLinePanel.BSLinePanel()
        Me.BsButton1 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.BsButton2 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.BsLinePanel2 = New CyteRo.BRARORIA.CustomLinePanel.BSLinePanel()
        Me.BsButton5 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.BsButton4 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.BsButton6 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.BsButton3 = New CyteRo.BRARORIA.CustomButton.BSButton()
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
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.查看ToolStripMenuItem, Me.新增ToolStripMenuItem, Me.修改ToolStripMenuItem, Me.删除ToolStripMenuItem, Me.ToolStripSeparator1, Me.全选ToolStripMenuItem, Me.反选ToolStripMenuItem, Me.删除选中项ToolStripMenuItem})
        '
        '查看ToolStripMenuItem
        '
        Me.查看ToolStripMenuItem.Text = "查看"
        '
        '新增ToolStripMenuItem
        '
        Me.新增ToolStripMenuItem.Text = "新增"
        '
        '修改ToolStripMenuItem
        '
        Me.修改ToolStripMenuItem.Text = "修改"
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
        Me.Panel1.Size = New System.Drawing.Size(1000, 174)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Name = "Panel1"
        '
        'GroupBox1
        '
        Me.GroupBox1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.GroupBox1.Size = New System.Drawing.Size(1000, 174)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.BsTextBox1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.BsTextBox2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.BsTextBox3)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.BsTextBox4)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.BsTextBox5)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.BsTextBox6)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.BsTextBox7)
        Me.GroupBox1.Controls.Add(Me.BsCheckBox1)
        Me.GroupBox1.Controls.Add(Me.BsLinePanel3)
        Me.GroupBox1.Name = "GroupBox1"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 22)
        Me.Label1.Size = New System.Drawing.Size(80, 28)
        Me.Label1.Text = Global.Localization.ResourceStrings.GetString(5090)
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label1.Name = "Label1"
        '
        'BsTextBox1
        '
        Me.BsTextBox1.Location = New System.Drawing.Point(98, 22)
        Me.BsTextBox1.Size = New System.Drawing.Size(160, 28)
        Me.BsTextBox1.Name = "BsTextBox1"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(268, 22)
        Me.Label2.Size = New System.Drawing.Size(80, 28)
        Me.Label2.Text = Global.Localization.ResourceStrings.GetString(32846)
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label2.Name = "Label2"
        '
        'BsTextBox2
        '
        Me.BsTextBox2.Location = New System.Drawing.Point(354, 22)
        Me.BsTextBox2.Size = New System.Drawing.Size(160, 28)
        Me.BsTextBox2.Name = "BsTextBox2"
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(12, 58)
        Me.Label3.Size = New System.Drawing.Size(80, 28)
        Me.Label3.Text = Global.Localization.ResourceStrings.GetString(32866)
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label3.Name = "Label3"
        '
        'BsTextBox3
        '
        Me.BsTextBox3.Location = New System.Drawing.Point(98, 58)
        Me.BsTextBox3.Size = New System.Drawing.Size(160, 28)
        Me.BsTextBox3.Name = "BsTextBox3"
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(268, 58)
        Me.Label4.Size = New System.Drawing.Size(80, 28)
        Me.Label4.Text = Global.Localization.ResourceStrings.GetString(32880)
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label4.Name = "Label4"
        '
        'BsTextBox4
        '
        Me.BsTextBox4.Location = New System.Drawing.Point(354, 58)
        Me.BsTextBox4.Size = New System.Drawing.Size(160, 28)
        Me.BsTextBox4.Name = "BsTextBox4"
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(12, 94)
        Me.Label5.Size = New System.Drawing.Size(80, 28)
        Me.Label5.Text = Global.Localization.ResourceStrings.GetString(32898)
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label5.Name = "Label5"
        '
        'BsTextBox5
        '
        Me.BsTextBox5.Location = New System.Drawing.Point(98, 94)
        Me.BsTextBox5.Size = New System.Drawing.Size(160, 28)
        Me.BsTextBox5.Name = "BsTextBox5"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(268, 94)
        Me.Label6.Size = New System.Drawing.Size(80, 28)
        Me.Label6.Text = Global.Localization.ResourceStrings.GetString(8850)
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label6.Name = "Label6"
        '
        'BsTextBox6
        '
        Me.BsTextBox6.Location = New System.Drawing.Point(354, 94)
        Me.BsTextBox6.Size = New System.Drawing.Size(160, 28)
        Me.BsTextBox6.Name = "BsTextBox6"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(12, 130)
        Me.Label7.Size = New System.Drawing.Size(80, 28)
        Me.Label7.Text = Global.Localization.ResourceStrings.GetString(4468)
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.Label7.Name = "Label7"
        '
        'BsTextBox7
        '
        Me.BsTextBox7.Location = New System.Drawing.Point(98, 130)
        Me.BsTextBox7.Size = New System.Drawing.Size(160, 28)
        Me.BsTextBox7.Name = "BsTextBox7"
        '
        'BsCheckBox1
        '
        Me.BsCheckBox1.Location = New System.Drawing.Point(278, 132)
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
        Me.BsLinePanel2.Controls.Add(Me.BsButton5)
        Me.BsLinePanel2.Controls.Add(Me.BsButton4)
        Me.BsLinePanel2.Controls.Add(Me.BsButton6)
        Me.BsLinePanel2.Controls.Add(Me.BsButton3)
        Me.BsLinePanel2.Controls.Add(Me.BsButton7)
        Me.BsLinePanel2.Name = "BsLinePanel2"
        '
        'BsButton5
        '
        Me.BsButton5.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BsButton5.Location = New System.Drawing.Point(498, 11)
        Me.BsButton5.Size = New System.Drawing.Size(90, 30)
        Me.BsButton5.Text = "新增"
        Me.BsButton5.Name = "BsButton5"
        '
        'BsButton4
        '
        Me.BsButton4.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BsButton4.Location = New System.Drawing.Point(598, 11)
        Me.BsButton4.Size = New System.Drawing.Size(90, 30)
        Me.BsButton4.Text = "修改"
        Me.BsButton4.Name = "BsButton4"
        '
        'BsButton6
        '
        Me.BsButton6.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BsButton6.Location = New System.Drawing.Point(698, 11)
        Me.BsButton6.Size = New System.Drawing.Size(90, 30)
        Me.BsButton6.Text = "查看"
        Me.BsButton6.Name = "BsButton6"
        '
        'BsButton3
        '
        Me.BsButton3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BsButton3.Location = New System.Drawing.Point(798, 11)
        Me.BsButton3.Size = New System.Drawing.Size(90, 30)
        Me.BsButton3.Text = "删除"
        Me.BsButton3.Name = "BsButton3"
        '
        'BsButton7
        '
        Me.BsButton7.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BsButton7.Location = New System.Drawing.Point(898, 11)
        Me.BsButton7.Size = New System.Drawing.Size(90, 30)
        Me.BsButton7.Text = "关闭"
        Me.BsButton7.Name = "BsButton7"
        '
        'GridForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1000, 600)
        Me.Text = Global.Localization.ResourceStrings.GetString(32824)
        Me.Controls.Add(Me.BsLinePanel1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.BsLinePanel2)
        Me.Name = "GridForm"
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
