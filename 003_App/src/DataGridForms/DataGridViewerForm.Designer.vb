Namespace DataGridForms
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataGridViewerForm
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

    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
    Friend WithEvents BsButton1 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents BsLinePanel1 As CyteRo.BRARORIA.CustomLinePanel.BSLinePanel
    Friend WithEvents BsLinePanel2 As CyteRo.BRARORIA.CustomLinePanel.BSLinePanel
    Friend WithEvents BsDataGridView1 As CyteRo.BRARORIA.CustomDataGridView.BSDataGridView
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents 详细信息ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.BsLinePanel1 = New CyteRo.BRARORIA.CustomLinePanel.BSLinePanel()
        Me.BsDataGridView1 = New CyteRo.BRARORIA.CustomDataGridView.BSDataGridView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.详细信息ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.BsLinePanel2 = New CyteRo.BRARORIA.CustomLinePanel.BSLinePanel()
        Me.BsButton1 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.BsLinePanel1.SuspendLayout()
        CType(Me.BsDataGridView1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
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
        Me.BsDataGridView1.BSShowCheck = False
        Me.BsDataGridView1.BSShowNumber = True
        Me.BsDataGridView1.ContextMenuStrip = Me.ContextMenuStrip1
        Me.BsDataGridView1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BsDataGridView1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.BsDataGridView1.Name = "BsDataGridView1"
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.详细信息ToolStripMenuItem})
        '
        '详细信息ToolStripMenuItem
        '
        Me.详细信息ToolStripMenuItem.Text = "详细信息"
        '
        'BsLinePanel2
        '
        Me.BsLinePanel2.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.BsLinePanel2.Size = New System.Drawing.Size(640, 52)
        Me.BsLinePanel2.Controls.Add(Me.BsButton1)
        Me.BsLinePanel2.Name = "BsLinePanel2"
        '
        'BsButton1
        '
        Me.BsButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BsButton1.Location = New System.Drawing.Point(538, 11)
        Me.BsButton1.Size = New System.Drawing.Size(90, 30)
        Me.BsButton1.Text = "关闭"
        Me.BsButton1.Name = "BsButton1"
        '
        'DataGridViewerForm
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer), CType(CType(249, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(640, 420)
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = Global.Localization.ResourceStrings.GetText(4798)
        Me.Controls.Add(Me.BsLinePanel1)
        Me.Controls.Add(Me.BsLinePanel2)
        Me.Name = "DataGridViewerForm"
        Me.BsLinePanel1.ResumeLayout(False)
        CType(Me.BsDataGridView1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.BsLinePanel2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
End Namespace
