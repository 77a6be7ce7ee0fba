<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class MsgBoxOK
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

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.BsButton1 = New CyteRo.BRARORIA.CustomButton.BSButton()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label2
        '
        Me.Label2.AutoEllipsis = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.Location = New System.Drawing.Point(96, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(254, 64)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "完成"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'BsButton1
        '
        Me.BsButton1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.BsButton1.BackColor = System.Drawing.Color.Transparent
        Me.BsButton1.BSBAnXiaFactors = New Single() {0.2!, 0.6!, 0.8!, 0.4!, 0.2!}
        Me.BsButton1.BSBAnXiaFirstColor = System.Drawing.Color.FromArgb(CType(CType(231, Byte), Integer), CType(CType(140, Byte), Integer), CType(CType(16, Byte), Integer))
        Me.BsButton1.BSBAnXiaPositions = New Single() {0.0!, 0.3!, 0.6!, 0.8!, 1.0!}
        Me.BsButton1.BSBAnXiaSecondColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(37, Byte), Integer))
        Me.BsButton1.BSBGradientAngle = 90.0!
        Me.BsButton1.BSBJinYongFactors = New Single() {0.0!, 0.15!, 0.05!, 0.2!, 0.6!, 0.8!, 0.85!}
        Me.BsButton1.BSBJinYongFirstColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(204, Byte), Integer))
        Me.BsButton1.BSBJinYongPositions = New Single() {0.0!, 0.2!, 0.4!, 0.6!, 0.8!, 0.9!, 1.0!}
        Me.BsButton1.BSBJinYongSecondColor = System.Drawing.Color.FromArgb(CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer), CType(CType(190, Byte), Integer))
        Me.BsButton1.BSBMoRenFactors = New Single() {0.0!, 0.15!, 0.05!, 0.2!, 0.6!, 0.8!, 0.85!}
        Me.BsButton1.BSBMoRenFirstColor = System.Drawing.Color.FromArgb(CType(CType(241, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(26, Byte), Integer))
        Me.BsButton1.BSBMoRenPositions = New Single() {0.0!, 0.2!, 0.4!, 0.6!, 0.8!, 0.9!, 1.0!}
        Me.BsButton1.BSBMoRenSecondColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.BsButton1.BSButtonStyle = CyteRo.BRARORIA.BSStylePresets.GradientWarmOrangeA
        Me.BsButton1.BSBXuanZhongFactors = New Single() {0.0!, 0.7!, 1.5!}
        Me.BsButton1.BSBXuanZhongFirstColor = System.Drawing.Color.FromArgb(CType(CType(251, Byte), Integer), CType(CType(160, Byte), Integer), CType(CType(36, Byte), Integer))
        Me.BsButton1.BSBXuanZhongPositions = New Single() {0.0!, 0.6!, 1.0!}
        Me.BsButton1.BSBXuanZhongSecondColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(57, Byte), Integer))
        Me.BsButton1.BSCornerRadius = 0.0!
        Me.BsButton1.BSDottedOff = 0.0!
        Me.BsButton1.BSImageSize = New System.Drawing.Size(16, 16)
        Me.BsButton1.BSLAnXiaColor = System.Drawing.Color.FromArgb(CType(CType(245, Byte), Integer), CType(CType(72, Byte), Integer), CType(CType(37, Byte), Integer))
        Me.BsButton1.BSLJinYongColor = System.Drawing.Color.FromArgb(CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.BsButton1.BSLMoRenColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(82, Byte), Integer), CType(CType(47, Byte), Integer))
        Me.BsButton1.BSLXuanZhongColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(92, Byte), Integer), CType(CType(57, Byte), Integer))
        Me.BsButton1.BSMargin = 4
        Me.BsButton1.BSminbackcolor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BsButton1.BSminFont = New System.Drawing.Font("宋体", 9.0!)
        Me.BsButton1.BSminHight = 15
        Me.BsButton1.BSminText = ""
        Me.BsButton1.BSminTextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BsButton1.BSminTextcolor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BsButton1.BSminTxetOn = False
        Me.BsButton1.BSOutLineType = CyteRo.BRARORIA.BSLINETYPR.Solid
        Me.BsButton1.BSOutLineWidth = 1.0!
        Me.BsButton1.BSRotateColor = True
        Me.BsButton1.BSRunDotted = False
        Me.BsButton1.BSTAnXiaColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BsButton1.BSTJinYongColor = System.Drawing.Color.FromArgb(CType(CType(85, Byte), Integer), CType(CType(85, Byte), Integer), CType(CType(85, Byte), Integer))
        Me.BsButton1.BSTMoRenColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BsButton1.BSTXuanZhongColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.BsButton1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.BsButton1.Image = Nothing
        Me.BsButton1.Location = New System.Drawing.Point(250, 92)
        Me.BsButton1.Name = "BsButton1"
        Me.BsButton1.Size = New System.Drawing.Size(100, 33)
        Me.BsButton1.TabIndex = 5
        Me.BsButton1.Text = "确定(&Q)"
        Me.BsButton1.UseVisualStyleBackColor = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Image = My.Resources.Resources.正确
        Me.PictureBox1.Location = New System.Drawing.Point(12, 12)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox1.TabIndex = 4
        Me.PictureBox1.TabStop = False
        '
        'MsgBoxOK
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(362, 137)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BsButton1)
        Me.Controls.Add(Me.PictureBox1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "MsgBoxOK"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "完成"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents BsButton1 As CyteRo.BRARORIA.CustomButton.BSButton
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
End Class
