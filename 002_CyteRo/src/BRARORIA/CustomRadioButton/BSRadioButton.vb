' Draws a radio button by hand over the standard RadioButton, keeping the base class's checked
' state. The mouse overrides move a private state between Default, HeightLight and Focused and
' then invalidate. OnPaint calls DrawContent, which centers an outer ring and an inner circle on
' the same point from MaxRadius, MinRadius and the margin. It adds extra rings for hover or press,
' draws the text beside them, and fills the inner circle when Checked. Color setters store their
' value and invalidate, and BSLabelStyle copies a preset's same-named properties onto the control
' through reflection.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Namespace BRARORIA.CustomRadioButton
    <DefaultEvent("Click")>
    <Description("示例RadioButton控件增强型")>
    <ToolboxBitmap(GetType(CheckBox))> _
    Public Class BSRadioButton
        Inherits RadioButton

        Sub New()
            MyBase.New()

            SetStyle(ControlStyles.AllPaintingInWmPaint, True)
            SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
            SetStyle(ControlStyles.DoubleBuffer, True)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.ResizeRedraw Or ControlStyles.SupportsTransparentBackColor, True)
            UpdateStyles()

            ' Set on MyBase directly, so this bypasses the pinned MinimumSize overload below,
            ' which also reports 22x22.
            MyBase.MinimumSize = New Size(22, 22)
            _ControlState = EnumControlState.Default
            Cursor = Cursors.Hand
        End Sub

#Region "Property"
        Private _ControlState As EnumControlState

        ''' <summary>
        ''' Radii in pixels: the outer ring spans 2 * _MaxRadius, and the inner circle spans 2 * its
        ''' radius, both centered on one point.
        ''' </summary>
        Private _MaxRadius As Integer = 8
        Private _MinRadius As Integer = 4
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
                ' With None the choice is only recorded: colors set earlier stay as they are, and
                ' nothing is repainted.
                If mButtonStyle = BSStylePresets.None Then
                    '如果为无，简直返回，不重绘
                    Exit Property
                End If
                ' Each public preset property is matched by name against the control's public
                ' properties, and its value is written through that property's setter, which also
                ' invalidates. Unmatched preset properties are skipped.
                Dim mSender As New BSStylePresetValue(mButtonStyle)
                Dim mSenderType As Type = GetType(BSStylePresetValue)
                Dim mReceiveType As Type = GetType(BSRadioButton)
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

#End Region

#Region " Not Using Property "
        ''' <summary>
        ''' These overloads are hidden from the property grid and pinned to fixed values. Setters
        ''' ignore their argument, and code that holds the control as a plain RadioButton reaches
        ''' the base properties.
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
                Return New Size(22, 22)
            End Get
            Set(ByVal value As Size)
                MyBase.MinimumSize = New Size(22, 22)
            End Set
        End Property

        <Description("外圆半径值")> _
        <DefaultValue("8")> _
        <Category("BSCG")> _
        Public Property MaxRadius() As Integer
            Get
                Return _MaxRadius
            End Get
            Set(ByVal value As Integer)
                ' Values below 3 become 3, so the outer ring is always at least 6 pixels across.
                _MaxRadius = If(value < 3, 3, value)
                Invalidate()
            End Set
        End Property

        <Description("内圆半径值")> _
        <DefaultValue("4")> _
        <Category("BSCG")> _
        Public Property MinRadius() As Integer
            Get
                Return _MinRadius
            End Get
            Set(ByVal value As Integer)
                ' Each radius is clamped on its own and nothing keeps MinRadius below MaxRadius. A
                ' larger MinRadius is kept as set but painted no larger than MaxRadius, so the
                ' inner circle stays within the outer one.
                _MinRadius = If(value < 1, 1, value)
                Invalidate()
            End Set
        End Property
#End Region

#Region " Methods Override "
        Protected Overrides Sub OnMouseEnter(ByVal e As System.EventArgs)
            MyBase.OnMouseEnter(e)
            ' Entering shows the hover rings; leaving returns to Default whatever state came
            ' before.
            _ControlState = EnumControlState.HeightLight
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseLeave(ByVal e As System.EventArgs)
            MyBase.OnMouseLeave(e)
            _ControlState = EnumControlState.Default
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
            MyBase.OnMouseDown(e)
            ' Only a single left press shows the pressed rings. The second press of a double click
            ' has Clicks = 2, keeps the state and only repaints.
            If e.Button = Windows.Forms.MouseButtons.Left AndAlso e.Clicks = 1 Then
                _ControlState = EnumControlState.Focused
            End If
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
            MyBase.OnMouseUp(e)
            If e.Button = Windows.Forms.MouseButtons.Left AndAlso e.Clicks = 1 Then
                ' After a single left release the state follows the pointer: HeightLight if the
                ' release happened inside the client area, Default if the pointer was dragged out.
                If ClientRectangle.Contains(e.Location) Then
                    _ControlState = EnumControlState.HeightLight
                Else
                    _ControlState = EnumControlState.Default
                End If
            End If
            Invalidate()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            ' The background is painted after the base paint, so DrawContent draws over the
            ' control's background.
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

            ' In VB, h / 2 is floating division rounded back to Integer. With Height 22 and the
            ' default radii, the outer square is 16x16 at (2, 11 - 8 = 3).
            Dim outerArea As Rectangle = New Rectangle(_Margin, h / 2 - _MaxRadius, _MaxRadius * 2, _MaxRadius * 2)
            Dim innerRadius As Integer = Math.Min(_MinRadius, _MaxRadius)
            ' An inner radius of 4 gives an 8x8 square at (2 + 4, 11 - 4) = (6, 7), so both
            ' circles share the center (10, 11).
            Dim innerArea As Rectangle = New Rectangle(_Margin + (_MaxRadius - innerRadius), h / 2 - innerRadius, innerRadius * 2, innerRadius * 2)

            Dim textSize As Size = g.MeasureString(Text, Font).ToSize
            Dim tr As Rectangle = New Rectangle
            ' Text starts _Margin past the ring (18 + 2 = 20 by default), is centered vertically
            ' with a one-pixel nudge down, and runs to the right edge. A 17-pixel-high text in a
            ' 22-pixel control gives 11 - 8.5 + 1 = 3.5, rounded to 4.
            tr.X = outerArea.Right + _Margin
            tr.Y = h / 2 - (textSize.Height / 2) + 1
            tr.Height = textSize.Height
            tr.Width = Me.Width - tr.Left

            '// Draw Outer Border
            GDIHelper.DrawEllipseBorder(g, outerArea, mLMoRenColor, 2)

            '// Fill Inner Area
            GDIHelper.FillEllipse(g, innerArea, mBoxBackColor)
            '// Draw Inner Area
            GDIHelper.DrawEllipseBorder(g, innerArea, mLMoRenColor, 1)

            '// Draw Inner Point
            Select Case _ControlState
                ' Hover and press add two one-pixel rings around the 2-pixel border. Inflate(1, 1)
                ' grows the default 16x16 square to 18x18 at (1, 2). Inflate(-2, -2) then shrinks
                ' that same rectangle to 14x14 at (3, 4); the second step takes off 2 because
                ' outerArea was changed in place.
                Case EnumControlState.HeightLight
                    outerArea.Inflate(1, 1)
                    GDIHelper.DrawEllipseBorder(g, outerArea, mBMoRenFirstColor, 1)
                    outerArea.Inflate(-2, -2)
                    GDIHelper.DrawEllipseBorder(g, outerArea, mBMoRenFirstColor, 1)
                Case EnumControlState.Focused
                    outerArea.Inflate(1, 1)
                    GDIHelper.DrawEllipseBorder(g, outerArea, mBXuanZhongFirstColor, 1)
                    outerArea.Inflate(-2, -2)
                    GDIHelper.DrawEllipseBorder(g, outerArea, mBXuanZhongFirstColor, 1)
            End Select

            '// Draw String
            Dim textColor As Color = If(Enabled, ForeColor, BSUselessColor)
            ' The text is drawn in ForeColor while enabled and in BSUselessColor otherwise, before
            ' the checked mark, which lies in innerArea to the left of tr.
            TextRenderer.DrawText(g, Text, Font, tr, textColor, TextFormatFlags.Default)

            '// Draw Orbit 
            If Checked Then
                ' When Checked, the inner circle is filled again with BSBoxColor over the back
                ' color and then outlined. textColor is reused here only to hold the border color,
                ' because the text has already been drawn.
                GDIHelper.FillEllipse(g, innerArea, BSBoxColor, BSBoxColor)
                textColor = mLMoRenColor
                GDIHelper.DrawEllipseBorder(g, innerArea, textColor, 1)
            End If
        End Sub
#End Region

    End Class
End Namespace
