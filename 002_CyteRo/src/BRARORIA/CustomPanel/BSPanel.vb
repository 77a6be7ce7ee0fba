' Provides a self-painting panel that clips itself to a rounded rectangle, fills it with a
' gradient and draws a border whose colors follow an interaction state, and can show a strip with
' an icon and text at the top. Mouse, Space key and focus handlers write the state through
' BSmControlState, which also starts or stops the color-rotation timer. The two timers only
' advance a dash offset or a gradient phase and call Invalidate. OnPaint then rebuilds the region,
' fills the background and draws the strip. Each appearance setter stores its value and
' invalidates, and BSLabelStyle copies a whole preset onto these setters through reflection.
Imports System.Windows.Forms.Design
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Drawing2D


Namespace BRARORIA.CustomPanel
''' <summary>
''' Click is the default event in the designer. Besides normal mouse clicks, releasing Space raises
''' it through OnKeyUp.
''' </summary>
<DefaultEvent("Click")> _
<Description("百思Panel容器控件增强型")> _
<ToolboxBitmap(GetType(Panel))> _
 Public Class BSPanel : Inherits Panel

    ''' <summary>
    ''' UserPaint with AllPaintingInWmPaint sends all drawing through OnPaint, and the double-buffer
    ''' flags keep repaints from flickering while the timers invalidate every 50 or 100 ms.
    ''' SupportsTransparentBackColor has to be set before BackColor becomes Transparent, because
    ''' Windows Forms rejects a transparent BackColor without that style.
    ''' </summary>
    Sub New()
        SetStyle(ControlStyles.UserPaint, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        SetStyle(ControlStyles.DoubleBuffer, True)
        SetStyle(ControlStyles.ResizeRedraw, True)
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        BackColor = Color.Transparent
        mControlState = EnumControlState.Default '默认背景颜色
        ' The size is set before ResetRegion, so the first region covers 130 x 130. Later size
        ' changes rebuild it through OnResize and OnPaint.
        Me.Size = New Size(130, 130) '设置最小大小以产生最佳效果
        ResetRegion() '重置Region
        Me.Cursor = Cursors.Default

        ' Both timers start out stopped. mTime runs only while BSRunDotted is True. mTime2 is
        ' started only on entering HeightLight while BSRotateColor is set. The handlers take no
        ' arguments, which Visual Basic's relaxed delegate conversion allows for Tick.
        mTime.Interval = 100
        AddHandler mTime.Tick, AddressOf BeginTime
        mTime2.Interval = 50
        AddHandler mTime2.Tick, AddressOf RotateColorTime

    End Sub

    ''' <summary>
    ''' Each child gets its MouseLeave hooked, so leaving the panel by way of a child still resets
    ''' the state. OnControlRemoved unhooks it, so a removed child stops calling back into this
    ''' panel.
    ''' </summary>
    Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
        Dim c As Control = e.Control
        AddHandler c.MouseLeave, AddressOf SubControlLeave

        MyBase.OnControlAdded(e)
    End Sub
    Protected Overrides Sub OnControlRemoved(e As ControlEventArgs)
        RemoveHandler e.Control.MouseLeave, AddressOf SubControlLeave
        MyBase.OnControlRemoved(e)
    End Sub
    ''' <summary>
    ''' Runs for MouseLeave from any child. It only forwards when the cursor has really left the
    ''' panel's screen rectangle, so moving from a child back over the panel does not count as
    ''' leaving. It runs this class's OnMouseLeave, so the hover state goes back to Default.
    ''' </summary>
    Public Sub SubControlLeave(ByVal sender As Object, ByVal e As EventArgs)
        If Not Me.RectangleToScreen(Me.ClientRectangle).Contains(MousePosition) Then
            OnMouseLeave(e)
        End If
    End Sub
    ''' <summary>
    ''' Advances the dash offset by one per 100 ms tick and wraps at 30, so the offset cycles
    ''' through 0 to 29 and a full cycle takes about 3 seconds. DrawBackGround reads it only when
    ''' the outline type is not Solid.
    ''' </summary>
    Private Sub BeginTime()
        mDottedOff += 1
        If mDottedOff = 30 Then
            mDottedOff = 0
        End If
        Invalidate()
    End Sub

    ''' <summary>
    ''' Moves the gradient phase by 0.2 radian per 50 ms tick and wraps once it passes 2π.
    ''' Thirty-two steps reach 6.4, so one turn takes about 1.6 seconds. DrawBackGround turns the
    ''' phase into an offset of 90·sin(phase) degrees, so the fill swings up to 90 degrees either
    ''' side of BSBGradientAngle. The state check keeps the phase still if a tick arrives outside
    ''' HeightLight.
    ''' </summary>
    Private Sub RotateColorTime()
        If mControlState = EnumControlState.HeightLight Then
            mAngleValue += 0.2
            If mAngleValue > 2 * Math.PI Then
                mAngleValue = 0
            End If
            Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Clips the window to a rounded rectangle the size of the control. CInt rounds the radius to
    ''' the nearest integer with ties to even, so 2.5 gives 2 and 3.5 gives 4. A new Region is built
    ''' on every call, including every paint, and the previous one is disposed first.
    ''' </summary>
    Private Sub ResetRegion()
        Dim rect As New Rectangle(Point.Empty, Me.Size)
        Dim roundRect As New RoundRectangle(rect, New CornerRadius(CInt(mCornerRadius)))
        If Me.Region IsNot Nothing Then
            Me.Region.Dispose()
        End If
        Using path As GraphicsPath = roundRect.ToGraphicsBezierPath()
            Me.Region = New Region(path)
        End Using
    End Sub

    ''' <summary>
    ''' Current interaction state. Write it through BSmControlState so the rotation timer follows
    ''' it; apart from that setter, only the constructor assigns the field directly.
    ''' </summary>
    Private mControlState As EnumControlState
    ''' <summary>
    ''' Read only at the moment the state changes. Turning it on while the panel is already
    ''' highlighted takes effect on the next hover. Turning it off leaves a running rotation going
    ''' until the state leaves HeightLight.
    ''' </summary>
    Private mRotateColor As Boolean = False
    <Category("custom"), Description("是否进行渐变颜色旋转")> Public Property BSRotateColor As Boolean
        Get
            Return mRotateColor
        End Get
        Set(value As Boolean)
            mRotateColor = value
        End Set
    End Property
    Private mTime As New Timer '添加虚线计时器
    Private mTime2 As New Timer '添加颜色计时器
    ''' <summary>
    ''' The timers belong to this panel, so they are disposed on the disposing path before the base
    ''' control is released.
    ''' </summary>
    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then
            mTime.Dispose()
            mTime2.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    ''' <summary>
    ''' The rotation timer is only started while BSRotateColor is True at the moment of the state
    ''' change; leaving HeightLight stops it even if BSRotateColor was turned off meanwhile, and
    ''' resets the angle to 0 so the next fill starts unrotated.
    ''' </summary>
    <Category("custom"), Browsable(False), Description("控件处于状态")> Private Property BSmControlState As EnumControlState
        Get
            Return mControlState
        End Get
        Set(ByVal value As EnumControlState)
            mControlState = value
            If mControlState = EnumControlState.HeightLight Then
                If mRotateColor Then
                    mTime2.Start()
                End If
            Else
                If mRotateColor OrElse mTime2.Enabled Then
                    mTime2.Stop()
                    mAngleValue = 0
                End If
            End If
        End Set
    End Property
    Private mImage As Image
    ''' <summary>
    ''' Gradient phase in radians. It stays 0 while mTime2 is stopped, because every stop in
    ''' BSmControlState also resets it. The sine term in DrawBackGround is therefore 0 whenever no
    ''' rotation runs.
    ''' </summary>
    Private mAngleValue As Single = 0.0F

#Region "背景色及渐变色属性"
    ''' <summary>
    ''' There are four gradient sets. DrawBackGround uses MoRen in Default, XuanZhong in
    ''' HeightLight, AnXia in Focused and JinYong when Enabled is False. Each set's Factors and
    ''' Positions arrays pair up entry by entry, and the defaults keep them equal in length with
    ''' Positions running from 0 to 1. Except for JinYong, both colors of a set start as the same
    ''' grey, so the default fill looks flat until a color is changed.
    ''' </summary>
    Private mBMoRenFirstColor As Color = Color.FromArgb(255, 240, 240, 240)
    Private mBMoRenSecondColor As Color = Color.FromArgb(255, 240, 240, 240)
    Private mBMoRenFactors As Single() = {0.0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
    Private mBMoRenPositions As Single() = {0.0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
    Private mBXuanZhongFirstColor As Color = Color.FromArgb(255, 240, 240, 240)
    Private mBXuanZhongSecondColor As Color = Color.FromArgb(255, 240, 240, 240)
    Private mBXuanZhongFactors As Single() = {0.0F, 0.7F, 1.5F}
    Private mBXuanZhongPositions As Single() = {0.0F, 0.6F, 1.0F}
    Private mBAnXiaFirstColor As Color = Color.FromArgb(255, 240, 240, 240)
    Private mBAnXiaSecondColor As Color = Color.FromArgb(255, 240, 240, 240)
    Private mBAnXiaFactors As Single() = {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}
    Private mBAnXiaPositions As Single() = {0.0F, 0.3F, 0.6F, 0.8F, 1.0F}
    Private mBJinYongFirstColor As Color = Color.FromArgb(255, 204, 204, 204)
    Private mBJinYongSecondColor As Color = Color.FromArgb(255, 190, 190, 190)
    Private mBJinYongFactors As Single() = {0.0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}
    Private mBJinYongPositions As Single() = {0.0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}
    ''' <summary>
    ''' Base direction in degrees for every fill. The rotation term is added to it in every enabled
    ''' state but not in the disabled fill.
    ''' </summary>
    Private mBGradientAngle As Single = 90.0F '默认背景渐变的角度

    ''' <summary>
    ''' Each appearance setter below only stores the value and calls Invalidate, and the next
    ''' OnPaint reads it. The array properties hand out and keep the caller's array object itself.
    ''' Editing its elements therefore changes the fill at the next repaint without going through a
    ''' setter.
    ''' </summary>
    <Category("custom"), Browsable(True), Description("背景默认颜色")> Public Property BSBMoRenFirstColor As Color
        Get
            Return mBMoRenFirstColor
        End Get
        Set(value As Color)
            mBMoRenFirstColor = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Browsable(True), Description("背景默认颜色")> Public Property BSBMoRenSecondColor As Color
        Get
            Return mBMoRenSecondColor
        End Get
        Set(value As Color)
            mBMoRenSecondColor = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Browsable(True), Description("背景默认颜色")> Public Property BSBMoRenFactors As Single()
        Get
            Return mBMoRenFactors
        End Get
        Set(value As Single())
            mBMoRenFactors = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Browsable(True), Description("背景默认颜色")> Public Property BSBMoRenPositions As Single()
        Get
            Return mBMoRenPositions
        End Get
        Set(value As Single())
            mBMoRenPositions = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Browsable(True), Description("背景选中颜色")> Public Property BSBXuanZhongFirstColor As Color
        Get
            Return mBXuanZhongFirstColor
        End Get
        Set(value As Color)
            mBXuanZhongFirstColor = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Browsable(True), Description("背景选中颜色")> Public Property BSBXuanZhongSecondColor As Color
        Get
            Return mBXuanZhongSecondColor
        End Get
        Set(value As Color)
            mBXuanZhongSecondColor = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Browsable(True), Description("背景选中颜色")> Public Property BSBXuanZhongFactors As Single()
        Get
            Return mBXuanZhongFactors
        End Get
        Set(value As Single())
            mBXuanZhongFactors = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Browsable(True), Description("背景选中颜色")> Public Property BSBXuanZhongPositions As Single()
        Get
            Return mBXuanZhongPositions
        End Get
        Set(value As Single())
            mBXuanZhongPositions = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Browsable(True), Description("背景按下颜色")> Public Property BSBAnXiaFirstColor As Color
        Get
            Return mBAnXiaFirstColor
        End Get
        Set(value As Color)
            mBAnXiaFirstColor = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Browsable(True), Description("背景按下颜色")> Public Property BSBAnXiaSecondColor As Color
        Get
            Return mBAnXiaSecondColor
        End Get
        Set(value As Color)
            mBAnXiaSecondColor = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Browsable(True), Description("背景按下颜色")> Public Property BSBAnXiaFactors As Single()
        Get
            Return mBAnXiaFactors
        End Get
        Set(value As Single())
            mBAnXiaFactors = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Browsable(True), Description("背景按下颜色")> Public Property BSBAnXiaPositions As Single()
        Get
            Return mBAnXiaPositions
        End Get
        Set(value As Single())
            mBAnXiaPositions = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Browsable(True), Description("背景禁用颜色")> Public Property BSBJinYongFirstColor As Color
        Get
            Return mBJinYongFirstColor
        End Get
        Set(value As Color)
            mBJinYongFirstColor = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Browsable(True), Description("背景禁用颜色")> Public Property BSBJinYongSecondColor As Color
        Get
            Return mBJinYongSecondColor
        End Get
        Set(value As Color)
            mBJinYongSecondColor = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Browsable(True), Description("背景禁用颜色")> Public Property BSBJinYongFactors As Single()
        Get
            Return mBJinYongFactors
        End Get
        Set(value As Single())
            mBJinYongFactors = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Browsable(True), Description("背景禁用颜色")> Public Property BSBJinYongPositions As Single()
        Get
            Return mBJinYongPositions
        End Get
        Set(value As Single())
            mBJinYongPositions = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Browsable(True), Description("背景渐变角度")> Public Property BSBGradientAngle As Single
        Get
            Return mBGradientAngle
        End Get
        Set(value As Single)
            mBGradientAngle = value
            Invalidate()
        End Set
    End Property
#End Region

#Region "线条色属性"
    ''' <summary>
    ''' Border colors are chosen by the same state switch as the fills. By default only the JinYong
    ''' color differs from the grey of the fills, so the border shows only when disabled or after a
    ''' color is set.
    ''' </summary>
    Private mLMoRenColor As Color = Color.FromArgb(255, 240, 240, 240)
    Private mLXuanZhongColor As Color = Color.FromArgb(255, 240, 240, 240)
    Private mLAnXiaColor As Color = Color.FromArgb(255, 240, 240, 240)
    Private mLJinYongColor As Color = Color.FromArgb(255, 150, 150, 150)

    <Category("custom"), Browsable(True), Description("外框线条默认颜色")> Public Property BSLMoRenColor As Color
        Get
            Return mLMoRenColor
        End Get
        Set(value As Color)
            mLMoRenColor = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Browsable(True), Description("外框线条选中颜色")> Public Property BSLXuanZhongColor As Color
        Get
            Return mLXuanZhongColor
        End Get
        Set(value As Color)
            mLXuanZhongColor = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Browsable(True), Description("外框线条按下颜色")> Public Property BSLAnXiaColor As Color
        Get
            Return mLAnXiaColor
        End Get
        Set(value As Color)
            mLAnXiaColor = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Browsable(True), Description("外框线条禁用颜色")> Public Property BSLJinYongColor As Color
        Get
            Return mLJinYongColor
        End Get
        Set(value As Color)
            mLJinYongColor = value
            Invalidate()
        End Set
    End Property
#End Region

#Region "字体色属性"
    Private mTMoRenColor As Color = Color.FromArgb(255, 0, 0, 0)
    Private mTXuanZhongColor As Color = Color.FromArgb(255, 0, 0, 0)
    Private mTAnXiaColor As Color = Color.FromArgb(255, 0, 0, 0)
    Private mTJinYongColor As Color = Color.FromArgb(255, 85, 85, 85)

    <Category("custom"), Browsable(True), Description("字体默认颜色")> Public Property BSTMoRenColor As Color
        Get
            Return mTMoRenColor
        End Get
        Set(value As Color)
            mTMoRenColor = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Browsable(True), Description("字体选中颜色")> Public Property BSTXuanZhongColor As Color
        Get
            Return mTXuanZhongColor
        End Get
        Set(value As Color)
            mTXuanZhongColor = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Browsable(True), Description("字体按下颜色")> Public Property BSTAnXiaColor As Color
        Get
            Return mTAnXiaColor
        End Get
        Set(value As Color)
            mTAnXiaColor = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Browsable(True), Description("字体禁用颜色")> Public Property BSTJinYongColor As Color
        Get
            Return mTJinYongColor
        End Get
        Set(value As Color)
            mTJinYongColor = value
            Invalidate()
        End Set
    End Property
#End Region

    ''' <summary>
    ''' Solid selects DrawPathInnerBorder. Any other BSLINETYPR value selects
    ''' DrawPathOuterBorderXuXian, with BSDottedOff as the dash start, so only then does the dash
    ''' animation show.
    ''' </summary>
    Private mOutLineType As BSLINETYPR = BSLINETYPR.Solid
    Private mOutLineWidth As Single = 1.0F
    Private mDottedOff As Single = 0.0F '虚线动态的起点位置
    Private mRunDotted As Boolean = False
    Private mCornerRadius As Single = 0
    ''' <summary>
    ''' Used on both sides of the icon in the top strip, and once before the text when there is no
    ''' icon.
    ''' </summary>
    Private mMargin As Integer = 4
    Private mImageSize As New Size(16, 16)
    Private mButtonStyle As BSStylePresets
    Private mFont As Font = New Font("宋体", 9)

    <Category("custom"), Description("外框线条类型")> Public Property BSOutLineType As BSLINETYPR
        Get
            Return mOutLineType
        End Get
        Set(value As BSLINETYPR)
            mOutLineType = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Description("外框线条宽度")> Public Property BSOutLineWidth As Single
        Get
            Return mOutLineWidth
        End Get
        Set(value As Single)
            mOutLineWidth = value
            Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Hidden from the designer because BeginTime overwrites it on every tick while BSRunDotted is
    ''' on.
    ''' </summary>
    <Category("custom"), Browsable(False), Description("虚线动态的起点位置")> Public Property BSDottedOff As Single
        Get
            Return mDottedOff
        End Get
        Set(value As Single)
            mDottedOff = value
            Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' True starts mTime and False stops it. The offset keeps its last value when stopped, so the
    ''' dashes freeze where they were instead of jumping back to 0.
    ''' </summary>
    <Category("custom"), Description("是否开启动态的虚线显示")> Public Property BSRunDotted As Boolean
        Get
            Return mRunDotted
        End Get
        Set(value As Boolean)
            mRunDotted = value
            mTime.Enabled = mRunDotted '启用虚线计时器
            Invalidate()
        End Set
    End Property
    <Category("custom"), Description("圆角半径")> Public Property BSCornerRadius As Single
        Get
            Return mCornerRadius
        End Get
        Set(value As Single)
            mCornerRadius = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Description("图标与文字间距")> Public Property BSMargin As Integer
        Get
            Return mMargin
        End Get
        Set(value As Integer)
            mMargin = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Description("图标大小")> Public Property BSImageSize As Size
        Get
            Return mImageSize
        End Get
        Set(value As Size)
            mImageSize = value
            Invalidate()
        End Set
    End Property
    <Category("custom"), Browsable(True), Description("图标")> Public Property Image As Image
        Get
            Return mImage
        End Get
        Set(value As Image)
            mImage = value
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Declared Shadows, so this setter and its Invalidate run only for assignments through a
    ''' BSPanel reference. Setting Enabled through a Control or Panel reference goes to the base
    ''' property directly. DrawBackGround reads this value to choose the disabled colors.
    ''' </summary>
    <Category("custom"), Browsable(True), Description("指示是否已启用该控件")> Public Shadows Property Enabled As Boolean
        Get
            Return MyBase.Enabled
        End Get
        Set(value As Boolean)
            MyBase.Enabled = value
            Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Overloads ReadOnly removes the setter for callers typed as BSPanel. The text drawn in the
    ''' strip takes its color from BSminTextcolor, not from this.
    ''' </summary>
    <Browsable(False)> Public Overloads ReadOnly Property ForeColor As Color
        Get
            Return MyBase.ForeColor
        End Get
    End Property

    ''' <summary>
    ''' Entering gives the hover look. With BSRotateColor set, it also starts the rotation.
    ''' </summary>
    Protected Overrides Sub OnMouseEnter(e As System.EventArgs)
        MyBase.OnMouseEnter(e)
        BSmControlState = EnumControlState.HeightLight
        Invalidate()
    End Sub

    ''' <summary>
    ''' Only the left button shows the pressed look. Other buttons leave the state unchanged.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseDown(e)
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            BSmControlState = EnumControlState.Focused
            Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' The base MouseLeave event is raised only when the cursor really is outside the client area
    ''' in screen coordinates. Moving onto a child therefore keeps the highlight and raises no
    ''' MouseLeave for the panel. When the pointer later exits through that child, SubControlLeave
    ''' brings control back here.
    ''' </summary>
    Protected Overrides Sub OnMouseLeave(e As System.EventArgs)
        If Not Me.RectangleToScreen(Me.ClientRectangle).Contains(MousePosition) Then
            MyBase.OnMouseLeave(e)
            BSmControlState = EnumControlState.Default
            Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Releasing the left button returns to HeightLight, the hover look, rather than Default. A
    ''' later MouseLeave moves it on to Default.
    ''' </summary>
    Protected Overrides Sub OnMouseUp(e As System.Windows.Forms.MouseEventArgs)
        MyBase.OnMouseUp(e)
        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            BSmControlState = EnumControlState.HeightLight
            Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Space shows the same pressed look as the left mouse button.
    ''' </summary>
    Protected Overrides Sub OnKeyDown(e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyDown(e)
        If e.KeyCode = Keys.Space Then
            BSmControlState = EnumControlState.Focused
            Invalidate()
        End If
    End Sub

    ''' <summary>
    ''' Releasing Space goes straight to Default rather than HeightLight, repaints, and then raises
    ''' Click with the key arguments. For example, Space down shows the AnXia fill, and Space up
    ''' shows the MoRen fill and raises one Click.
    ''' </summary>
    Protected Overrides Sub OnKeyUp(e As System.Windows.Forms.KeyEventArgs)
        MyBase.OnKeyUp(e)
        If e.KeyCode = Keys.Space Then
            BSmControlState = EnumControlState.Default
            Invalidate()
            OnClick(e)
        End If
    End Sub

    ''' <summary>
    ''' Focus gives the same look as hover and can also start the rotation.
    ''' </summary>
    Protected Overrides Sub OnGotFocus(e As System.EventArgs)
        MyBase.OnGotFocus(e)
        BSmControlState = EnumControlState.HeightLight
        Invalidate()
    End Sub

    ''' <summary>
    ''' Losing focus resets to Default even if the pointer is still over the panel.
    ''' </summary>
    Protected Overrides Sub OnLostFocus(e As System.EventArgs)
        MyBase.OnLostFocus(e)
        BSmControlState = EnumControlState.Default
        Invalidate()
    End Sub

    ''' <summary>
    ''' Keeps the clip region in step with the new size; OnPaint rebuilds it again on the following
    ''' repaint.
    ''' </summary>
    Protected Overrides Sub OnResize(ByVal e As System.EventArgs)
        MyBase.OnResize(e)
        ResetRegion() '调整区域
    End Sub

    ''' <summary>
    ''' Rebuilds the region once the control is created, in case the size changed after the
    ''' constructor's call.
    ''' </summary>
    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        ResetRegion()
    End Sub


    ''' <summary>
    ''' None only records the choice and changes nothing else. Any other value builds a
    ''' BSStylePresetValue and copies the preset's value for each public property whose name also
    ''' exists on this panel. The copy goes through this panel's public setters, so each copied
    ''' setter also invalidates. Properties the preset lacks keep their current values, so a value
    ''' from an earlier preset can remain.
    ''' </summary>
    <Category("custom"), Description("Panel样式")> Public Property BSLabelStyle As BSStylePresets
        Get
            Return mButtonStyle
        End Get
        Set(value As BSStylePresets)
            mButtonStyle = value
            If mButtonStyle = BSStylePresets.None Then
                Exit Property
            End If

            Dim mstyle As New BSStylePresetValue(mButtonStyle)
            Dim mstype As Type = GetType(BSStylePresetValue)
            Dim mttype As Type = GetType(BSPanel)
            ' The match is by name only. Each preset property is compared against every property
            ' of the panel's runtime type, and the value is then written through the property of
            ' that name looked up on BSPanel.
            For Each mspropertyinfo As Reflection.PropertyInfo In mstyle.GetType().GetProperties()
                For Each mtpropertyinfo As Reflection.PropertyInfo In Me.GetType.GetProperties()
                    If mspropertyinfo.Name.Equals(mtpropertyinfo.Name) Then
                        mttype.GetProperty(mtpropertyinfo.Name).SetValue(Me, mstype.GetProperty(mspropertyinfo.Name).GetValue(mstyle, Nothing), Nothing)
                    End If
                Next
            Next
            Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' The window region is rebuilt on every paint, so radius and size changes take effect on the
    ''' next repaint even though the BSCornerRadius setter only invalidates. The base background is
    ''' painted first so a transparent BackColor shows the parent behind the corners. The Paint
    ''' event is raised last, so its handlers draw on top of the panel.
    ''' </summary>
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        MyBase.OnPaintBackground(e)
        ResetRegion() 'Panel缩放时更新区域
        DrawBackGround(e.Graphics)
        DrawMinText(e.Graphics)
        MyBase.OnPaint(e)
    End Sub
    ''' <summary>
    ''' Chooses the geometry from BSCornerRadius, then the colors from Enabled and mControlState.
    ''' Both branches keep the fill one pixel inside the border. At 130 x 130 with radius 0, the
    ''' border rectangle is (0,0,129,129) and the fill (1,1,127,127). With a radius, they are
    ''' (1,1,128,128) and (2,2,126,126).
    ''' </summary>
    Private Sub DrawBackGround(ByVal g As Graphics)
        GDIHelper.InitializeGraphics(g)
        If mCornerRadius = 0 Then
            Dim rect1 As New Rectangle(0, 0, Width - 1, Height - 1)
            Dim roundRect1 As RoundRectangle = New RoundRectangle(rect1, New CornerRadius(mCornerRadius))
            Dim rect2 As New Rectangle(1, 1, Width - 3, Height - 3)
            Dim roundRect2 As RoundRectangle = New RoundRectangle(rect2, New CornerRadius(mCornerRadius))
            If Enabled Then
                ' There is no Case Else, so a state value other than these three draws neither
                ' fill nor border.
                Select Case mControlState
                    Case EnumControlState.Default
                        ' Enabled fills add 90·sin(mAngleValue) to the base angle. With
                        ' BSBGradientAngle at 90 and a phase near π/2, the fill is drawn at about
                        ' 180 degrees. With phase 0, it stays at 90.
                        GDIHelper.FillRectangle(g, roundRect2, New GradientColor(mBMoRenFirstColor, mBMoRenSecondColor, mBMoRenFactors, mBMoRenPositions), mBGradientAngle + 90 * (Math.Sin(mAngleValue)))
                        If BSOutLineType = BSLINETYPR.Solid Then
                            GDIHelper.DrawPathInnerBorder(g, roundRect1, mLMoRenColor, BSOutLineWidth)
                        Else
                            GDIHelper.DrawPathOuterBorderXuXian(g, roundRect1, mLMoRenColor, BSOutLineWidth, BSDottedOff)
                        End If
                    Case EnumControlState.HeightLight
                        GDIHelper.FillRectangle(g, roundRect2, New GradientColor(mBXuanZhongFirstColor, mBXuanZhongSecondColor, mBXuanZhongFactors, mBXuanZhongPositions), mBGradientAngle + 90 * (Math.Sin(mAngleValue)))
                        If BSOutLineType = BSLINETYPR.Solid Then
                            GDIHelper.DrawPathInnerBorder(g, roundRect1, mLXuanZhongColor, BSOutLineWidth)
                        Else
                            GDIHelper.DrawPathOuterBorderXuXian(g, roundRect1, mLXuanZhongColor, BSOutLineWidth, BSDottedOff)
                        End If
                    Case EnumControlState.Focused
                        GDIHelper.FillRectangle(g, roundRect2, New GradientColor(mBAnXiaFirstColor, mBAnXiaSecondColor, mBAnXiaFactors, mBAnXiaPositions), mBGradientAngle + 90 * (Math.Sin(mAngleValue)))
                        If BSOutLineType = BSLINETYPR.Solid Then
                            GDIHelper.DrawPathInnerBorder(g, roundRect1, mLAnXiaColor, BSOutLineWidth)
                        Else
                            GDIHelper.DrawPathOuterBorderXuXian(g, roundRect1, mLAnXiaColor, BSOutLineWidth, BSDottedOff)
                        End If
                End Select
            Else
                ' The disabled fill ignores the rotation phase and uses BSBGradientAngle alone.
                GDIHelper.FillRectangle(g, roundRect2, New GradientColor(mBJinYongFirstColor, mBJinYongSecondColor, mBJinYongFactors, mBJinYongPositions), mBGradientAngle)
                If BSOutLineType = BSLINETYPR.Solid Then
                    GDIHelper.DrawPathInnerBorder(g, roundRect1, mLJinYongColor, BSOutLineWidth)
                Else
                    GDIHelper.DrawPathOuterBorderXuXian(g, roundRect1, mLJinYongColor, BSOutLineWidth, BSDottedOff)
                End If
            End If
        Else
            ' Same state switch as the zero-radius branch, with every rectangle moved in by one
            ' more pixel so the rounded border stays inside the rounded region.
            Dim rect1 As New Rectangle(1, 1, Width - 2, Height - 2)
            Dim roundRect1 As RoundRectangle = New RoundRectangle(rect1, New CornerRadius(mCornerRadius))
            Dim rect2 As New Rectangle(2, 2, Width - 4, Height - 4)
            Dim roundRect2 As RoundRectangle = New RoundRectangle(rect2, New CornerRadius(mCornerRadius))
            If Enabled Then
                Select Case mControlState
                    Case EnumControlState.Default
                        GDIHelper.FillRectangle(g, roundRect2, New GradientColor(mBMoRenFirstColor, mBMoRenSecondColor, mBMoRenFactors, mBMoRenPositions), mBGradientAngle + 90 * (Math.Sin(mAngleValue)))
                        If BSOutLineType = BSLINETYPR.Solid Then
                            GDIHelper.DrawPathInnerBorder(g, roundRect1, mLMoRenColor, BSOutLineWidth)
                        Else
                            GDIHelper.DrawPathOuterBorderXuXian(g, roundRect1, mLMoRenColor, BSOutLineWidth, BSDottedOff)
                        End If
                    Case EnumControlState.HeightLight
                        GDIHelper.FillRectangle(g, roundRect2, New GradientColor(mBXuanZhongFirstColor, mBXuanZhongSecondColor, mBXuanZhongFactors, mBXuanZhongPositions), mBGradientAngle + 90 * (Math.Sin(mAngleValue)))
                        If BSOutLineType = BSLINETYPR.Solid Then
                            GDIHelper.DrawPathInnerBorder(g, roundRect1, mLXuanZhongColor, BSOutLineWidth)
                        Else
                            GDIHelper.DrawPathOuterBorderXuXian(g, roundRect1, mLXuanZhongColor, BSOutLineWidth, BSDottedOff)
                        End If
                    Case EnumControlState.Focused
                        GDIHelper.FillRectangle(g, roundRect2, New GradientColor(mBAnXiaFirstColor, mBAnXiaSecondColor, mBAnXiaFactors, mBAnXiaPositions), mBGradientAngle + 90 * (Math.Sin(mAngleValue)))
                        If BSOutLineType = BSLINETYPR.Solid Then
                            GDIHelper.DrawPathInnerBorder(g, roundRect1, mLAnXiaColor, BSOutLineWidth)
                        Else
                            GDIHelper.DrawPathOuterBorderXuXian(g, roundRect1, mLAnXiaColor, BSOutLineWidth, BSDottedOff)
                        End If
                End Select
            Else
                GDIHelper.FillRectangle(g, roundRect2, New GradientColor(mBJinYongFirstColor, mBJinYongSecondColor, mBJinYongFactors, mBJinYongPositions), mBGradientAngle)
                If BSOutLineType = BSLINETYPR.Solid Then
                    GDIHelper.DrawPathInnerBorder(g, roundRect1, mLJinYongColor, BSOutLineWidth)
                Else
                    GDIHelper.DrawPathOuterBorderXuXian(g, roundRect1, mLJinYongColor, BSOutLineWidth, BSDottedOff)
                End If
            End If
        End If


    End Sub

#Region "底部文字"
    ''' <summary>
    ''' Draws a strip of height BSminHight along the top edge, starting at y = 1. It goes over the
    ''' background and under anything the Paint handlers draw. Both gradient ends are
    ''' BSminbackcolor, so the strip has one color.
    ''' </summary>
    Private Sub DrawMinText(ByVal g As Graphics)
        '绘制底部文字
        If BSminTxetOn Then
            GDIHelper.InitializeGraphics(g)

            Dim rect1 As Rectangle
            ' With the defaults, at width 130 and radius 0, the strip is (1,1,128,13). With a
            ' radius, width and height each lose one more pixel.
            If mCornerRadius = 0 Then
                rect1 = New Rectangle(1, 1, Me.Width - 2, BSminHight - 2)
            Else
                rect1 = New Rectangle(1, 1, Me.Width - 3, BSminHight - 3)
            End If
            Dim roundRect1 = New RoundRectangle(rect1, New CornerRadius(mCornerRadius))

            Dim BSminbackcolor1 As New GradientColor(Me.BSminbackcolor, Me.BSminbackcolor, {0}, {0})


            GDIHelper.FillRectangleButtonEXB2(g, roundRect1, BSminbackcolor1)
            ' The icon sits at x = BSMargin and is centered against BSminHight, not against the
            ' shrunk strip. The division is floating point and is rounded to Integer with ties to
            ' even. With height 15 and a 16-pixel icon, (15 - 16) / 2 = -0.5 becomes 0, so the
            ' icon top sits at y = 0.
            If mImage IsNot Nothing Then

                '小文字
                ' 如果有设置图标就先加载图标

                Dim rect2 As New Rectangle(mMargin, (mminHight - mImageSize.Height) / 2, mImageSize.Width, mImageSize.Height)
                ' The whole image is drawn, scaled to BSImageSize.
                g.DrawImage(mImage, rect2)
                '正常显示文字，将X轴向右移动
                rect1.Offset(mMargin + mImageSize.Width + mMargin, 0)
                ' Text starts after margin, icon and margin. With the defaults, that is 4 + 16 + 4
                ' = 24 pixels past x = 1, at x = 25, leaving 128 - 24 = 104 pixels at width 130
                ' with radius 0.
                rect1.Width -= (mMargin + mImageSize.Width + mMargin)
                ' Text too long for the remaining width is cut with an ellipsis, because
                ' GetFormatFlags always includes EndEllipsis.
                TextRenderer.DrawText(g, Me.BSminText, Me.BSminFont, rect1, Me.BSminTextcolor, GetFormatFlags(Me.BSminTextAlign))

            Else
                ' 未发现有设置图标则直接显示文字
                rect1.Offset(mMargin, 0)
                ' Without an icon, only one margin applies: x = 1 + 4 = 5, and 124 pixels remain
                ' at width 130 with radius 0.
                rect1.Width -= mMargin
                TextRenderer.DrawText(g, Me.BSminText, Me.BSminFont, rect1, Me.BSminTextcolor, GetFormatFlags(Me.BSminTextAlign))

            End If
        End If
    End Sub
    ''' <summary>
    ''' Maps a ContentAlignment to TextRenderer flags and always keeps EndEllipsis.
    ''' TextFormatFlags.Left and Top are both zero, so OR-ing Left in the Top cases adds nothing.
    ''' TopLeft yields EndEllipsis alone, TopCenter adds only HorizontalCenter, and TopRight only
    ''' Right. A value outside the nine cases also gets EndEllipsis alone, which draws at the top
    ''' left.
    ''' </summary>
    Protected Function GetFormatFlags(align As ContentAlignment) As TextFormatFlags
        Dim flags As TextFormatFlags = TextFormatFlags.EndEllipsis
        Select Case align
            Case ContentAlignment.MiddleCenter
                flags = flags Or TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter
            Case ContentAlignment.MiddleRight
                flags = flags Or TextFormatFlags.Right Or TextFormatFlags.VerticalCenter
            Case ContentAlignment.MiddleLeft
                flags = flags Or TextFormatFlags.Left Or TextFormatFlags.VerticalCenter
            Case ContentAlignment.TopCenter
                flags = flags Or TextFormatFlags.Left Or TextFormatFlags.HorizontalCenter
            Case ContentAlignment.TopLeft
                flags = flags Or TextFormatFlags.Left Or TextFormatFlags.Left
            Case ContentAlignment.TopRight
                flags = flags Or TextFormatFlags.Left Or TextFormatFlags.Right
            Case ContentAlignment.BottomCenter
                flags = flags Or TextFormatFlags.Bottom Or TextFormatFlags.HorizontalCenter
            Case ContentAlignment.BottomLeft
                flags = flags Or TextFormatFlags.Bottom Or TextFormatFlags.Left
            Case ContentAlignment.BottomRight
                flags = flags Or TextFormatFlags.Bottom Or TextFormatFlags.Right
        End Select
        Return flags
    End Function

    ''' <summary>
    ''' Backing fields for the strip. mminHight serves as both the strip height and the height the
    ''' icon is centered in. Text and background both start as opaque white, so the text shows only
    ''' after one of them is changed.
    ''' </summary>
    Private mText As String = ""
    Private mminTextcolor As color = Color.FromArgb(255, 255, 255, 255)
    Private mminbackcolor As Color = Color.FromArgb(255, 255, 255, 255)
    Private mminHight As Integer = 15
    Private mminTxetOn As Boolean = False
    Private mminTextAlign As ContentAlignment = ContentAlignment.MiddleLeft
    ''' <summary>
    ''' Off by default. While off, DrawMinText draws nothing and the other strip properties have no
    ''' visible effect.
    ''' </summary>
    <Category("custom"), Browsable(True), Description("是否开启显示底部小文字")>
    Public Property BSminTxetOn As Boolean
        Get
            Return mminTxetOn
        End Get
        Set(ByVal value As Boolean)
            mminTxetOn = value
            Invalidate()
        End Set
    End Property

    <Category("custom"), Browsable(True), Description("小字体显示文本")>
    Public Property BSminText As String
        Get
            Return mText
        End Get
        Set(ByVal value As String)
            mText = value
            Invalidate()

        End Set
    End Property
    <Category("custom"), Browsable(True), Description("小字体的字体样式")>
    Public Property BSminFont As font
        Get
            Return mFont
        End Get
        Set(ByVal value As font)
            mFont = value
            Invalidate()

        End Set
    End Property
    <Category("custom"), Browsable(True), Description("小字体的字体颜色")>
    Public Property BSminTextcolor As color
        Get
            Return mminTextcolor
        End Get
        Set(ByVal value As color)
            mminTextcolor = value
            Invalidate()

        End Set
    End Property
    <Category("custom"), Browsable(True), Description("底部字体背景颜色")>
    Public Property BSminbackcolor As color
        Get
            Return mminbackcolor
        End Get
        Set(ByVal value As color)
            mminbackcolor = value
            Invalidate()

        End Set
    End Property
    ''' <summary>
    ''' Not range-checked. A value of 2 or less gives the strip rectangle zero or negative height in
    ''' DrawMinText.
    ''' </summary>
    <Category("custom"), Browsable(True), Description("底部小字体背景高度")>
    Public Property BSminHight As Integer
        Get
            Return mminHight
        End Get
        Set(ByVal value As Integer)
            mminHight = value
            Invalidate()

        End Set
    End Property
    <Category("custom"), Browsable(True), Description("字体对齐方式")>
    Public Property BSminTextAlign As ContentAlignment
        Get
            Return mminTextAlign
        End Get
        Set(ByVal value As ContentAlignment)
            mminTextAlign = value
            Invalidate()

        End Set
    End Property
#End Region

End Class
End Namespace
