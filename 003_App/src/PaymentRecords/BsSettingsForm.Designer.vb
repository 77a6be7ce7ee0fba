Namespace PaymentRecords
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BsSettingsForm
    Inherits System.Windows.Forms.Form

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso _resource IsNot Nothing Then
                _resource.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private _resource As Object

    Private Sub InitializeComponent()
        _resource = New System.ComponentModel.Container()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(CType(_resource, System.ComponentModel.IContainer))
        Me.详细信息ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("详细信息")
        Me.修改信息ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("修改信息")
        Me.删除记录ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("删除记录")
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.收款ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("收款")
        Me.收款记录ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem("收款记录")
        Me.LoadWorker = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.BsTextBox3 = New CyteRo.BRARORIA.CustomTextBox.BSTextBox()
        Me.BsButton2 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.BsCollapsibleSplitter1 = New CyteRo.BS_CollapsibleSplitter.BSCollapsibleSplitter()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage("记账")
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BsTextBox1 = New CyteRo.BRARORIA.CustomTextBox.BSTextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BsTextBox2 = New CyteRo.BRARORIA.CustomTextBox.BSTextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DateTimePicker1 = New System.Windows.Forms.DateTimePicker()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.BsTextBox4 = New CyteRo.BRARORIA.CustomTextBox.BSTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.RichTextBoxEx1 = New CyteRo.RichTextBoxEx()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.BsCheckBox1 = New CyteRo.BRARORIA.CustomCheckBox.BSCheckBox()
        Me.BsCheckBox2 = New CyteRo.BRARORIA.CustomCheckBox.BSCheckBox()
        Me.BsCheckBox5 = New CyteRo.BRARORIA.CustomCheckBox.BSCheckBox()
        Me.BsButton1 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.TabPage2 = New System.Windows.Forms.TabPage("查询")
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.BsCheckBox3 = New CyteRo.BRARORIA.CustomCheckBox.BSCheckBox()
        Me.DateTimePicker2 = New System.Windows.Forms.DateTimePicker()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.DateTimePicker3 = New System.Windows.Forms.DateTimePicker()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.BsTextBox5 = New CyteRo.BRARORIA.CustomTextBox.BSTextBox()
        Me.BsCheckBox4 = New CyteRo.BRARORIA.CustomCheckBox.BSCheckBox()
        Me.BsButton3 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.Panel6 = New System.Windows.Forms.Panel()
        Me.BsDataGridView1 = New CyteRo.BRARORIA.CustomDataGridView.BSDataGridView()
        Me.Panel7 = New System.Windows.Forms.Panel()
        Me.BsButton4 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.BsButton5 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.BsButton6 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.SuspendLayout()
        Me.ContextMenuStrip1.Items.AddRange(New ToolStripItem() {Me.详细信息ToolStripMenuItem, Me.修改信息ToolStripMenuItem, Me.删除记录ToolStripMenuItem, Me.ToolStripSeparator1, Me.收款ToolStripMenuItem, Me.收款记录ToolStripMenuItem})
        ' The tree of items, with its search box on top.
        Me.BsTextBox3.SetBounds(4, 6, 150, 24)
        Me.BsButton2.SetBounds(158, 5, 56, 26)
        Me.BsButton2.Text = "查找"
        Me.Panel2.Dock = DockStyle.Top
        Me.Panel2.Height = 36
        Me.Panel2.Controls.AddRange(New Control() {Me.BsTextBox3, Me.BsButton2})
        Me.TreeView1.Dock = DockStyle.Fill
        Me.TreeView1.HideSelection = False
        Me.Panel1.Dock = DockStyle.Left
        Me.Panel1.Width = 220
        Me.Panel1.Controls.Add(Me.TreeView1)
        Me.Panel1.Controls.Add(Me.Panel2)
        Me.BsCollapsibleSplitter1.Dock = DockStyle.Left
        ' Entry tab.
        Me.Label1.SetBounds(20, 22, 70, 20)
        Me.Label1.Text = "项目"
        Me.BsTextBox1.SetBounds(95, 18, 260, 26)
        Me.BsTextBox1.ReadOnly = True
        Me.Label2.SetBounds(20, 58, 70, 20)
        Me.Label2.Text = "合计"
        Me.BsTextBox2.SetBounds(95, 54, 260, 26)
        Me.BsTextBox2.ReadOnly = True
        Me.Label3.SetBounds(20, 94, 70, 20)
        Me.Label3.Text = "日期"
        Me.DateTimePicker1.SetBounds(95, 92, 260, 24)
        Me.Label4.SetBounds(20, 130, 70, 20)
        Me.Label4.Text = "金额"
        Me.BsTextBox4.SetBounds(95, 126, 260, 26)
        Me.Label5.SetBounds(20, 166, 70, 20)
        Me.Label5.Text = "备注"
        Me.RichTextBoxEx1.SetBounds(95, 164, 420, 150)
        Me.Label6.SetBounds(20, 330, 70, 20)
        Me.Label6.Text = "选项"
        Me.BsCheckBox1.SetBounds(95, 328, 120, 22)
        Me.BsCheckBox1.Text = "保留项目"
        Me.BsCheckBox2.SetBounds(220, 328, 120, 22)
        Me.BsCheckBox2.Text = "保存前确认"
        Me.BsCheckBox5.SetBounds(345, 328, 120, 22)
        Me.BsCheckBox5.Text = "可选上级项目"
        Me.BsButton1.SetBounds(95, 366, 100, 32)
        Me.BsButton1.Text = "保存"
        Me.Panel3.Dock = DockStyle.Fill
        Me.Panel3.Controls.AddRange(New Control() {Me.Label1, Me.BsTextBox1, Me.Label2, Me.BsTextBox2, Me.Label3, Me.DateTimePicker1, Me.Label4, Me.BsTextBox4, Me.Label5, Me.RichTextBoxEx1, Me.Label6, Me.BsCheckBox1, Me.BsCheckBox2, Me.BsCheckBox5, Me.BsButton1})
        Me.TabPage1.Controls.Add(Me.Panel3)
        ' Query tab: the filters on top, the grid below.
        Me.BsCheckBox3.SetBounds(8, 10, 90, 22)
        Me.BsCheckBox3.Text = "日期范围"
        Me.DateTimePicker2.SetBounds(100, 8, 150, 24)
        Me.DateTimePicker2.Format = DateTimePickerFormat.Short
        Me.Label7.SetBounds(254, 12, 20, 20)
        Me.Label7.Text = "至"
        Me.DateTimePicker3.SetBounds(276, 8, 150, 24)
        Me.DateTimePicker3.Format = DateTimePickerFormat.Short
        Me.Label9.SetBounds(8, 46, 86, 20)
        Me.Label9.Text = "项目"
        Me.BsTextBox5.SetBounds(100, 42, 200, 26)
        Me.BsCheckBox4.SetBounds(310, 44, 116, 22)
        Me.BsCheckBox4.Text = "按编号"
        Me.BsButton3.SetBounds(440, 40, 80, 30)
        Me.BsButton3.Text = "查询"
        Me.Panel5.Dock = DockStyle.Top
        Me.Panel5.Height = 78
        Me.Panel5.Controls.AddRange(New Control() {Me.BsCheckBox3, Me.DateTimePicker2, Me.Label7, Me.DateTimePicker3, Me.Label9, Me.BsTextBox5, Me.BsCheckBox4, Me.BsButton3})
        Me.BsDataGridView1.Dock = DockStyle.Fill
        Me.BsDataGridView1.AllowUserToAddRows = False
        Me.BsDataGridView1.ReadOnly = True
        Me.BsDataGridView1.SelectionMode = DataGridViewSelectionMode.FullRowSelect
        Me.BsDataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.Panel6.Dock = DockStyle.Fill
        Me.Panel6.Controls.Add(Me.BsDataGridView1)
        ' The code gives these three buttons no job, so their panel stays hidden.
        Me.Panel7.Dock = DockStyle.Bottom
        Me.Panel7.Visible = False
        Me.Panel7.Controls.AddRange(New Control() {Me.BsButton4, Me.BsButton5, Me.BsButton6})
        Me.Panel4.Dock = DockStyle.Fill
        Me.Panel4.Controls.Add(Me.Panel6)
        Me.Panel4.Controls.Add(Me.Panel7)
        Me.Panel4.Controls.Add(Me.Panel5)
        Me.TabPage2.Controls.Add(Me.Panel4)
        Me.TabControl1.Dock = DockStyle.Fill
        Me.TabControl1.TabPages.AddRange(New TabPage() {Me.TabPage1, Me.TabPage2})
        Me.ClientSize = New System.Drawing.Size(1000, 620)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.BsCollapsibleSplitter1)
        Me.Controls.Add(Me.Panel1)
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ResumeLayout(False)
    End Sub

    Friend WithEvents BsCollapsibleSplitter1 As CyteRo.BS_CollapsibleSplitter.BSCollapsibleSplitter
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents BsButton2 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsTextBox3 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents LoadWorker As System.ComponentModel.BackgroundWorker
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents BsButton1 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents RichTextBoxEx1 As CyteRo.RichTextBoxEx
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents BsTextBox4 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents BsTextBox2 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BsTextBox1 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents BsCheckBox2 As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox
    Friend WithEvents BsCheckBox1 As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox
    Friend WithEvents Panel4 As System.Windows.Forms.Panel
    Friend WithEvents Panel5 As System.Windows.Forms.Panel
    Friend WithEvents Panel7 As System.Windows.Forms.Panel
    Friend WithEvents Panel6 As System.Windows.Forms.Panel
    Friend WithEvents BsDataGridView1 As CyteRo.BRARORIA.CustomDataGridView.BSDataGridView
    Friend WithEvents DateTimePicker2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents DateTimePicker3 As System.Windows.Forms.DateTimePicker
    Friend WithEvents BsTextBox5 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents BsCheckBox3 As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox
    Friend WithEvents BsCheckBox4 As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox
    Friend WithEvents BsButton3 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsButton6 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsButton5 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsButton4 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 收款ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents 详细信息ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 收款记录ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 修改信息ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents 删除记录ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents BsCheckBox5 As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox

    Private _progressForm As Object
    Private _dataRecord As Object = New Projects.ProjectRecord()
    Private _totalAmount As Decimal
    Private _gridTable As Object = New System.Data.DataTable()
    Private _nodeIndex As System.Collections.Generic.Dictionary(Of Integer, System.Windows.Forms.TreeNode) = New System.Collections.Generic.Dictionary(Of Integer, System.Windows.Forms.TreeNode)()
    Private _dataSource As Object = New System.Data.DataTable()
End Class
End Namespace
