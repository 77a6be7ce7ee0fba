' Draws a check box by hand on top of the standard CheckBox, keeping the base class's checked
' state and click handling but replacing its look. The mouse overrides move a private state
' between Default, HeightLight and Focused and then request a repaint. OnPaint calls DrawContent,
' which lays out a box and a text area from the margin and BoxSize and picks its colors from that
' state, CheckState, Enabled and GImage. Every appearance setter stores its value and invalidates.
' BSLabelStyle can overwrite several color properties in one step by copying them from a preset
' object through reflection.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Design
Namespace BRARORIA.CustomCheckBox
    <DefaultEvent("Click")>
    <Description("示例CheckBox控件增强型")>
    <ToolboxBitmap(GetType(CheckBox))> _
    Public Class BSCheckBox
        Inherits CheckBox

        ''' <summary>
        ''' User painting with double buffering lets OnPaint alone decide the look without flicker,
        ''' and ResizeRedraw repaints the vertically centered box whenever the size changes.
        ''' </summary>
        Sub New()
            MyBase.New()
            SetStyle(ControlStyles.UserPaint, True)
            SetStyle(ControlStyles.AllPaintingInWmPaint, True)
            SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
            SetStyle(ControlStyles.DoubleBuffer, True)
            SetStyle(ControlStyles.ResizeRedraw, True)
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            UpdateStyles()
            ' This goes through the Overloads MinimumSize below, whose setter ignores the value it
            ' is given and pins the base minimum to 20x20.
            MinimumSize = New Size(20, 20)
            _ControlState = EnumControlState.Default

            Cursor = Cursors.Hand
        End Sub

#Region "Property"
        ''' <summary>
        ''' Hover and press state, written only by the four mouse overrides and read only by
        ''' DrawContent.
        ''' </summary>
        Private _ControlState As EnumControlState

        ''' <summary>
        ''' Box geometry for DrawContent: the box starts _Margin pixels from the left edge, and the
        ''' text starts _Margin pixels after the box.
        ''' </summary>
        Private _BoxSize As New Size(14, 14)
        Private _CornerRadius As Integer = 1
        Private _Margin As Integer = 2

        Private mBoxColor As Color = Color.FromArgb(255, 220, 20, 60)
        <Category("custom")> _
        <Browsable(True)> _
        <Description("复选框焦点颜色")> _
        Public Property BSBoxColor() As Color
            Get
                Return mBoxColor
            End Get
            Set(ByVal value As Color)
                Me.mBoxColor = value
                Me.Invalidate()
            End Set
        End Property

        Private mUselessColor = Color.FromArgb(159, 159, 159)
        <Category("custom")> _
        <Browsable(True)> _
        <Description("失效下颜色")> _
        Public Property BSUselessColor() As Color
            Get
                Return mUselessColor
            End Get
            Set(ByVal value As Color)
                Me.mUselessColor = value
                Me.Invalidate()
            End Set
        End Property

        Private mBoxBackColor As Color = Color.FromArgb(255, 238, 247, 252)
        <Category("custom")> _
        <Browsable(True)> _
        <Description("框框背景颜色")> _
        Public Property BSBoxBackColor() As Color
            Get
                Return mBoxBackColor
            End Get
            Set(ByVal value As Color)
                Me.mBoxBackColor = value
                Me.Invalidate()
            End Set
        End Property

        Private mBMoRenFirstColor As Color = Color.FromArgb(255, 24, 144, 255)
        <Category("custom")> _
        <Browsable(True)> _
        <Description("背景默认颜色")> _
        Public Property BSBMoRenFirstColor() As Color
            Get
                Return mBMoRenFirstColor
            End Get
            Set(ByVal value As Color)
                Me.mBMoRenFirstColor = value
                Me.Invalidate()
            End Set
        End Property

        Private mBXuanZhongFirstColor As Color = Color.FromArgb(255, 24, 144, 255)
        <Category("custom")> _
        <Browsable(True)> _
        <Description("背景选中颜色")> _
        Public Property BSBXuanZhongFirstColor() As Color
            Get
                Return mBXuanZhongFirstColor
            End Get
            Set(ByVal value As Color)
                Me.mBXuanZhongFirstColor = value
                Me.Invalidate()
            End Set
        End Property

        Private mLMoRenColor As Color = Color.FromArgb(255, 24, 144, 255)
        <Category("custom")> _
        <Browsable(True)> _
        <Description("外框线条默认颜色")> _
        Public Property BSLMoRenColor() As Color
            Get
                Return mLMoRenColor
            End Get
            Set(ByVal value As Color)
                Me.mLMoRenColor = value
                Me.Invalidate()
            End Set
        End Property

        Private mButtonStyle As BSStylePresets
        <Category("custom")> _
        <Description("颜色样式")> _
        Public Property BSLabelStyle() As BSStylePresets
            Get
                Return mButtonStyle
            End Get
            Set(ByVal value As BSStylePresets)
                mButtonStyle = value
                ' With None the choice is only recorded: colors set earlier, by hand or by a
                ' previous preset, stay as they are, and no repaint is requested.
                If mButtonStyle = BSStylePresets.None Then
                    '如果为无，简直返回，不重绘
                    Exit Property
                End If
                ' For each public property of the preset object, the inner loop looks for the
                ' control's public property with the same name and copies the value across. Preset
                ' properties with no match are skipped. Each copied color passes through its own
                ' setter and so also invalidates; the final Invalidate still repaints when nothing
                ' matched.
                Dim mSender As New BSStylePresetValue(mButtonStyle)
                Dim mSenderType As Type = GetType(BSStylePresetValue)
                Dim mReceiveType As Type = GetType(BSCheckBox)
                Dim mProperyInfo As Reflection.PropertyInfo
                Dim mReceivePropertyInfo As Reflection.PropertyInfo
                For Each mProperyInfo In mSender.GetType().GetProperties()
                    '轮回属性
                    For Each mReceivePropertyInfo In Me.GetType().GetProperties()
                        '轮回属性
                        If Not mProperyInfo.Name.Equals(mReceivePropertyInfo.Name) Then
                            Continue For
                        End If
                        mReceiveType.GetProperty(mReceivePropertyInfo.Name).SetValue(Me, mSenderType.GetProperty(mProperyInfo.Name).GetValue(mSender, Nothing), Nothing)
                    Next
                Next
                Invalidate()
            End Set
        End Property

        <Description("复选框的大小")> _
        <DefaultValue(GetType(System.Drawing.Size), "14,14")> _
        <Category("BSCG")> _
        Public Property BoxSize() As Size
            Get
                Return _BoxSize
            End Get
            Set(ByVal value As Size)
                ' No range check here: with Height 20, a box height of 30 gives a top of 10 - 15 =
                ' -5, so the box is cut off at the top.
                _BoxSize = value
                Invalidate()
            End Set
        End Property

        <Description("圆角的半径值")> _
        <DefaultValue(1)> _
        <Category("BSCG")> _
        Public Property CornerRadius() As Integer
            Get
                Return _CornerRadius
            End Get
            Set(ByVal value As Integer)
                ' Not clamped; the same radius rounds both the outer box and the inset check mark.
                _CornerRadius = value
                Invalidate()
            End Set
        End Property
#End Region

#Region " Not Using Property "
        ''' <summary>
        ''' RightToLeft, TextAlign and MinimumSize are shadowed with Overloads, hidden from the
        ''' property grid, and pinned: each getter returns a constant and each setter ignores its
        ''' value. Code that holds the control as a plain CheckBox reaches the base properties
        ''' instead.
        ''' </summary>
        <Browsable(False)> _
        Public Overloads Property RightToLeft() As System.Windows.Forms.RightToLeft
            Get
                Return Windows.Forms.RightToLeft.No
            End Get
            Set(ByVal value As System.Windows.Forms.RightToLeft)
                MyBase.RightToLeft = Windows.Forms.RightToLeft.No
            End Set
        End Property

        <Browsable(False)> _
        Public Overloads Property TextAlign() As System.Drawing.ContentAlignment
            Get
                Return ContentAlignment.MiddleLeft
            End Get
            Set(ByVal value As System.Drawing.ContentAlignment)
                MyBase.TextAlign = ContentAlignment.MiddleLeft
            End Set
        End Property

        <Browsable(False)> _
        Public Overloads Property MinimumSize() As Size
            Get
                Return New Size(20, 20)
            End Get
            Set(ByVal value As Size)
                MyBase.MinimumSize = New Size(20, 20)
                Invalidate()
            End Set
        End Property
#End Region

#Region " Methods Override "
        ''' <summary>
        ''' Entering shows the hover look; leaving restores Default whatever state came before.
        ''' </summary>
        Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
            MyBase.OnMouseEnter(e)
            _ControlState = EnumControlState.HeightLight
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
            MyBase.OnMouseLeave(e)
            _ControlState = EnumControlState.Default
            Invalidate()
        End Sub

        ''' <summary>
        ''' Only a single left press shows the pressed look. The second press of a double click has
        ''' Clicks = 2 and keeps the current state, though it still repaints.
        ''' </summary>
        Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button = Windows.Forms.MouseButtons.Left AndAlso e.Clicks = 1 Then
                _ControlState = EnumControlState.Focused
            End If
            Invalidate()
        End Sub

        ''' <summary>
        ''' Releasing returns straight to Default rather than HeightLight, even with the pointer
        ''' still over the control, so the hover look comes back only on the next MouseEnter.
        ''' </summary>
        Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
            MyBase.OnMouseUp(e)
            If e.Button = Windows.Forms.MouseButtons.Left AndAlso e.Clicks = 1 Then
                _ControlState = EnumControlState.Default
            End If
            Invalidate()
        End Sub

        ''' <summary>
        ''' The background is painted after the base paint, so DrawContent draws over the control's
        ''' background rather than over what the base step drew.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            MyBase.OnPaintBackground(e)

            Me.DrawContent(e.Graphics)
        End Sub
#End Region

#Region " Draw Content "
        Private Sub DrawContent(ByVal g As Graphics)
            GDIHelper.InitializeGraphics(g)

            Dim w As Integer = Width
            Dim h As Integer = Height

            ' In VB, Height / 2 is floating division that is rounded back to Integer. With Height
            ' 20 and the default 14x14 box, the box sits at (2, 10 - 7 = 3). With Height 21 the
            ' top is 10.5 - 7 = 3.5, which rounds to the even value 4.
            Dim box As New Rectangle(_Margin, h / 2 - _BoxSize.Height / 2, _BoxSize.Width, _BoxSize.Height)
            Dim textSize As Size = g.MeasureString(Text, Font).ToSize
            Dim tr As New Rectangle
            ' The text area starts _Margin past the box (16 + 2 = 18 for the default box), spans
            ' the full height less both margins, and is only as wide as the measured text.
            tr.X = box.Right + _Margin
            tr.Y = _Margin
            tr.Height = Height - (_Margin * 2)
            tr.Width = textSize.Width
            Dim path As New RoundRectangle(box, _CornerRadius)

            '// Draw BoxPanel
            Select Case _ControlState
                ' Hover and press draw only a border and an inner border, in the default or the
                ' selected color. The box background fill is drawn only in the Default state.
                Case EnumControlState.HeightLight
                    '// Draw BoxPanel Border
                    GDIHelper.DrawPathBorder(g, path, mLMoRenColor)
                    '// Draw BoxPanel Inner Border
                    GDIHelper.DrawPathInnerBorder(g, path, mBMoRenFirstColor)
                Case EnumControlState.Focused
                    '// Draw BoxPanel Border
                    GDIHelper.DrawPathBorder(g, path, mLMoRenColor)
                    '// Draw BoxPanel Inner Border
                    GDIHelper.DrawPathInnerBorder(g, path, mBXuanZhongFirstColor)
                Case Else
                    '// Draw BoxPanel Background
                    GDIHelper.DrawCheckBox(g, path, mBoxBackColor)
            End Select

            '// 字体颜色
            Dim textColor As Color = If(Enabled, ForeColor, mUselessColor)
            ' Text is drawn in ForeColor while enabled and in BSUselessColor otherwise, into tr
            ' with no image.
            GDIHelper.DrawImageAndString(g, tr, Nothing, Size.Empty, Text, Font, textColor)

            '// Draw Check Sign  
            Select Case CheckState
                Case Windows.Forms.CheckState.Checked
                    ' An assigned GImage replaces the filled square for Checked only;
                    ' Indeterminate always draws its own fixed-color square, and Unchecked adds
                    ' nothing.
                    If GImage Is Nothing Then
                        Dim b As Rectangle = box
                        ' Inflate(-2, -2) shrinks the box on every side: the default 14x14 box at
                        ' (2, 3) becomes a 10x10 mark at (4, 5).
                        b.Inflate(-2, -2)
                        '// Draw Check Sign
                        GDIHelper.FillRectangle(g, New RoundRectangle(b, _CornerRadius), BSBoxColor)
                    Else
                        GDIHelper.DrawCheckedStateByImage(g, box, GImage)
                    End If

                Case Windows.Forms.CheckState.Indeterminate
                    Dim b As Rectangle = box
                    ' Inset by 3, the Indeterminate mark is 8x8 for the default box and uses a
                    ' fixed color that no property exposes.
                    b.Inflate(-3, -3)
                    Dim borderColor As Color = Color.FromArgb(46, 117, 35)
                    GDIHelper.FillRectangle(g, New RoundRectangle(b, _CornerRadius), borderColor)
            End Select


        End Sub
#End Region
#Region "图片属性"
        ''' <summary>
        ''' Optional check image; Nothing selects the filled-square mark in DrawContent.
        ''' </summary>
        Private _GImage As Drawing.Image
        <Category("BSCG")> _
        <Browsable(True)> _
        <Description("图标")> _
        Property GImage() As Drawing.Image
            Get
                Return _GImage
            End Get
            Set(ByVal vNewValue As Drawing.Image)
                _GImage = vNewValue
                Invalidate()
            End Set
        End Property
#End Region
    End Class

End Namespace
