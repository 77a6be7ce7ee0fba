Namespace TabDemo
    <Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
    Partial Class TabDemoForm
        Inherits System.Windows.Forms.Form

        '窗体重写 Dispose 以清理组件列表。
        <System.Diagnostics.DebuggerNonUserCode()> _
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Try
                If disposing AndAlso Me.components IsNot Nothing Then
                    Me.components.Dispose()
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
            Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TabDemoForm))
            Me.TabControl1 = New CyteRo.BSTabPage.TabControl()
            Me.SuspendLayout()
            '
            'TabControl1
            '
            Me.TabControl1.BackColor = System.Drawing.Color.Transparent
            Me.TabControl1.BackHighColor = System.Drawing.Color.Transparent
            Me.TabControl1.BackLowColor = System.Drawing.Color.Transparent
            Me.TabControl1.BorderColor = System.Drawing.Color.Transparent
            Me.TabControl1.BorderColorDisabled = System.Drawing.Color.Transparent
            Me.TabControl1.CloseButtonVisible = True
            Me.TabControl1.ControlButtonBackHighColor = System.Drawing.Color.White
            Me.TabControl1.ControlButtonBackLowColor = System.Drawing.Color.White
            Me.TabControl1.ControlButtonBorderColor = System.Drawing.Color.White
            Me.TabControl1.ControlButtonForeColor = System.Drawing.Color.White
            Me.TabControl1.Dock = System.Windows.Forms.DockStyle.Fill
            Me.TabControl1.DropButtonVisible = False
            Me.TabControl1.ForeColor = System.Drawing.Color.Black
            Me.TabControl1.ForeColorDisabled = System.Drawing.Color.Black
            Me.TabControl1.KeyCloseEnabled = False
            Me.TabControl1.KeyTabEnabled = False
            Me.TabControl1.Location = New System.Drawing.Point(0, 0)
            Me.TabControl1.MenuRenderer = Nothing
            Me.TabControl1.Name = "TabControl1"
            Me.TabControl1.Size = New System.Drawing.Size(1184, 711)
            Me.TabControl1.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality
            Me.TabControl1.TabBackHighColor = System.Drawing.Color.Transparent
            Me.TabControl1.TabBackHighColorDisabled = System.Drawing.Color.Transparent
            Me.TabControl1.TabBackLowColor = System.Drawing.Color.Transparent
            Me.TabControl1.TabBackLowColorDisabled = System.Drawing.Color.Transparent
            Me.TabControl1.TabBorderEnhanced = True
            Me.TabControl1.TabBorderEnhanceWeight = CyteRo.BSTabPage.TabControl.Weight.Weight1
            Me.TabControl1.TabBSDisplayType = CyteRo.BSTabPage.TabControl.BSDisplayType.WPStyle
            Me.TabControl1.TabCloseButtonBackHighColor = System.Drawing.Color.White
            Me.TabControl1.TabCloseButtonBackHighColorDisabled = System.Drawing.Color.White
            Me.TabControl1.TabCloseButtonBackHighColorHot = System.Drawing.Color.White
            Me.TabControl1.TabCloseButtonBackLowColor = System.Drawing.Color.White
            Me.TabControl1.TabCloseButtonBackLowColorDisabled = System.Drawing.Color.White
            Me.TabControl1.TabCloseButtonBackLowColorHot = System.Drawing.Color.White
            Me.TabControl1.TabCloseButtonBorderColor = System.Drawing.Color.White
            Me.TabControl1.TabCloseButtonBorderColorDisabled = System.Drawing.Color.White
            Me.TabControl1.TabCloseButtonBorderColorHot = System.Drawing.Color.White
            Me.TabControl1.TabCloseButtonImage = Nothing
            Me.TabControl1.TabCloseButtonImageDisabled = Nothing
            Me.TabControl1.TabCloseButtonImageHot = Nothing
            Me.TabControl1.TabCloseButtonSize = New System.Drawing.Size(14, 14)
            Me.TabControl1.TabCloseButtonVisible = False
            Me.TabControl1.TabGlassGradient = True
            Me.TabControl1.TabHeight = 0
            Me.TabControl1.TabIconSize = New System.Drawing.Size(0, 0)
            Me.TabControl1.TabIndex = 3
            Me.TabControl1.TabLeftOffset = 1
            Me.TabControl1.TabMaximumWidth = 180
            Me.TabControl1.TabMinimumWidth = 80
            Me.TabControl1.TabOffset = -2
            Me.TabControl1.TabPadLeft = 15
            Me.TabControl1.TabStop = False
            Me.TabControl1.TabTop = 1
            Me.TabControl1.TopSeparator = False
            '
            'TabDemoForm
            '
            Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
            Me.ClientSize = New System.Drawing.Size(1184, 711)
            Me.Controls.Add(Me.TabControl1)
            Me.DoubleBuffered = True
            Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
            Me.KeyPreview = True
            Me.Name = "TabDemoForm"
            Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
            Me.Text = "主窗体"
            Me.ResumeLayout(False)

        End Sub

        Friend WithEvents TabControl1 As CyteRo.BSTabPage.TabControl
    End Class
End Namespace
