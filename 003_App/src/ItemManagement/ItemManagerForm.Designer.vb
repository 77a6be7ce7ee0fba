Imports CommonTools
Imports Localization

Namespace ItemManagement
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class ItemManagerForm
        Inherits System.Windows.Forms.Form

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

        '注意: 以下过程是 Windows 窗体设计器所必需的
        '可以使用 Windows 窗体设计器修改它。  
        '不要使用代码编辑器修改它。
        <System.Diagnostics.DebuggerStepThrough()> _
        Private Sub InitializeComponent()
            Me.components = New System.ComponentModel.Container()
            Dim TreeListColumn1 As TreeListColumn = New TreeListColumn(ResourceStrings.qjg(14874), ResourceStrings.qjg(14898))
            Dim TreeListColumn2 As TreeListColumn = New TreeListColumn(ResourceStrings.qjg(14910), ResourceStrings.qjg(5186))
            Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
            Me.ToolStripButton1 = New System.Windows.Forms.ToolStripButton()
            Me.ToolStripButton2 = New System.Windows.Forms.ToolStripButton()
            Me.ToolStripButton3 = New System.Windows.Forms.ToolStripButton()
            Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
            Me.ToolStripButton4 = New System.Windows.Forms.ToolStripButton()
            Me.ToolStripButton5 = New System.Windows.Forms.ToolStripButton()
            Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
            Me.ToolStripButton6 = New System.Windows.Forms.ToolStripButton()
            Me.ToolStripButton7 = New System.Windows.Forms.ToolStripButton()
            Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
            Me.ToolStripButton8 = New System.Windows.Forms.ToolStripButton()
            Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
            Me.添加AToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.修改EToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.删除DToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
            Me.上移ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.下移ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
            Me.BackgroundWorker2 = New System.ComponentModel.BackgroundWorker()
            Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
            Me.TreeListView1 = New TreeListView()
            Me.ToolStrip1.SuspendLayout()
            Me.ContextMenuStrip1.SuspendLayout()
            CType(Me.TreeListView1, System.ComponentModel.ISupportInitialize).BeginInit()
            Me.SuspendLayout()
            '
            'ToolStrip1
            '
            Me.ToolStrip1.AutoSize = False
            Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton1, Me.ToolStripButton2, Me.ToolStripButton3, Me.ToolStripSeparator1, Me.ToolStripButton4, Me.ToolStripButton5, Me.ToolStripSeparator2, Me.ToolStripButton6, Me.ToolStripButton7, Me.ToolStripSeparator3, Me.ToolStripButton8})
            Me.ToolStrip1.Location = New System.Drawing.Point(3, 3)
            Me.ToolStrip1.Name = ResourceStrings.qjg(27998)
            Me.ToolStrip1.Size = New System.Drawing.Size(1011, 30)
            Me.ToolStrip1.TabIndex = 1
            Me.ToolStrip1.Text = ResourceStrings.qjg(27998)
            '
            'ToolStripButton1
            '
            Me.ToolStripButton1.Image = Global.Resources.LocalizedResources.GetBitmap236()
            Me.ToolStripButton1.ImageTransparentColor = System.Drawing.Color.Magenta
            Me.ToolStripButton1.Name = ResourceStrings.qjg(28022)
            Me.ToolStripButton1.Size = New System.Drawing.Size(52, 27)
            Me.ToolStripButton1.Text = ResourceStrings.qjg(28058)
            '
            'ToolStripButton2
            '
            Me.ToolStripButton2.Image = Global.Resources.LocalizedResources.GetBitmap188()
            Me.ToolStripButton2.ImageTransparentColor = System.Drawing.Color.Magenta
            Me.ToolStripButton2.Name = ResourceStrings.qjg(28066)
            Me.ToolStripButton2.Size = New System.Drawing.Size(52, 27)
            Me.ToolStripButton2.Text = ResourceStrings.qjg(28102)
            '
            'ToolStripButton3
            '
            Me.ToolStripButton3.Image = Global.Resources.LocalizedResources.GetBitmap338()
            Me.ToolStripButton3.ImageTransparentColor = System.Drawing.Color.Magenta
            Me.ToolStripButton3.Name = ResourceStrings.qjg(28110)
            Me.ToolStripButton3.Size = New System.Drawing.Size(52, 27)
            Me.ToolStripButton3.Text = ResourceStrings.qjg(470)
            '
            'ToolStripSeparator1
            '
            Me.ToolStripSeparator1.Name = ResourceStrings.qjg(2096)
            Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 30)
            '
            'ToolStripButton4
            '
            Me.ToolStripButton4.Image = Global.Resources.LocalizedResources.GetBitmap142()
            Me.ToolStripButton4.ImageTransparentColor = System.Drawing.Color.Magenta
            Me.ToolStripButton4.Name = ResourceStrings.qjg(28146)
            Me.ToolStripButton4.Size = New System.Drawing.Size(52, 27)
            Me.ToolStripButton4.Text = ResourceStrings.qjg(28182)
            '
            'ToolStripButton5
            '
            Me.ToolStripButton5.Image = Global.Resources.LocalizedResources.GetBitmap114()
            Me.ToolStripButton5.ImageTransparentColor = System.Drawing.Color.Magenta
            Me.ToolStripButton5.Name = ResourceStrings.qjg(28190)
            Me.ToolStripButton5.Size = New System.Drawing.Size(52, 27)
            Me.ToolStripButton5.Text = ResourceStrings.qjg(28226)
            '
            'ToolStripSeparator2
            '
            Me.ToolStripSeparator2.Name = ResourceStrings.qjg(28234)
            Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 30)
            '
            'ToolStripButton6
            '
            Me.ToolStripButton6.Image = Global.Resources.LocalizedResources.GetBitmap32()
            Me.ToolStripButton6.ImageTransparentColor = System.Drawing.Color.Magenta
            Me.ToolStripButton6.Name = ResourceStrings.qjg(28276)
            Me.ToolStripButton6.Size = New System.Drawing.Size(52, 27)
            Me.ToolStripButton6.Text = ResourceStrings.qjg(28312)
            '
            'ToolStripButton7
            '
            Me.ToolStripButton7.Image = Global.Resources.LocalizedResources.GetBitmap76()
            Me.ToolStripButton7.ImageTransparentColor = System.Drawing.Color.Magenta
            Me.ToolStripButton7.Name = ResourceStrings.qjg(28320)
            Me.ToolStripButton7.Size = New System.Drawing.Size(52, 27)
            Me.ToolStripButton7.Text = ResourceStrings.qjg(28356)
            '
            'ToolStripSeparator3
            '
            Me.ToolStripSeparator3.Name = ResourceStrings.qjg(28364)
            Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 30)
            '
            'ToolStripButton8
            '
            Me.ToolStripButton8.Image = Global.Resources.LocalizedResources.GetBitmap314()
            Me.ToolStripButton8.ImageTransparentColor = System.Drawing.Color.Magenta
            Me.ToolStripButton8.Name = ResourceStrings.qjg(28406)
            Me.ToolStripButton8.Size = New System.Drawing.Size(52, 27)
            Me.ToolStripButton8.Text = ResourceStrings.qjg(28442)
            '
            'ContextMenuStrip1
            '
            Me.ContextMenuStrip1.ImageScalingSize = New System.Drawing.Size(20, 20)
            Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.添加AToolStripMenuItem, Me.修改EToolStripMenuItem, Me.删除DToolStripMenuItem, Me.ToolStripSeparator4, Me.上移ToolStripMenuItem, Me.下移ToolStripMenuItem})
            Me.ContextMenuStrip1.Name = ResourceStrings.qjg(1950)
            Me.ContextMenuStrip1.Size = New System.Drawing.Size(101, 120)
            '
            '添加AToolStripMenuItem
            '
            Me.添加AToolStripMenuItem.Name = ResourceStrings.qjg(28450)
            Me.添加AToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
            Me.添加AToolStripMenuItem.Text = ResourceStrings.qjg(28494)
            '
            '修改EToolStripMenuItem
            '
            Me.修改EToolStripMenuItem.Name = ResourceStrings.qjg(28502)
            Me.修改EToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
            Me.修改EToolStripMenuItem.Text = ResourceStrings.qjg(28102)
            '
            '删除DToolStripMenuItem
            '
            Me.删除DToolStripMenuItem.Name = ResourceStrings.qjg(28546)
            Me.删除DToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
            Me.删除DToolStripMenuItem.Text = ResourceStrings.qjg(470)
            '
            'ToolStripSeparator4
            '
            Me.ToolStripSeparator4.Name = ResourceStrings.qjg(28590)
            Me.ToolStripSeparator4.Size = New System.Drawing.Size(97, 6)
            '
            '上移ToolStripMenuItem
            '
            Me.上移ToolStripMenuItem.Name = ResourceStrings.qjg(28632)
            Me.上移ToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
            Me.上移ToolStripMenuItem.Text = ResourceStrings.qjg(28182)
            '
            '下移ToolStripMenuItem
            '
            Me.下移ToolStripMenuItem.Name = ResourceStrings.qjg(28674)
            Me.下移ToolStripMenuItem.Size = New System.Drawing.Size(100, 22)
            Me.下移ToolStripMenuItem.Text = ResourceStrings.qjg(28226)
            '
            'BackgroundWorker2
            '
            Me.BackgroundWorker2.WorkerReportsProgress = True
            Me.BackgroundWorker2.WorkerSupportsCancellation = True
            '
            'BackgroundWorker1
            '
            Me.BackgroundWorker1.WorkerReportsProgress = True
            Me.BackgroundWorker1.WorkerSupportsCancellation = True
            '
            'TreeListView1
            '
            TreeListColumn1.AutoSize = True
            TreeListColumn1.AutoSizeMinSize = 0
            TreeListColumn1.Width = 50
            TreeListColumn2.AutoSize = True
            TreeListColumn2.AutoSizeMinSize = 0
            TreeListColumn2.Width = 50
            Me.TreeListView1.Columns.AddRange(New TreeListColumn() {TreeListColumn1, TreeListColumn2})
            Me.TreeListView1.ContextMenuStrip = Me.ContextMenuStrip1
            Me.TreeListView1.Cursor = System.Windows.Forms.Cursors.Arrow
            Me.TreeListView1.Dock = System.Windows.Forms.DockStyle.Fill
            Me.TreeListView1.Images = Nothing
            Me.TreeListView1.Location = New System.Drawing.Point(3, 33)
            Me.TreeListView1.Name = ResourceStrings.qjg(15042)
            Me.TreeListView1.Size = New System.Drawing.Size(1011, 612)
            Me.TreeListView1.TabIndex = 3
            Me.TreeListView1.Text = ResourceStrings.qjg(15042)
            '
            'ItemManagerForm
            '
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
            Me.ClientSize = New System.Drawing.Size(1017, 648)
            Me.Controls.Add(Me.TreeListView1)
            Me.Controls.Add(Me.ToolStrip1)
            Me.DoubleBuffered = True
            Me.Name = ResourceStrings.qjg(14898)
            Me.Padding = New System.Windows.Forms.Padding(3)
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
            Me.Text = ResourceStrings.qjg(14898)
            Me.ToolStrip1.ResumeLayout(False)
            Me.ToolStrip1.PerformLayout()
            Me.ContextMenuStrip1.ResumeLayout(False)
            CType(Me.TreeListView1, System.ComponentModel.ISupportInitialize).EndInit()
            Me.ResumeLayout(False)

        End Sub

        Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
        Friend WithEvents ToolStripButton1 As System.Windows.Forms.ToolStripButton
        Friend WithEvents ToolStripButton2 As System.Windows.Forms.ToolStripButton
        Friend WithEvents ToolStripButton3 As System.Windows.Forms.ToolStripButton
        Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents ToolStripButton4 As System.Windows.Forms.ToolStripButton
        Friend WithEvents ToolStripButton5 As System.Windows.Forms.ToolStripButton
        Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents ToolStripButton6 As System.Windows.Forms.ToolStripButton
        Friend WithEvents ToolStripButton7 As System.Windows.Forms.ToolStripButton
        Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents ToolStripButton8 As System.Windows.Forms.ToolStripButton
        Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
        Friend WithEvents 添加AToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents 修改EToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents 删除DToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
        Friend WithEvents 上移ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents 下移ToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
        Friend WithEvents BackgroundWorker2 As System.ComponentModel.BackgroundWorker
        Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
        Friend WithEvents TreeListView1 As TreeListView

    End Class
End Namespace
