Namespace Ledger3
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class LedgerForm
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
        Me.components = New System.ComponentModel.Container()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.TreeView1 = New System.Windows.Forms.TreeView()
        Me.BsTextBox3 = New CyteRo.BRARORIA.CustomTextBox.BSTextBox()
        Me.BsButton2 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.BsCollapsibleSplitter1 = New CyteRo.BS_CollapsibleSplitter.BSCollapsibleSplitter()
        Me.Panel1 = New System.Windows.Forms.Panel()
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
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2: the item tree with its search box
        '
        Me.Panel2.Controls.Add(Me.TreeView1)
        Me.Panel2.Controls.Add(Me.BsTextBox3)
        Me.Panel2.Controls.Add(Me.BsButton2)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(230, 480)
        Me.Panel2.TabIndex = 0
        Me.BsTextBox3.Location = New System.Drawing.Point(6, 8)
        Me.BsTextBox3.Name = "BsTextBox3"
        Me.BsTextBox3.Size = New System.Drawing.Size(156, 26)
        Me.BsTextBox3.TabIndex = 0
        Me.BsButton2.Location = New System.Drawing.Point(166, 7)
        Me.BsButton2.Name = "BsButton2"
        Me.BsButton2.Size = New System.Drawing.Size(58, 28)
        Me.BsButton2.TabIndex = 1
        Me.BsButton2.Text = "查找"
        Me.TreeView1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TreeView1.HideSelection = False
        Me.TreeView1.Location = New System.Drawing.Point(6, 42)
        Me.TreeView1.Name = "TreeView1"
        Me.TreeView1.Size = New System.Drawing.Size(218, 432)
        Me.TreeView1.TabIndex = 2
        '
        'BsCollapsibleSplitter1
        '
        Me.BsCollapsibleSplitter1.Location = New System.Drawing.Point(230, 0)
        Me.BsCollapsibleSplitter1.Name = "BsCollapsibleSplitter1"
        Me.BsCollapsibleSplitter1.Size = New System.Drawing.Size(6, 480)
        Me.BsCollapsibleSplitter1.TabStop = False
        '
        'Panel1: the entry and its options
        '
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.BsTextBox1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.BsTextBox2)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.DateTimePicker1)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.BsTextBox4)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.RichTextBoxEx1)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.BsCheckBox1)
        Me.Panel1.Controls.Add(Me.BsCheckBox2)
        Me.Panel1.Controls.Add(Me.BsCheckBox5)
        Me.Panel1.Controls.Add(Me.BsButton1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Name = "Panel1"
        Me.Panel1.TabIndex = 1
        Me.Label1.Location = New System.Drawing.Point(16, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 20)
        Me.Label1.Text = "项目"
        Me.BsTextBox1.Location = New System.Drawing.Point(90, 16)
        Me.BsTextBox1.Name = "BsTextBox1"
        Me.BsTextBox1.ReadOnly = True
        Me.BsTextBox1.Size = New System.Drawing.Size(260, 26)
        Me.BsTextBox1.TabIndex = 0
        Me.Label2.Location = New System.Drawing.Point(16, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(70, 20)
        Me.Label2.Text = "上期余额"
        Me.BsTextBox2.Location = New System.Drawing.Point(90, 52)
        Me.BsTextBox2.Name = "BsTextBox2"
        Me.BsTextBox2.ReadOnly = True
        Me.BsTextBox2.Size = New System.Drawing.Size(260, 26)
        Me.BsTextBox2.TabIndex = 1
        Me.Label3.Location = New System.Drawing.Point(16, 92)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 20)
        Me.Label3.Text = "日期"
        Me.DateTimePicker1.Location = New System.Drawing.Point(90, 90)
        Me.DateTimePicker1.Name = "DateTimePicker1"
        Me.DateTimePicker1.Size = New System.Drawing.Size(260, 24)
        Me.DateTimePicker1.TabIndex = 2
        Me.Label4.Location = New System.Drawing.Point(16, 128)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(70, 20)
        Me.Label4.Text = "金额"
        Me.BsTextBox4.Location = New System.Drawing.Point(90, 124)
        Me.BsTextBox4.Name = "BsTextBox4"
        Me.BsTextBox4.Size = New System.Drawing.Size(260, 26)
        Me.BsTextBox4.TabIndex = 3
        Me.Label5.Location = New System.Drawing.Point(16, 164)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(70, 20)
        Me.Label5.Text = "备注"
        Me.RichTextBoxEx1.Location = New System.Drawing.Point(90, 162)
        Me.RichTextBoxEx1.Name = "RichTextBoxEx1"
        Me.RichTextBoxEx1.Size = New System.Drawing.Size(420, 170)
        Me.RichTextBoxEx1.TabIndex = 4
        Me.Label6.Location = New System.Drawing.Point(16, 348)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(70, 20)
        Me.Label6.Text = "选项"
        Me.BsCheckBox1.Location = New System.Drawing.Point(90, 346)
        Me.BsCheckBox1.Name = "BsCheckBox1"
        Me.BsCheckBox1.Size = New System.Drawing.Size(130, 24)
        Me.BsCheckBox1.TabIndex = 5
        Me.BsCheckBox1.Text = "保留项目"
        Me.BsCheckBox2.Location = New System.Drawing.Point(226, 346)
        Me.BsCheckBox2.Name = "BsCheckBox2"
        Me.BsCheckBox2.Size = New System.Drawing.Size(130, 24)
        Me.BsCheckBox2.TabIndex = 6
        Me.BsCheckBox2.Text = "保存前确认"
        Me.BsCheckBox5.Location = New System.Drawing.Point(362, 346)
        Me.BsCheckBox5.Name = "BsCheckBox5"
        Me.BsCheckBox5.Size = New System.Drawing.Size(148, 24)
        Me.BsCheckBox5.TabIndex = 7
        Me.BsCheckBox5.Text = "可选上级项目"
        Me.BsButton1.Location = New System.Drawing.Point(90, 390)
        Me.BsButton1.Name = "BsButton1"
        Me.BsButton1.Size = New System.Drawing.Size(110, 34)
        Me.BsButton1.TabIndex = 8
        Me.BsButton1.Text = "保存"
        '
        'LedgerForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(780, 480)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.BsCollapsibleSplitter1)
        Me.Controls.Add(Me.Panel2)
        Me.Name = "LedgerForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "支出"
        Me.Panel2.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents BsButton2 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsTextBox3 As CyteRo.BRARORIA.CustomTextBox.BSTextBox
    Friend WithEvents TreeView1 As System.Windows.Forms.TreeView
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BsCollapsibleSplitter1 As CyteRo.BS_CollapsibleSplitter.BSCollapsibleSplitter
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents BsCheckBox2 As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents BsCheckBox1 As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox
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
    Friend WithEvents BsCheckBox5 As CyteRo.BRARORIA.CustomCheckBox.BSCheckBox
End Class
End Namespace
