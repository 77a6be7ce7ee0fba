' Draws a Button subclass entirely by hand: a control clipped to a rounded region whose gradient
' fill, outline colour and text colour come from one of four palettes, chosen by mControlState
' (Default, HeightLight, Focused) or by the control being disabled. After construction, the mouse,
' keyboard and focus overrides send each state change through the private BSmControlState
' property, which also starts or stops the gradient-swing timer, and then request a repaint.
' OnPaint runs ResetRegion, DrawBackGround, DrawContent and DrawMinText in that order.
' CalculateRect lays out the icon and text, and GetFormatFlags aligns the optional bottom strip of
' small text. Two timers animate the drawing by changing mDottedOff and mAngleValue and
' invalidating, and BSButtonStyle copies a preset's values onto same-named properties through
' reflection.
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports System.Windows.Forms.ControlStyles
Imports CyteRo.BRARORIA


Namespace BRARORIA.CustomButton
''' <summary>
''' 按钮控件增强型
''' </summary>
<DefaultEvent("Click")>
<ToolboxBitmap(GetType(Button))>
<Description("启航按钮控件增强型")>
Public Class BSButton
    Inherits Button

    ''' <summary>
    ''' 当前控件状态
    ''' </summary>
    Private mControlState As EnumControlState
    ''' <summary>
    ''' Read only when the state changes, in the BSmControlState setter. Turning it on while the
    ''' control is already in HeightLight does not start mTime2 until the state next becomes
    ''' HeightLight.
    ''' </summary>
    Dim mRotateColor As Boolean = False
    ''' <summary>
    ''' Drives the dashed-outline animation through BeginTime. Its Enabled flag is set only by the
    ''' BSRunDotted setter.
    ''' </summary>
    Dim mTime As New Timer
    ''' <summary>
    ''' Drives the gradient swing through RotateColorTime. It is started and stopped only in the
    ''' BSmControlState setter and disposed in Dispose.
    ''' </summary>
    Dim mTime2 As New Timer
    ''' <summary>
    ''' Phase in radians, kept between 0 and about 2π, fed to Math.Sin in DrawBackGround. It is
    ''' reset to 0 whenever the state leaves HeightLight, so sin(0) = 0 and the other states draw at
    ''' exactly mBGradientAngle.
    ''' </summary>
    Dim mAngleValue As Single = 0.0F
#Region "配置修改控件样式属性"

    ''' <summary>
    ''' Styles are set before anything else because UserPaint and the double-buffer flags are what
    ''' let OnPaint replace the native button drawing without flicker.
    ''' </summary>
    Sub New()
        ' Set the window styles to reduce flicker
        SetStyle(UserPaint, True)
        SetStyle(AllPaintingInWmPaint, True)
        SetStyle(OptimizedDoubleBuffer, True)
        SetStyle(DoubleBuffer, True)
        SetStyle(ResizeRedraw, True)
        ' SupportsTransparentBackColor has to be enabled before BackColor is set to
        ' Color.Transparent on the next lines; WinForms rejects a transparent BackColor otherwise.
        SetStyle(SupportsTransparentBackColor, True)
        ' Set to transparent
        BackColor = Color.Transparent
        ' mControlState is set directly here rather than through BSmControlState, so no timer
        ' logic runs during construction.
        mControlState = EnumControlState.Default
        ' Make sure we always have ImageBeforeText
        MyBase.TextImageRelation = TextImageRelation.ImageBeforeText

        ' Default size
        Size = New Size(110, 40)

        ' make the corners round
        ResetRegion()
        ' Default cursor
        Cursor = Cursors.Hand
        ' mTime ticks every 100 ms and mTime2 every 50 ms. Neither is started here: mTime waits
        ' for BSRunDotted and mTime2 for a HeightLight state with mRotateColor on.
        mTime.Interval = 100
        AddHandler mTime.Tick, AddressOf BeginTime
        mTime2.Interval = 50
        AddHandler mTime2.Tick, AddressOf RotateColorTime


    End Sub

    ''' <summary>
    ''' Advances the dash offset by 1 per tick, giving the values 0 to 29 and one full cycle every
    ''' 30 ticks (about 3 s at 100 ms).
    ''' </summary>
    Private Sub BeginTime()
        mDottedOff += 1
        ' The equality test on a Single is reliable here because the value only ever grows by
        ' whole steps of 1 from 0, until BSDottedOff is set to some other value.
        If mDottedOff = 30.0F Then mDottedOff = 0.0F
        Invalidate()
    End Sub

    ''' <summary>
    ''' Guarded by state so that a tick arriving after the state has changed leaves the angle alone.
    ''' </summary>
    Private Sub RotateColorTime()
        If mControlState = EnumControlState.HeightLight Then

            mAngleValue += 0.2
            ' With steps of 0.2 the value reaches 6.4 after 32 ticks, which exceeds 2π (about
            ' 6.283) and wraps to 0. That makes one swing last roughly 1.6 s at 50 ms per tick.
            If mAngleValue > 2 * Math.PI Then mAngleValue = 0.0F
            Invalidate()
        End If

    End Sub


    ''' <summary>
    ''' Rebuilds the window region from a rounded rectangle covering the full Size, so pixels
    ''' outside the corners are clipped. It runs from the constructor, OnResize, OnCreateControl and
    ''' every OnPaint, so a new BSCornerRadius takes effect on the next paint.
    ''' </summary>
    Private Sub ResetRegion()
        Dim rect As New Rectangle(Point.Empty, Size)
        Dim rp As New RoundRectangle(rect, New CornerRadius(CInt(mCornerRadius)))
        ' The old Region is disposed before being replaced so that repeated calls do not
        ' accumulate GDI region handles.
        If Region IsNot Nothing Then Region.Dispose()
        Using path As GraphicsPath = rp.ToGraphicsBezierPath()
            Region = New Region(path)
        End Using

    End Sub
#End Region

    ''' <summary>
    ''' Only gates whether mTime2 starts when the state becomes HeightLight. The setter itself
    ''' neither starts nor stops the timer.
    ''' </summary>
    <Category("custom"), Description("是否进行渐变颜色旋转")>
    Public Property BSRotateColor() As Boolean
        Get
            Return mRotateColor
        End Get
        Set(value As Boolean)
            mRotateColor = value
        End Set
    End Property

    ''' <summary>
    ''' The single point where state changes happen after construction. Entering HeightLight with
    ''' mRotateColor on starts mTime2, and entering any other state stops it and zeroes the angle.
    ''' </summary>
    <Category("custom"), Description("控件处于状态"), Browsable(False)>
    Private Property BSmControlState() As EnumControlState
        Get
            Return mControlState
        End Get
        Set(value As EnumControlState)
            mControlState = value
            If mControlState = EnumControlState.HeightLight Then
                If mRotateColor Then
                    mTime2.Start()
                End If
            Else
                ' The timer is also stopped when it is still running after mRotateColor was
                ' switched off, so turning the feature off mid-swing takes effect on the next
                ' state change.
                If mRotateColor OrElse mTime2.Enabled Then

                    mTime2.Stop()
                    mAngleValue = 0.0F
                End If

            End If
        End Set
    End Property

#Region "背景颜色属性"
    '默认颜色属性


    <Category("custom"), Description("背景默认颜色"), Browsable(True)>
    Public Property BSBMoRenFirstColor() As Color
        Get
            Return mBMoRenFirstColor
        End Get
        Set(value As Color)
            mBMoRenFirstColor = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The four background fields below (two colours, factors and positions) are used when the
    ''' control is enabled and in Default state, with FlatStyle other than Flat. They are handed to
    ''' GradientColor in DrawBackGround.
    ''' </summary>
    Private mBMoRenFirstColor As System.Drawing.Color = Color.FromArgb(255, 24, 144, 255)

    <Category("custom"), Description("背景默认颜色"), Browsable(True)>
    Public Property BSBMoRenSecondColor() As Color
        Get
            Return mBMoRenSecondColor
        End Get
        Set(value As Color)
            mBMoRenSecondColor = value
            Invalidate()
        End Set
    End Property

    Private mBMoRenSecondColor As System.Drawing.Color = Color.FromArgb(255, 24, 144, 255)

    <Category("custom"), Description("背景默认颜色"), Browsable(True)>
    Public Property BSBMoRenFactors() As Single()
        Get
            Return mBMoRenFactors
        End Get
        Set(value As Single())
            mBMoRenFactors = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Array properties store the caller's array by reference. Editing that array's elements later
    ''' changes the next paint but does not call Invalidate. Both default arrays here hold 7
    ''' entries.
    ''' </summary>
    Private mBMoRenFactors As Single() = New Single() {0.0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}

    <Category("custom"), Description("背景默认颜色"), Browsable(True)>
    Public Property BSBMoRenPositions() As Single()
        Get
            Return mBMoRenPositions
        End Get
        Set(value As Single())
            mBMoRenPositions = value
            Invalidate()
        End Set
    End Property

    Private mBMoRenPositions As Single() = New Single() {0.0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '选中颜色属性

    <Category("custom"), Description("背景选中颜色"), Browsable(True)>
    Public Property BSBXuanZhongFirstColor() As Color
        Get
            Return mBXuanZhongFirstColor
        End Get
        Set(value As Color)
            mBXuanZhongFirstColor = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The fields for the HeightLight palette. Its default factor and position arrays each hold 3
    ''' entries.
    ''' </summary>
    Private mBXuanZhongFirstColor As System.Drawing.Color = Color.FromArgb(255, 64, 169, 255)

    <Category("custom"), Description("背景选中颜色"), Browsable(True)>
    Public Property BSBXuanZhongSecondColor() As Color
        Get
            Return mBXuanZhongSecondColor
        End Get
        Set(value As Color)
            mBXuanZhongSecondColor = value
            Invalidate()
        End Set
    End Property

    Private mBXuanZhongSecondColor As System.Drawing.Color = Color.FromArgb(255, 64, 169, 255)

    <Category("custom"), Description("背景选中颜色"), Browsable(True)>
    Public Property BSBXuanZhongFactors() As Single()
        Get
            Return mBXuanZhongFactors
        End Get
        Set(value As Single())
            mBXuanZhongFactors = value
            Invalidate()
        End Set
    End Property

    Private mBXuanZhongFactors As Single() = New Single() {0.0F, 0.7F, 1.5F}

    <Category("custom"), Description("背景选中颜色"), Browsable(True)>
    Public Property BSBXuanZhongPositions() As Single()
        Get
            Return mBXuanZhongPositions
        End Get
        Set(value As Single())
            mBXuanZhongPositions = value
            Invalidate()
        End Set
    End Property

    Private mBXuanZhongPositions As Single() = New Single() {0.0F, 0.6F, 1.0F}
    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
    '按下颜色
    <Category("custom"), Description("背景按下颜色"), Browsable(True)>
    Public Property BSBAnXiaFirstColor() As Color
        Get
            Return mBAnXiaFirstColor
        End Get
        Set(value As Color)
            mBAnXiaFirstColor = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The fields for the Focused palette, the state set by a left mouse button or the Space key
    ''' being held down. Its default factor and position arrays each hold 5 entries.
    ''' </summary>
    Private mBAnXiaFirstColor As System.Drawing.Color = Color.FromArgb(255, 9, 109, 207)

    <Category("custom"), Description("背景按下颜色"), Browsable(True)>
    Public Property BSBAnXiaSecondColor() As Color
        Get
            Return mBAnXiaSecondColor
        End Get
        Set(value As Color)
            mBAnXiaSecondColor = value
            Invalidate()
        End Set
    End Property

    Private mBAnXiaSecondColor As System.Drawing.Color = Color.FromArgb(255, 9, 109, 207)

    <Category("custom"), Description("背景按下颜色"), Browsable(True)>
    Public Property BSBAnXiaFactors() As Single()
        Get
            Return mBAnXiaFactors
        End Get
        Set(value As Single())
            mBAnXiaFactors = value
            Invalidate()
        End Set
    End Property

    Private mBAnXiaFactors As Single() = New Single() {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}

    <Category("custom"), Description("背景按下颜色"), Browsable(True)>
    Public Property BSBAnXiaPositions() As Single()
        Get
            Return mBAnXiaPositions
        End Get
        Set(value As Single())
            mBAnXiaPositions = value
            Invalidate()
        End Set
    End Property

    Private mBAnXiaPositions As Single() = New Single() {0.0F, 0.3F, 0.6F, 0.8F, 1.0F}
    ''''''''''''''''''''''''''''''''''''''
    '禁用颜色
    <Category("custom"), Description("背景禁用颜色"), Browsable(True)>
    Public Property BSBJinYongFirstColor() As Color
        Get
            Return mBJinYongFirstColor
        End Get
        Set(value As Color)
            mBJinYongFirstColor = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The fields for the disabled palette, chosen whenever Enabled is False regardless of
    ''' mControlState.
    ''' </summary>
    Private mBJinYongFirstColor As System.Drawing.Color = Color.FromArgb(255, 204, 204, 204)


    <Category("custom"), Description("背景禁用颜色"), Browsable(True)>
    Public Property BSBJinYongSecondColor() As Color
        Get
            Return mBJinYongSecondColor
        End Get
        Set(value As Color)
            mBJinYongSecondColor = value
            Invalidate()
        End Set
    End Property

    Private mBJinYongSecondColor As System.Drawing.Color = Color.FromArgb(255, 190, 190, 190)

    <Category("custom"), Description("背景禁用颜色"), Browsable(True)>
    Public Property BSBJinYongFactors() As Single()
        Get
            Return mBJinYongFactors
        End Get
        Set(value As Single())
            mBJinYongFactors = value
            Invalidate()
        End Set
    End Property

    Private mBJinYongFactors As Single() = New Single() {0.0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}

    <Category("custom"), Description("背景禁用颜色"), Browsable(True)>
    Public Property BSBJinYongPositions() As Single()
        Get
            Return mBJinYongPositions
        End Get
        Set(value As Single())
            mBJinYongPositions = value
            Invalidate()
        End Set
    End Property

    Private mBJinYongPositions As Single() = New Single() {0.0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}

    <Category("custom"), Description("背景渐变角度"), Browsable(True)>
    Public Property BSBGradientAngle() As Single
        Get
            Return mBGradientAngle
        End Get
        Set(value As Single)
            mBGradientAngle = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Base angle for every gradient fill. In enabled states DrawBackGround adds
    ''' 90·sin(mAngleValue), so with the default 90 the angle swings between 0 and 180 while
    ''' rotating.
    ''' </summary>
    Private mBGradientAngle As Single = 90.0F

#End Region


#Region "线条颜色属性"
    '默认颜色属性
    <Category("custom"), Description("外框线条默认颜色"), Browsable(True)>
    Public Property BSLMoRenColor() As Color
        Get
            Return mLMoRenColor
        End Get
        Set(value As Color)
            mLMoRenColor = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Outline colours follow the same four-way choice as the background, passed to
    ''' DrawPathInnerBorder or DrawPathOuterBorderXuXian depending on BSOutLineType.
    ''' </summary>
    Private mLMoRenColor As System.Drawing.Color = Color.FromArgb(255, 24, 144, 255)

    '选中颜色属性
    <Category("custom"), Description("外框线条选中颜色"), Browsable(True)>
    Public Property BSLXuanZhongColor() As Color
        Get
            Return mLXuanZhongColor
        End Get
        Set(value As Color)
            mLXuanZhongColor = value
            Invalidate()
        End Set
    End Property

    Private mLXuanZhongColor As System.Drawing.Color = Color.FromArgb(255, 64, 169, 255)

    '按下颜色
    <Category("custom"), Description("外框线条按下颜色"), Browsable(True)>
    Public Property BSLAnXiaColor() As Color
        Get
            Return mLAnXiaColor
        End Get
        Set(value As Color)
            mLAnXiaColor = value
            Invalidate()
        End Set
    End Property

    Private mLAnXiaColor As System.Drawing.Color = Color.FromArgb(255, 9, 109, 207)

    '禁用颜色
    <Category("custom"), Description("外框线条禁用颜色"), Browsable(True)>
    Public Property BSLJinYongColor() As Color
        Get
            Return mLJinYongColor
        End Get
        Set(value As Color)
            mLJinYongColor = value
            Invalidate()
        End Set
    End Property

    Private mLJinYongColor As System.Drawing.Color = Color.FromArgb(255, 150, 150, 150)
#End Region

#Region "字体颜色属性"
    '默认颜色属性
    <Category("custom"), Description("字体默认颜色"), Browsable(True)>
    Public Property BSTMoRenColor() As Color
        Get
            Return mTMoRenColor
        End Get
        Set(value As Color)
            mTMoRenColor = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Text colours are chosen per state in DrawContent. The disabled colour wins whenever Enabled
    ''' is False.
    ''' </summary>
    Private mTMoRenColor As System.Drawing.Color = Color.FromArgb(255, 255, 255, 255)

    '选中颜色属性
    <Category("custom"), Description("字体选中颜色"), Browsable(True)>
    Public Property BSTXuanZhongColor() As Color
        Get
            Return mTXuanZhongColor
        End Get
        Set(value As Color)
            mTXuanZhongColor = value
            Invalidate()
        End Set
    End Property

    Private mTXuanZhongColor As System.Drawing.Color = Color.FromArgb(255, 255, 255, 255)

    '按下颜色
    <Category("custom"), Description("字体按下颜色"), Browsable(True)>
    Public Property BSTAnXiaColor() As Color
        Get
            Return mTAnXiaColor
        End Get
        Set(value As Color)
            mTAnXiaColor = value
            Invalidate()
        End Set
    End Property

    Private mTAnXiaColor As System.Drawing.Color = Color.FromArgb(255, 255, 255, 255)

    '禁用颜色
    <Category("custom"), Description("字体禁用颜色"), Browsable(True)>
    Public Property BSTJinYongColor() As Color
        Get
            Return mTJinYongColor
        End Get
        Set(value As Color)
            mTJinYongColor = value
            Invalidate()
        End Set
    End Property

    Private mTJinYongColor As System.Drawing.Color = Color.FromArgb(255, 85, 85, 85)
#End Region

    ''' <summary>
    ''' 线条类型 
    ''' </summary>
    <Category("custom"), Description("外框线条类型")>
    Public Property BSOutLineType() As BSLINETYPR
        Get
            Return mOutLineType
        End Get
        Set(value As BSLINETYPR)
            mOutLineType = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Solid selects DrawPathInnerBorder; any other value selects DrawPathOuterBorderXuXian, which
    ''' also receives BSDottedOff.
    ''' </summary>
    Private mOutLineType As BSLINETYPR = BSLINETYPR.Solid

    ''' <summary>
    ''' 外框线条宽度
    ''' </summary>
    <Category("custom"), Description("外框线条宽度")>
    Public Property BSOutLineWidth() As Single
        Get
            Return mOutLineWidth
        End Get
        Set(value As Single)
            mOutLineWidth = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Stored as a Single but passed through CInt when drawing, which rounds half to even: 1.5
    ''' becomes 2, while 2.5 also becomes 2.
    ''' </summary>
    Private mOutLineWidth As Single = 1

    ''' <summary>
    ''' 虚线动态的起点位置
    ''' </summary>
    <Category("custom"), Description("虚线动态的起点位置"), Browsable(False)>
    Public Property BSDottedOff() As Single
        Get
            Return mDottedOff
        End Get
        Set(value As Single)
            mDottedOff = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Written by BeginTime on each mTime tick and read only by the non-Solid outline branch of
    ''' DrawBackGround.
    ''' </summary>
    Private mDottedOff As Single = 0.0F

    ''' <summary>
    ''' 开始旋转虚线
    ''' </summary>
    <Category("custom"), Description("是否开启动态的虚线显示")>
    Public Property BSRunDotted() As Boolean
        Get
            Return mRunDotted
        End Get
        Set(value As Boolean)
            ' Enabling mTime here is the only way the dash animation starts or stops.
            mRunDotted = value
            mTime.Enabled = mRunDotted
            Invalidate()
        End Set
    End Property

    Private mRunDotted As Boolean = False

    ''' <summary>
    ''' 按钮默认圆角
    ''' </summary>
    <Category("custom"), Description("圆角半径")>
    Public Property BSCornerRadius() As Single
        Get
            Return mCornerRadius
        End Get
        Set(value As Single)
            ' Converted with CInt wherever a CornerRadius is built, so 2.5 draws as 2. A value of
            ' exactly 0 also switches DrawBackGround and DrawMinText to their square-corner
            ' rectangles.
            mCornerRadius = value
            Invalidate()
        End Set
    End Property

    Private mCornerRadius As Single = 0.0F

    ''' <summary>
    ''' 按钮内距离
    ''' </summary>
    <Category("custom"), Description("图标与文字间距")>
    Public Property BSMargin() As Integer
        Get
            Return mMargin
        End Get
        Set(value As Integer)
            ' Used in CalculateRect as the edge inset, the icon-to-text gap, and (times three) in
            ' the text width limit.
            mMargin = value
            Invalidate()
        End Set
    End Property

    Private mMargin As Integer = 4

    ''' <summary>
    ''' 按钮图片的位置大小
    ''' </summary>
    <Category("custom"), Description("图标大小")>
    Public Property BSImageSize() As Size
        Get
            Return mImageSize
        End Get
        Set(value As Size)
            mImageSize = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The image is scaled into a rectangle of exactly this size, whatever the bitmap's own
    ''' dimensions.
    ''' </summary>
    Private mImageSize As New Size(16, 16)

#Region "重写属性"
    ''' <summary>
    ''' Shadowed only so that a new image triggers Invalidate. The value is still stored on the base
    ''' Button.
    ''' </summary>
    <Category("custom"), Description("图标"), Browsable(True)>
    Public Shadows Property Image() As Image
        Get
            Return MyBase.Image
        End Get
        Set(value As Image)
            MyBase.Image = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Shadowed to add Invalidate. Both DrawBackGround and DrawContent read this property to pick
    ''' the disabled palette.
    ''' </summary>
    <Category("custom"), Description("指示是否已启用该控件"), Browsable(True)>
    Public Shadows Property Enabled() As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(value As Boolean)
            MyBase.Enabled = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Shadowed to add Invalidate; CalculateRect switches on this value to place the icon and text.
    ''' </summary>
    <Category("custom"), Description("文字和图标的对其方式"), Browsable(True)>
    <DefaultValue(GetType(TextImageRelation), "ImageBeforeText")>
    Public Shadows Property TextImageRelation() As TextImageRelation
        Get
            Return MyBase.TextImageRelation
        End Get
        Set(value As TextImageRelation)
            MyBase.TextImageRelation = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' ForeColor, TextAlign and ImageAlign are hidden from the designer and read-only through this
    ''' type, because DrawContent and CalculateRect pick their own colours and positions. They are
    ''' still settable through a Button reference.
    ''' </summary>
    <Browsable(False)>
    Public Shadows ReadOnly Property ForeColor() As Color
        Get
            Return MyBase.ForeColor
        End Get
    End Property

    <Browsable(False)>
    Public Shadows ReadOnly Property TextAlign() As ContentAlignment
        Get
            Return MyBase.TextAlign
        End Get
    End Property

    <Browsable(False)>
    Public Shadows ReadOnly Property ImageAlign() As ContentAlignment
        Get
            Return MyBase.ImageAlign
        End Get
    End Property
#End Region

#Region "事件处理"

    ''' <summary>
    ''' Pointer entry highlights. Mouse and focus handlers form the state machine: enter or GotFocus
    ''' gives HeightLight, left-button down gives Focused, left-button up returns to HeightLight,
    ''' and leave or LostFocus gives Default.
    ''' </summary>
    Protected Overloads Overrides Sub OnMouseEnter(e As EventArgs)
        MyBase.OnMouseEnter(e)
        BSmControlState = EnumControlState.HeightLight
        Invalidate()
    End Sub

    ''' <summary>
    ''' Only the left button changes state, so right or middle clicks keep the current palette.
    ''' </summary>
    Protected Overloads Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button = MouseButtons.Left Then
            BSmControlState = EnumControlState.Focused
            Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Leaving always returns to Default, even while the button still has keyboard focus.
    ''' </summary>
    Protected Overloads Overrides Sub OnMouseLeave(e As EventArgs)
        MyBase.OnMouseLeave(e)
        BSmControlState = EnumControlState.Default
        Invalidate()
    End Sub

    Protected Overloads Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        If e.Button = MouseButtons.Left Then
            BSmControlState = EnumControlState.HeightLight
            Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Space down and up mirror the mouse press. Releasing Space goes to Default, not HeightLight,
    ''' unlike releasing the mouse button.
    ''' </summary>
    Protected Overloads Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        If e.KeyCode = Keys.Space Then
            BSmControlState = EnumControlState.Focused
            Invalidate()
        End If
    End Sub

    Protected Overloads Overrides Sub OnKeyUp(e As KeyEventArgs)
        MyBase.OnKeyUp(e)
        If e.KeyCode = Keys.Space Then
            BSmControlState = EnumControlState.Default
            Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Focus arriving by keyboard or code lights the button the same way as pointer entry, so the
    ''' swing timer can start here too.
    ''' </summary>
    Protected Overloads Overrides Sub OnGotFocus(e As EventArgs)
        MyBase.OnGotFocus(e)
        BSmControlState = EnumControlState.HeightLight
        Invalidate()
    End Sub

    Protected Overloads Overrides Sub OnLostFocus(e As EventArgs)
        MyBase.OnLostFocus(e)

        BSmControlState = EnumControlState.Default
        Invalidate()
    End Sub

    ''' <summary>
    ''' Resizing rebuilds the clipping region for the new Size right away, before the next paint.
    ''' </summary>
    Protected Overloads Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        ResetRegion()
    End Sub

    ''' <summary>
    ''' The region is built again once the window handle exists, with the size the control has at
    ''' that point.
    ''' </summary>
    Protected Overloads Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        ResetRegion()
    End Sub

    ''' <summary>
    ''' The two timers are owned by this control and released only on explicit disposal.
    ''' </summary>
    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
            mTime.Dispose()
            mTime2.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

#End Region

#Region "修改按钮样式"

    ''' <summary>
    ''' Holds the last preset chosen. None leaves every property as it is.
    ''' </summary>
    Private mButtonStyle As BSStylePresets

    <Category("custom"), Description("按钮样式")>
    Public Property BSButtonStyle() As BSStylePresets
        Get
            Return mButtonStyle
        End Get
        Set(value As BSStylePresets)
            mButtonStyle = value
            ' The None branch is empty on purpose: choosing None does not reset colours to
            ' defaults.
            If mButtonStyle = BSStylePresets.None Then
            Else
                Dim bs As New BSStylePresetValue(mButtonStyle)
                Dim bs_Type As Type = GetType(BSStylePresetValue)
                Dim bsButton_Type As Type = GetType(BSButton)
                ' Each property of the preset value is matched against this control's public
                ' properties by name only. Matches are written through their setters, each of
                ' which also calls Invalidate.
                For Each item As System.Reflection.PropertyInfo In bs.[GetType]().GetProperties()
                    For Each item2 As System.Reflection.PropertyInfo In Me.[GetType]().GetProperties()

                        If item.Name.Equals(item2.Name) Then
                            ' GetValue reads from the preset instance and SetValue writes to Me,
                            ' so the preset's property types must convert to the control's.
                            bsButton_Type.GetProperty(item2.Name).SetValue(Me, bs_Type.GetProperty(item.Name).GetValue(bs, Nothing), Nothing)
                        End If


                    Next
                Next

                Invalidate()
            End If
        End Set
    End Property
#End Region

#Region "内部绘制文本和背景"

    ''' <summary>
    ''' 计算布局
    ''' </summary>
    Private Sub CalculateRect(<Out> ByRef imageRect As Rectangle, <Out> ByRef textRect As Rectangle)
        ' Both rectangles start Empty, so with no image imageRect stays Empty and DrawContent
        ' skips the image.
        imageRect = Rectangle.Empty
        textRect = Rectangle.Empty
        ' Without an image the text gets the whole client area inset by mMargin on each side. For
        ' 110×40 with margin 4 that is (4,4,102,32).
        If Image Is Nothing Then
            textRect = New Rectangle(mMargin, mMargin, Width - (mMargin * 2), Height - (mMargin * 2))
            Return
        End If
        Dim textSize As Size = TextRenderer.MeasureText(Text, Font)
        ' limit is the widest the text may be beside the icon. For width 110, icon 16 and margin 4
        ' it is 110−16−12 = 82, and any measured text width is capped there as Hlimit.
        Dim limit As Integer = Width - mImageSize.Width - (mMargin * 3)
        Dim Hlimit As Integer = If((textSize.Width >= limit), limit, textSize.Width)

        ' horInteval is the combined width of margin, icon and text, used to centre the pair
        ' horizontally. With text 50 wide it is 4+16+50 = 70.
        Dim horInteval As Integer = mMargin + mImageSize.Width + Hlimit

        Select Case TextImageRelation
            Case TextImageRelation.Overlay
                ' Overlay puts the icon at the left margin, vertically centred, and lets the text
                ' span the full width on top of it.
                imageRect = New Rectangle(mMargin, CInt((Height - mImageSize.Height) / 2), mImageSize.Width, mImageSize.Height)
                textRect = New Rectangle(mMargin, mMargin, Width - (mMargin * 2), Height)
                Exit Select
            Case TextImageRelation.ImageAboveText
                imageRect = New Rectangle(CInt((Width - mImageSize.Width) / 2), mMargin, mImageSize.Width, mImageSize.Height)
                textRect = New Rectangle(mMargin, imageRect.Bottom, Width - (mMargin * 2), Height - imageRect.Bottom - mMargin)
                Exit Select
            Case TextImageRelation.ImageBeforeText
                ' Worked case with 110×40, icon 16×16, margin 4 and text 50 wide: the image lands
                ' at (20,12) and the text at X = 36+4 = 40, width 50. The group spans 20 to 90,
                ' leaving 20 on each side. CInt rounds halves to even, so an odd surplus (12.5)
                ' rounds to 12.
                imageRect = New Rectangle(CInt((Width - horInteval) / 2), CInt((Height - mImageSize.Height) / 2), mImageSize.Width, mImageSize.Height)
                textRect = New Rectangle(imageRect.Right + mMargin, mMargin, Hlimit, Height - (mMargin * 2))
                Exit Select
            Case TextImageRelation.TextAboveImage
                imageRect = New Rectangle(CInt((Width - mImageSize.Width) / 2), Height - mImageSize.Height - mMargin, mImageSize.Width, mImageSize.Height)
                textRect = New Rectangle(mMargin, mMargin, Width - (mMargin * 2), imageRect.Y - mMargin)
                Exit Select
            Case TextImageRelation.TextBeforeImage
                ' Mirror of the case above: with the same numbers the text starts at (110−70)/2 =
                ' 20 and the image at (110+70)/2−16 = 74, ending at 90.
                imageRect = New Rectangle(CInt((Width + horInteval) / 2 - mImageSize.Width), CInt((Height - mImageSize.Height) / 2), mImageSize.Width, mImageSize.Height)
                textRect = New Rectangle(CInt((Width - horInteval) / 2), mMargin, Hlimit, Height - (mMargin * 2))
                Exit Select
        End Select
        ' Flip horizontal alignment if right to left
        If RightToLeft = RightToLeft.Yes Then
            ' Right-to-left mirrors each rectangle about the control's width. An image at X 20 and
            ' 16 wide (right edge 36) moves to X = 110−36 = 74.
            imageRect.X = Width - imageRect.Right
            textRect.X = Width - textRect.Right
        End If

    End Sub

    ''' <summary>
    ''' Used only for the bottom strip's text; the main caption uses the control's Font.
    ''' </summary>
    Private mFont As Font = New System.Drawing.Font("宋体", 9.0!)

    ''' <summary>
    ''' Draws the image and caption in the rectangles from CalculateRect, shifted upward when the
    ''' bottom strip is on.
    ''' </summary>
    Private Sub DrawContent(g As Graphics)
        GDIHelper.InitializeGraphics(g)
        Dim imageRect As Rectangle
        Dim textRect As Rectangle
        CalculateRect(imageRect, textRect)
        If BSminTxetOn Then
            ' The shift is −(BSminHight/2)+2. With the default height of 15 that gives −5.5, which
            ' CInt rounds to even as −6, so both rectangles move 6 px up.
            imageRect.Offset(0, CInt(-(BSminHight / 2) + 2))
            textRect.Offset(0, CInt(-(BSminHight / 2) + 2))
        End If
        ' The whole image is drawn, scaled to BSImageSize.
        If Image IsNot Nothing Then
            '绘制图标
            g.DrawImage(Image, imageRect)
        End If
        'Text
        Dim tColor As Color = If(Enabled, ForeColor, mTJinYongColor)
        ' The colour set from ForeColor on the line above is replaced in each of the three known
        ' states, so ForeColor only shows for a state value outside these cases.
        Select Case mControlState
            Case EnumControlState.Default
                tColor = If(Enabled, mTMoRenColor, mTJinYongColor)
            Case EnumControlState.HeightLight
                tColor = If(Enabled, mTXuanZhongColor, mTJinYongColor)
                Exit Select
            Case EnumControlState.Focused
                tColor = If(Enabled, mTAnXiaColor, mTJinYongColor)
                Exit Select
        End Select
        ' The caption is centred both ways inside textRect. When an image is present, textRect's
        ' width was already capped at Hlimit.
        TextRenderer.DrawText(g, Text, Font, textRect, tColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.HorizontalCenter)

    End Sub

    ''' <summary>
    ''' The base paint runs first and the custom layers are drawn over it: region, background,
    ''' content, then the bottom strip last so it stays on top of the caption.
    ''' </summary>
    Protected Overloads Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaint(e)
        MyBase.OnPaintBackground(e)
        ' Recomputing the region on every paint is what applies changes to BSCornerRadius, whose
        ' setter only invalidates.
        ResetRegion()
        DrawBackGround(e.Graphics)
        DrawContent(e.Graphics)
        DrawMinText(e.Graphics)
    End Sub

    ''' <summary>
    ''' Fills an inner rounded rectangle with the state's gradient and outlines an outer one, so the
    ''' fill sits one pixel inside the border.
    ''' </summary>
    Private Sub DrawBackGround(g As Graphics)
        GDIHelper.InitializeGraphics(g)
        Dim rect1 As Rectangle
        Dim rp1 As RoundRectangle
        Dim rect2 As Rectangle
        Dim rp2 As RoundRectangle
        ' With radius 0 the outer rectangle is (0,0,W−1,H−1) and the fill (1,1,W−3,H−3). With
        ' rounding, both are pulled in one more pixel, for example (1,1,108,38) and (2,2,106,36)
        ' at 110×40.
        If mCornerRadius = 0.0F Then
            rect1 = New Rectangle(0, 0, Width - 1, Height - 1)
            rp1 = New RoundRectangle(rect1, New CornerRadius(CInt(mCornerRadius)))
            rect2 = New Rectangle(1, 1, Width - 3, Height - 3)
            rp2 = New RoundRectangle(rect2, New CornerRadius(CInt(mCornerRadius)))
        Else
            rect1 = New Rectangle(1, 1, Width - 2, Height - 2)
            rp1 = New RoundRectangle(rect1, New CornerRadius(CInt(mCornerRadius)))
            rect2 = New Rectangle(2, 2, Width - 4, Height - 4)
            rp2 = New RoundRectangle(rect2, New CornerRadius(CInt(mCornerRadius)))
        End If
        If Enabled Then
            Select Case mControlState
                Case EnumControlState.Default
                    ' In Default state with FlatStyle.Flat nothing is drawn by this method, so
                    ' only the base background shows behind the content.
                    If Me.FlatStyle = FlatStyle.Flat Then
                    Else
                        ' The fill angle is mBGradientAngle + 90·sin(mAngleValue). At a phase of
                        ' π/2 and a base of 90 it is 180, and outside HeightLight the phase is 0,
                        ' giving the base angle.
                        GDIHelper.FillRectangle(g, rp2, New GradientColor(mBMoRenFirstColor, mBMoRenSecondColor, mBMoRenFactors, mBMoRenPositions), CSng(mBGradientAngle + 90 * Math.Sin(mAngleValue)))
                        If BSOutLineType = BSLINETYPR.Solid Then GDIHelper.DrawPathInnerBorder(g, rp1, mLMoRenColor, CInt(BSOutLineWidth)) Else GDIHelper.DrawPathOuterBorderXuXian(g, rp1, mLMoRenColor, CInt(BSOutLineWidth), BSDottedOff)
                    End If
                    Exit Select
                Case EnumControlState.HeightLight
                    GDIHelper.FillRectangle(g, rp2, New GradientColor(mBXuanZhongFirstColor, mBXuanZhongSecondColor, mBXuanZhongFactors, mBXuanZhongPositions), CSng(mBGradientAngle + 90 * Math.Sin(mAngleValue)))
                    If BSOutLineType = BSLINETYPR.Solid Then GDIHelper.DrawPathInnerBorder(g, rp1, mLXuanZhongColor, CInt(BSOutLineWidth)) Else GDIHelper.DrawPathOuterBorderXuXian(g, rp1, mLXuanZhongColor, CInt(BSOutLineWidth), BSDottedOff)
                    Exit Select
                Case EnumControlState.Focused
                    GDIHelper.FillRectangle(g, rp2, New GradientColor(mBAnXiaFirstColor, mBAnXiaSecondColor, mBAnXiaFactors, mBAnXiaPositions), CSng(mBGradientAngle + 90 * Math.Sin(mAngleValue)))
                    If BSOutLineType = BSLINETYPR.Solid Then GDIHelper.DrawPathInnerBorder(g, rp1, mLAnXiaColor, CInt(BSOutLineWidth)) Else GDIHelper.DrawPathOuterBorderXuXian(g, rp1, mLAnXiaColor, CInt(BSOutLineWidth), BSDottedOff)
                    Exit Select
            End Select
        Else
            ' Disabled drawing ignores mAngleValue and always uses the fixed base angle.
            GDIHelper.FillRectangle(g, rp2, New GradientColor(mBJinYongFirstColor, mBJinYongSecondColor, mBJinYongFactors, mBJinYongPositions), mBGradientAngle)
            If BSOutLineType = BSLINETYPR.Solid Then GDIHelper.DrawPathInnerBorder(g, rp1, mLJinYongColor, CInt(BSOutLineWidth)) Else GDIHelper.DrawPathOuterBorderXuXian(g, rp1, mLJinYongColor, CInt(BSOutLineWidth), BSDottedOff)
        End If
    End Sub

#End Region

#Region "底部文字设置"

    ''' <summary>
    ''' Turning this on both draws the bottom strip in DrawMinText and shifts the caption and icon
    ''' up in DrawContent.
    ''' </summary>
    <Category("custom"), Browsable(True), Description("是否开启显示底部小文字")>
    Public Property BSminTxetOn() As Boolean
        Get
            Return mminTxetOn
        End Get
        Set(value As Boolean)
            mminTxetOn = value
            Invalidate()
        End Set
    End Property

    Private mminTxetOn As Boolean = False

    <Category("custom"), Browsable(True), Description("小字体显示文本")>
    Public Property BSminText() As String
        Get
            Return mText
        End Get
        Set(value As String)
            mText = value
            Invalidate()
        End Set
    End Property

    Private mText As String = ""

    <Category("custom"), Browsable(True), Description("小字体的字体样式")>
    Public Property BSminFont() As Font
        Get
            Return mFont
        End Get
        Set(value As Font)
            mFont = value
            Invalidate()
        End Set
    End Property


    <Category("custom"), Browsable(True), Description("小字体的字体颜色")>
    Public Property BSminTextcolor() As Color
        Get
            Return mminTextcolor
        End Get
        Set(value As Color)
            mminTextcolor = value
            Invalidate()
        End Set
    End Property

    Private mminTextcolor As System.Drawing.Color = Color.FromArgb(255, 255, 255, 255)
    ''''''''''''''''''''''''
    'minButton 背景设置

    <Category("custom"), Browsable(True), Description("底部字体背景颜色")>
    Public Property BSminbackcolor() As Color
        Get
            Return mminbackcolor
        End Get
        Set(value As Color)
            mminbackcolor = value
            Invalidate()
        End Set
    End Property

    Private mminbackcolor As System.Drawing.Color = Color.FromArgb(255, 255, 255, 255)
    ''' <summary>
    ''' The strip's height in pixels. DrawMinText places it at Y = Height − BSminHight, and
    ''' DrawContent offsets content by about half of it.
    ''' </summary>
    <Category("custom"), Browsable(True), Description("底部小字体背景高度")>
    Public Property BSminHight() As Integer
        Get
            Return mminHight
        End Get
        Set(value As Integer)
            mminHight = value
            Invalidate()
        End Set
    End Property

    Private mminHight As Integer = 15

    <Category("custom"), Browsable(True), Description("字体对齐方式")>
    Public Property BSminTextAlign() As ContentAlignment
        Get
            Return mminTextAlign
        End Get
        Set(value As ContentAlignment)
            mminTextAlign = value
            Invalidate()
        End Set
    End Property

    Private mminTextAlign As ContentAlignment = ContentAlignment.MiddleLeft

    ''' <summary>
    ''' 绘制底部文字
    ''' </summary>
    Private Sub DrawMinText(g As Graphics)
        ' Paints a solid strip along the bottom and draws BSminText in it using mFont,
        ' mminTextcolor and the flags from GetFormatFlags.
        If BSminTxetOn Then
            GDIHelper.InitializeGraphics(g)
            Dim rect1 As Rectangle
            Dim rp1 As RoundRectangle

            If mCornerRadius = 0.0F Then
                ' For 110×40 with height 15 and radius 0 this is (1,25,108,13). With a nonzero
                ' radius the width and height each shrink by one more pixel.
                rect1 = New Rectangle(1, Me.Height - BSminHight, Me.Width - 2, BSminHight - 2)
            Else
                rect1 = New Rectangle(1, Me.Height - BSminHight, Me.Width - 3, BSminHight - 3)
            End If
            rp1 = New RoundRectangle(rect1, New CornerRadius(CInt(mCornerRadius)))
            ' Both gradient colours are the same and the arrays have one element each, so the
            ' strip is a single flat colour.
            Dim gc As GradientColor = New GradientColor(mminbackcolor, mminbackcolor, New Single(0) {}, New Single(0) {})
            GDIHelper.FillRectangleButtonEXB1(g, rp1, gc)
            TextRenderer.DrawText(g, BSminText, mFont, rect1, mminTextcolor, GetFormatFlags(BSminTextAlign))
        End If
    End Sub

    ''' <summary>
    ''' 设置文字位置
    ''' </summary>
    Protected Function GetFormatFlags(align As ContentAlignment) As TextFormatFlags
        ' EndEllipsis is always included, so overlong strip text is cut with an ellipsis instead
        ' of wrapping.
        Dim formatFlags_Renamed As TextFormatFlags = TextFormatFlags.EndEllipsis
        Select Case align
            Case ContentAlignment.MiddleCenter
                formatFlags_Renamed = formatFlags_Renamed Or TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter
                Exit Select
            Case ContentAlignment.MiddleRight
                formatFlags_Renamed = formatFlags_Renamed Or TextFormatFlags.Right Or TextFormatFlags.VerticalCenter
                Exit Select
            Case ContentAlignment.MiddleLeft
                ' MiddleLeft needs only VerticalCenter because TextFormatFlags.Left and Top are
                ' zero, the default placement. An alignment value matching no case returns
                ' EndEllipsis alone.
                formatFlags_Renamed = formatFlags_Renamed Or TextFormatFlags.VerticalCenter
                Exit Select
            Case ContentAlignment.TopCenter
                formatFlags_Renamed = formatFlags_Renamed Or TextFormatFlags.Top Or TextFormatFlags.HorizontalCenter
                Exit Select
            Case ContentAlignment.TopLeft
                formatFlags_Renamed = formatFlags_Renamed Or TextFormatFlags.Top Or TextFormatFlags.Left
                Exit Select
            Case ContentAlignment.TopRight
                formatFlags_Renamed = formatFlags_Renamed Or TextFormatFlags.Top Or TextFormatFlags.Right
                Exit Select
            Case ContentAlignment.BottomCenter
                formatFlags_Renamed = formatFlags_Renamed Or TextFormatFlags.Bottom Or TextFormatFlags.HorizontalCenter
                Exit Select
            Case ContentAlignment.BottomLeft
                formatFlags_Renamed = formatFlags_Renamed Or TextFormatFlags.Bottom Or TextFormatFlags.Left
                Exit Select
            Case ContentAlignment.BottomRight
                formatFlags_Renamed = formatFlags_Renamed Or TextFormatFlags.Bottom Or TextFormatFlags.Right
                Exit Select
        End Select
        Return formatFlags_Renamed
    End Function

#End Region

End Class
End Namespace
