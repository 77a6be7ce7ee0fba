' Paints a Label as a button-like control with a gradient fill, an outline and a caption, using
' one color set for each of the three states Default, HeightLight and Focused and a separate set
' whenever the control is disabled. Mouse, key and focus overrides change the state through a
' private property setter, and that setter also starts or stops the timer that swings the gradient
' angle. A second timer moves the dash offset of a dashed outline. Each paint rebuilds the rounded
' clipping region, fills the background, lays out image and text in CalculateRect, draws them, and
' finally draws an optional strip with its own small text along the bottom edge. Most property
' setters store a value and call Invalidate, and the style property copies same-named property
' values from a preset object by reflection.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Design
Imports System.Reflection
Imports System.Windows.Forms
Imports CyteRo.BRARORIA.CustomLabel
Imports CyteRo.BRARORIA.CustomButton
Imports CyteRo.Extension.Drawing

Namespace BRARORIA.CustomLabel
    ''' <summary>
    ''' 创建自定义Label
    ''' </summary>
    ''' <remarks>
    ''' </remarks>
#Region "自定义Label"
    ''' <summary>
    ''' DefaultEvent makes Click the event the designer wires by default; OnKeyUp raises the same
    ''' event when Space is released.
    ''' </summary>
    <Description("百思Label控件增强型")> _
    <DefaultEvent("Click")> _
    <ToolboxBitmap(GetType(System.Windows.Forms.Label))> _
    Public Class BSLabel
        Inherits Label
        ''' <summary>
        ''' The current visual state. The painting code handles only Default, HeightLight and
        ''' Focused, and writes should go through BSmControlState so the rotation timer follows the
        ''' state.
        ''' </summary>
        Dim mControlState As EnumControlState
        ''' <summary>
        ''' Read only when the state moves into HeightLight, so changing it while the control is
        ''' already highlighted takes effect at the next entry into that state.
        ''' </summary>
        Dim mRotateColor As Boolean = False
        ''' <summary>
        ''' Forms timer that calls BeginTime every 100 ms. The BSRunDotted setter copies its value
        ''' into Enabled, so the timer runs only while that property is True.
        ''' </summary>
        Dim mTime As New Timer                                         '虚线动态定时器
        ''' <summary>
        ''' Forms timer that calls RotateColorTime every 50 ms. Only the BSmControlState setter
        ''' starts or stops it.
        ''' </summary>
        Dim mTime2 As New Timer                                        '渐变颜色滚动时的定时器
        ''' <summary>文字和图标的对其方式，用来解决Image的显示问题
        ''' 默认情况：当没有image时候，文字居中，有image时候，文字靠左
        ''' 设置TextImageRelation = TextImageRelation.ImageAboveText;时候，文字居中，有图标的时候文字在图标下面。
        ''' 不常用，暂时不作修改。</summary>
        Dim mTextImageRelation As TextImageRelation = TextImageRelation.ImageBeforeText
        ''' <summary>控件状态特效的参数</summary>
#Region "控件状态特效的参数"
        ''' <summary>
        ''' Angle in radians, passed through Math.Sin in DrawBackGround so the fill angle moves up
        ''' to 90 degrees either side of BSBGradientAngle. It is set back to 0 when the rotation
        ''' timer stops.
        ''' </summary>
        Dim mAngleValue As Single = 0.0F                                    '旋转颜色渐变中旋转角度的参数
        ''' <summary>背景颜色渐变各状态颜色默认值</summary>
#Region "=================BTN的颜色渐变和状态背景色======================================================================"
        '默认
        Public mBMoRenFirstColor As Color = Color.FromArgb(255, 240, 240, 240) '默认状态第一个颜色
        ''' <summary>
        ''' Fill colors for the Default state. DrawBackGround hands each state's two colors, factor
        ''' array and position array together to GradientColor.
        ''' </summary>
        Public mBMoRenSecondColor As Color = Color.FromArgb(255, 240, 240, 240)  '默认状态第二个颜色
        ''' <summary>
        ''' Seven factors paired with the seven positions below. The two arrays of a state are
        ''' always passed side by side.
        ''' </summary>
        Public mBMoRenFactors As Single() = New Single() {0.0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}   '默认状态颜色比例
        Public mBMoRenPositions As Single() = New Single() {0.0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}   '默认状态颜色分配
        '选中
        Public mBXuanZhongFirstColor As Color = Color.FromArgb(255, 240, 240, 240) '选中状态第一个颜色
        ''' <summary>
        ''' Fill colors and three-entry arrays for the HeightLight state, which mouse entry,
        ''' left-button release and gaining focus produce.
        ''' </summary>
        Public mBXuanZhongSecondColor As Color = Color.FromArgb(255, 240, 240, 240)  '选中状态第二个颜色
        Public mBXuanZhongFactors As Single() = New Single() {0.0F, 0.7F, 1.5F}   '选中状态颜色比例
        Public mBXuanZhongPositions As Single() = New Single() {0.0F, 0.6F, 1.0F}   '选中状态颜色分配
        '按下
        Public mBAnXiaFirstColor As Color = Color.FromArgb(255, 240, 240, 240) '按下状态第一个颜色
        ''' <summary>
        ''' Fill set for the Focused state, which a left-button press or a Space key press produces.
        ''' </summary>
        Public mBAnXiaSecondColor As Color = Color.FromArgb(255, 240, 240, 240)  '按下状态第二个颜色
        Public mBAnXiaFactors As Single() = New Single() {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}   '按下状态颜色比例
        Public mBAnXiaPositions As Single() = New Single() {0.0F, 0.3F, 0.6F, 0.8F, 1.0F}   '按下状态颜色分配
        '禁用
        Public mBJinYongFirstColor As Color = Color.FromArgb(255, 204, 204, 204) '禁用状态第一个颜色
        ''' <summary>
        ''' Used whenever Enabled is False, whatever mControlState holds. The disabled fill also
        ''' ignores the rotation angle.
        ''' </summary>
        Public mBJinYongSecondColor As Color = Color.FromArgb(255, 190, 190, 190)  '禁用状态第二个颜色
        Public mBJinYongFactors As Single() = New Single() {0.0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}   '禁用状态颜色比例
        Public mBJinYongPositions As Single() = New Single() {0.0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F}   '禁用状态颜色分配
        ''' <summary>
        ''' Base angle in degrees for every fill. Enabled fills add 90*Sin(mAngleValue) to it; the
        ''' disabled fill uses it unchanged.
        ''' </summary>
        Public mBGradientAngle As Single = 90.0F  '渐变角度，默认90度
#End Region
        ''' <summary>外框颜色渐变各状态颜色默认值</summary>
#Region "=================BTN的外框颜色状态======================================================================"
        ''' <summary>
        ''' Outline colors, one per state, plus a disabled color that takes priority over the state
        ''' whenever Enabled is False.
        ''' </summary>
        Public mLMoRenColor As Color = Color.FromArgb(255, 240, 240, 240)                                             '默认颜色
        Public mLXuanZhongColor As Color = Color.FromArgb(255, 240, 240, 240)                                         '选中颜色
        Public mLAnXiaColor As Color = Color.FromArgb(255, 240, 240, 240)                                            '按下颜色<!--颜色与渐变背景色完全一致,给人按下的视觉效果-->
        Public mLJinYongColor As Color = Color.FromArgb(255, 150, 150, 150)                                           '禁用颜色
#End Region
        ''' <summary>文字颜色渐变各状态颜色默认值</summary>
#Region "=================BTN的文字颜色状态==================================================================="
        ''' <summary>
        ''' Caption colors. DrawContent picks the color for the current state while enabled and
        ''' mTJinYongColor otherwise.
        ''' </summary>
        Public mTMoRenColor As Color = Color.FromArgb(255, 0, 0, 0)                                               '默认颜色
        Public mTXuanZhongColor As Color = Color.FromArgb(255, 0, 0, 0)                                           '选中颜色
        Public mTAnXiaColor As Color = Color.FromArgb(255, 0, 0, 0)                                               '按下颜色<!--颜色与选中一样-->
        Public mTJinYongColor As Color = Color.FromArgb(255, 85, 85, 85)                                              '禁用颜色
#End Region
#End Region
        ''' <summary>自绘制细节元素</summary>
#Region "自绘制细节元素"
        ''' <summary>
        ''' Solid draws with GDIHelper.DrawPathInnerBorder; any other value goes to
        ''' DrawPathOuterBorderXuXian together with the dash offset.
        ''' </summary>
        Dim mOutLineType As BSLINETYPR = BSLINETYPR.Solid                                              '轮廓的边框默认采用实线
        ''' <summary>
        ''' Passed through CInt before drawing, so fractional widths become whole numbers, for
        ''' example 1.5 becomes 2.
        ''' </summary>
        Dim mOutLineWidth As Single = 1.0F                                                             '外边框宽度默认为1
        ''' <summary>
        ''' Advanced by BeginTime, so while the timer drives it the value cycles from 0 to 29.
        ''' </summary>
        Dim mDottedOff As Single = 0.0F                                                                '虚线动态的起点位置
        Dim mRunDotted As Boolean = False                                                              '是否开启虚线动态显示
        ''' <summary>
        ''' Rounded with CInt for the region, the border and the fill. A value of exactly 0 also
        ''' selects the tighter rectangle variants in DrawBackGround and DrawMinText.
        ''' </summary>
        Dim mCornerRadius As Single = 0.0F                                                             '圆角半径默认为0.0F
        ''' <summary>
        ''' Gap used around the content and between image and text. CalculateRect subtracts it up to
        ''' three times from the width.
        ''' </summary>
        Dim mMargin As Int32 = 4                                                                       '图标和文字的间距
#End Region
        ''' <summary>属性：图标大小</summary>
        Dim mImageSize As Size = New Size(16, 16)
        ''' <summary>属性：样式定义</summary>
        Dim mButtonStyle As BSStylePresets
        ''' <summary>属性：字体，颜色，图标，字体，文字，</summary>
        Dim mFont As Font = New Font("宋体", 9.0F)
        ''' <summary>
        ''' Backing field for BSminText, the bottom-strip caption. It is separate from the Label's
        ''' own Text.
        ''' </summary>
        Dim mText As String = ""

        ''' <summary>
        ''' Dash-animation tick. It adds 1 per 100 ms and wraps at 30, so one full cycle of offsets
        ''' 0 to 29 takes 3 seconds.
        ''' </summary>
        Private Sub BeginTime()
            mDottedOff = mDottedOff + 1                                                                '虚线动态的起始点加1，从变正
            If (mDottedOff = 30.0F) Then                                                              '如果动态的起点加到30
                mDottedOff = 0.0F                                                   '就重新赋值为0
            End If
            Invalidate()
        End Sub

        ''' <summary>
        ''' Rotation tick. It advances only while highlighted, 0.2 rad per 50 ms, and wraps once the
        ''' angle passes 2π: 31 ticks give 6.2, which is not over 6.283, and 32 ticks give 6.4,
        ''' which is, so one sweep takes about 1.6 seconds.
        ''' </summary>
        Private Sub RotateColorTime()
            If (mControlState = EnumControlState.HeightLight) Then
                mAngleValue += 0.2
                If (mAngleValue > 2 * Math.PI) Then                '如果角度大于360就赋值为0重新开始。
                    mAngleValue = 0.0F
                End If
                Invalidate()
            End If
        End Sub
        ''' <summary>
        ''' 重新制定控件的兴趣区域：如果允许的话可以不规则形状
        ''' </summary>
        Private Sub ResetRegion()                                                                     '设置兴趣区域
            ' The region covers the full Size from the origin. The borders drawn in DrawBackGround
            ' are inset by one or two pixels inside it.
            Dim rect As Rectangle = New Rectangle(Point.Empty, Me.Size) '定义一个大小的矩形
            Dim radius As CornerRadius = New CornerRadius(CInt(mCornerRadius))
            Dim roundrect As RoundRectangle = New RoundRectangle(rect, radius)                      '创建圆角对象
            ' The previous Region belongs to this control, so it is disposed before a new one
            ' replaces it; otherwise each resize or paint would leave one behind.
            If Me.Region IsNot Nothing Then                                                   '兴趣区域不为空的话，必须先手动释放，将资源还给OS
                Me.Region.Dispose()
            End If
            ' The Bézier path is only needed to build the Region, so Using releases it right
            ' after.
            Using path As System.Drawing.Drawing2D.GraphicsPath = roundrect.ToGraphicsBezierPath()
                Me.Region = New Region(path)
            End Using
        End Sub
#Region "BS属性定义"
        ''' <summary>
        ''' Only a flag. The rotation timer starts in the state setter at the next change into
        ''' HeightLight, not when this value is set.
        ''' </summary>
        <Description("是否进行渐变颜色旋转")> _
        <Category("custom")> _
        Public Property BSRotateColor As Boolean
            Get
                Return mRotateColor
            End Get
            Set(value As Boolean)
                mRotateColor = value
            End Set
        End Property
        <Description("控件处于状态")> _
        <Category("custom")> _
        <Browsable(False)> _
        Private Property BSmControlState As EnumControlState
            Get
                Return mControlState
            End Get
            Set(value As EnumControlState)
                mControlState = value
                If (mControlState = EnumControlState.HeightLight) Then
                    If mRotateColor = True Then mTime2.Start()
                Else
                    ' The reset only happens when the timer was running. Because stopping always
                    ' sets the angle back to 0, the angle stays 0 outside HeightLight.
                    If mTime2.Enabled Then
                        mTime2.Stop()
                        mAngleValue = 0.0F
                    End If
                End If

            End Set
        End Property

#Region "属性：背景色"
#Region "background"
        ''' <summary>
        ''' The background setters below all store the value and call Invalidate, so a designer
        ''' change repaints at once.
        ''' </summary>
        <Description("背景默认颜色")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Property BSBMoRenFirstColor As Color                                                        '默认状态第一个颜色
            Get
                Return mBMoRenFirstColor
            End Get
            Set(value As Color)
                mBMoRenFirstColor = value
                Invalidate()
            End Set
        End Property

        <Description("背景默认颜色")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Property BSBMoRenSecondColor As Color                                                        '默认状态第二个颜色
            Get
                Return mBMoRenSecondColor
            End Get
            Set(value As Color)
                mBMoRenSecondColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The getter returns the stored array itself. Editing its elements changes what the next
        ''' paint uses, but only assigning a new array through the setter calls Invalidate.
        ''' </summary>
        <Description("背景默认颜色")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Property BSBMoRenFactors As Single()                                                    '默认状态颜色比例
            Get
                Return mBMoRenFactors
            End Get
            Set(value As Single())
                mBMoRenFactors = value
                Invalidate()
            End Set
        End Property

        <Description("背景默认颜色")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Property BSBMoRenPositions As Single()                                               '默认状态颜色分配
            Get
                Return mBMoRenPositions
            End Get
            Set(value As Single())
                mBMoRenPositions = value
                Invalidate()
            End Set
        End Property

        <Description("背景选中颜色")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Property BSBXuanZhongFirstColor As Color                                                        '选中状态第一个颜色
            Get
                Return mBXuanZhongFirstColor
            End Get
            Set(value As Color)
                mBXuanZhongFirstColor = value
                Invalidate()
            End Set
        End Property

        <Description("背景选中颜色")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Property BSBXuanZhongSecondColor As Color                                                        '选中状态第二个颜色
            Get
                Return mBXuanZhongSecondColor
            End Get
            Set(value As Color)
                mBXuanZhongSecondColor = value
                Invalidate()
            End Set
        End Property

        <Description("背景选中颜色")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Property BSBXuanZhongFactors As Single()                                                    '选中状态颜色比例
            Get
                Return mBXuanZhongFactors
            End Get
            Set(value As Single())
                mBXuanZhongFactors = value
                Invalidate()
            End Set
        End Property

        <Description("背景选中颜色")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Property BSBXuanZhongPositions As Single()                                               '选中状态颜色分配
            Get
                Return mBXuanZhongPositions
            End Get
            Set(value As Single())
                mBXuanZhongPositions = value
                Invalidate()
            End Set
        End Property

        <Description("背景按下颜色")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Property BSBAnXiaFirstColor As Color                                                        '按下状态第一个颜色
            Get
                Return mBAnXiaFirstColor
            End Get
            Set(value As Color)
                mBAnXiaFirstColor = value
                Invalidate()
            End Set
        End Property

        <Description("背景按下颜色")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Property BSBAnXiaSecondColor As Color                                                        '按下状态第二个颜色
            Get
                Return mBAnXiaSecondColor
            End Get
            Set(value As Color)
                mBAnXiaSecondColor = value
                Invalidate()
            End Set
        End Property

        <Description("背景按下颜色")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Property BSBAnXiaFactors As Single()                                                    '按下状态颜色比例
            Get
                Return mBAnXiaFactors
            End Get
            Set(value As Single())
                mBAnXiaFactors = value
                Invalidate()
            End Set
        End Property
        <Description("背景按下颜色")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Property BSBAnXiaPositions As Single()                                               '按下状态颜色分配
            Get
                Return mBAnXiaPositions
            End Get
            Set(value As Single())
                mBAnXiaPositions = value
                Invalidate()
            End Set
        End Property
        <Description("背景禁用颜色")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Property BSBJinYongFirstColor As Color                                                        '禁用状态第一个颜色
            Get
                Return mBJinYongFirstColor
            End Get
            Set(value As Color)
                mBJinYongFirstColor = value
                Invalidate()
            End Set
        End Property

        <Description("背景禁用颜色")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Property BSBJinYongSecondColor As Color                                                        '禁用状态第二个颜色
            Get
                Return mBJinYongSecondColor
            End Get
            Set(value As Color)
                mBJinYongSecondColor = value
                Invalidate()
            End Set
        End Property

        <Description("背景禁用颜色")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Property BSBJinYongFactors As Single()                                                    '禁用状态颜色比例
            Get
                Return mBJinYongFactors
            End Get
            Set(value As Single())
                mBJinYongFactors = value
                Invalidate()
            End Set
        End Property

        <Description("背景禁用颜色")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Property BSBJinYongPositions As Single()                                               '禁用状态颜色分配
            Get
                Return mBJinYongPositions
            End Get
            Set(value As Single())
                mBJinYongPositions = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Only the base angle. Enabled states add the rotation swing to it at paint time.
        ''' </summary>
        <Description("背景渐变角度")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Property BSBGradientAngle As Single                                                   '渐变角度
            Get
                Return mBGradientAngle
            End Get
            Set(value As Single)
                mBGradientAngle = value
                Invalidate()
            End Set
        End Property
#End Region
#Region "line"
        ''' <summary>
        ''' Outline colors are chosen in DrawBackGround by state, and the disabled color overrides
        ''' the state whenever Enabled is False.
        ''' </summary>
        <Description("外框线条默认颜色")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Property BSLMoRenColor As Color                                               '默认线条颜色
            Get
                Return mLMoRenColor
            End Get
            Set(value As Color)
                mLMoRenColor = value
                Invalidate()
            End Set
        End Property

        <Description("外框线条选中颜色")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Property BSLXuanZhongColor As Color                                               '选中线条颜色
            Get
                Return mLXuanZhongColor
            End Get
            Set(value As Color)
                mLXuanZhongColor = value
                Invalidate()
            End Set
        End Property

        <Description("外框线条按下颜色")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Property BSLAnXiaColor As Color                                               '按下线条颜色
            Get
                Return mLAnXiaColor
            End Get
            Set(value As Color)
                mLAnXiaColor = value
                Invalidate()
            End Set
        End Property
        <Description("外框线条禁用颜色")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Property BSLJinYongColor As Color                                               '禁用线条颜色
            Get
                Return mLJinYongColor
            End Get
            Set(value As Color)
                mLJinYongColor = value
                Invalidate()
            End Set
        End Property
#End Region
#Region "font"
        ''' <summary>
        ''' The Default-state caption color, used for both the image and no-image layouts while
        ''' enabled.
        ''' </summary>
        <Description("字体默认颜色")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Property BSTMoRenColor As Color                                               '默认字体颜色
            Get
                Return mTMoRenColor
            End Get
            Set(value As Color)
                mTMoRenColor = value
                Invalidate()
            End Set
        End Property

        <Description("字体选中颜色")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Property BSTXuanZhongColor As Color                                               '选中字体颜色
            Get
                Return mTXuanZhongColor
            End Get
            Set(value As Color)
                mTXuanZhongColor = value
                Invalidate()
            End Set
        End Property

        <Description("字体按下颜色")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Property BSTAnXiaColor As Color                                               '按下字体颜色
            Get
                Return mTAnXiaColor
            End Get
            Set(value As Color)
                mTAnXiaColor = value
                Invalidate()
            End Set
        End Property

        <Description("字体禁用颜色")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Property BSTJinYongColor As Color                                               '禁用字体颜色
            Get
                Return mTJinYongColor
            End Get
            Set(value As Color)
                mTJinYongColor = value
                Invalidate()
            End Set
        End Property
#End Region

#End Region
        ''' <summary>
        ''' Switching away from Solid makes DrawBackGround use the dashed drawing call with
        ''' BSDottedOff.
        ''' </summary>
        <Description("外框线条类型")> _
        <Category("custom")> _
        Public Property BSOutLineType As BSLINETYPR
            Get
                Return mOutLineType
            End Get
            Set(value As BSLINETYPR)
                mOutLineType = value
                Invalidate()
            End Set
        End Property
        <Description("外框线条宽度")> _
        <Category("custom")> _
        Public Property BSOutLineWidth As Single
            Get
                Return mOutLineWidth
            End Get
            Set(value As Single)
                mOutLineWidth = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Hidden from the property grid. The dash timer writes the field directly, not through
        ''' this setter.
        ''' </summary>
        <Description("虚线动态的起点位置")> _
        <Category("custom")> _
        <Browsable(False)> _
        Public Property BSDottedOff As Single
            Get
                Return mDottedOff
            End Get
            Set(value As Single)
                mDottedOff = value
                Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' Copying the flag into mTime.Enabled starts or stops the dash ticks. Turning it off
        ''' leaves the dash offset where it stopped rather than resetting it.
        ''' </summary>
        <Description("是否开启动态的虚线显示")> _
        <Category("custom")> _
        Public Property BSRunDotted As Boolean
            Get
                Return mRunDotted
            End Get
            Set(value As Boolean)
                mRunDotted = value
                mTime.Enabled = mRunDotted                              '定时器的Enable属性和旋转一致
                Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' Only invalidates. OnPaint calls ResetRegion on every paint, so the clipping region
        ''' follows the new radius at the next paint.
        ''' </summary>
        <Description("圆角半径")> _
        <Category("custom")> _
        Public Property BSCornerRadius As Single
            Get
                Return mCornerRadius
            End Get
            Set(value As Single)
                mCornerRadius = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Changes both the no-image text inset and the image-to-text spacing computed in
        ''' CalculateRect.
        ''' </summary>
        <Description("图标与文字间距")> _
        <Category("custom")> _
        Public Property BSMargin As Integer
            Get
                Return mMargin
            End Get
            Set(value As Integer)
                mMargin = value
                Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' CalculateRect sizes imageRect from this value, and DrawContent scales the image into
        ''' that rectangle whatever its own pixel size.
        ''' </summary>
        <Description("图标大小")> _
        <Category("custom")> _
        Public Property BSImageSize As Size
            Get
                Return mImageSize
            End Get
            Set(value As Size)
                mImageSize = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Shadows the base Image so that assigning an image also repaints; the value itself is
        ''' still stored in the base Label.
        ''' </summary>
        <Description("图标")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Shadows Property Image As Image
            Get
                Return MyBase.Image
            End Get
            Set(value As Image)
                MyBase.Image = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Shadows the base Enabled so that toggling it repaints. Painting then switches to the
        ''' disabled fill, outline and text colors.
        ''' </summary>
        <Description("指示是否已启用该控件")> _
        <Category("custom")> _
        <Browsable(True)> _
        Public Shadows Property Enabled As Boolean
            Get
                Return MyBase.Enabled
            End Get
            Set(value As Boolean)
                MyBase.Enabled = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Read by CalculateRect only when an image is set. Without an image the text gets the
        ''' margin-inset rectangle whatever this value is.
        ''' </summary>
        <Description("文字和图标的对其方式")> _
        <Category("custom")> _
        <Browsable(True)> _
        <DefaultValue(GetType(TextImageRelation), "ImageBeforeText")> _
        Public Property TextImageRelation As TextImageRelation
            Get
                Return mTextImageRelation
            End Get
            Set(value As TextImageRelation)
                mTextImageRelation = value
                Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' Read-only and hidden because caption colors come from the state color fields. The base
        ''' ForeColor only serves as the starting value before the state switch in DrawContent.
        ''' </summary>
        <Browsable(False)> _
        Public Shadows ReadOnly Property ForeColor As Color
            Get
                Return MyBase.ForeColor
            End Get
        End Property
        ''' <summary>
        ''' MiddleLeft also makes DrawContent shift image and text to the left margin. Without an
        ''' image the value is passed to GetFormatFlags.
        ''' </summary>
        <Browsable(True)> _
        Public Shadows Property TextAlign As ContentAlignment
            Get
                Return MyBase.TextAlign
            End Get
            Set(value As ContentAlignment)
                MyBase.TextAlign = value
                Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' Read-only and hidden; the custom drawing positions the image through CalculateRect.
        ''' </summary>
        <Browsable(False)> _
        Public Shadows ReadOnly Property ImageAlign As ContentAlignment
            Get
                Return MyBase.ImageAlign
            End Get
        End Property
#End Region
        Public Sub New()
            MyBase.New()
            ' UserPaint together with the double-buffer styles lets OnPaint draw the whole control
            ' off-screen and avoid flicker during the timer-driven repaints.
            Me.SetStyle(ControlStyles.UserPaint, True)
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
            Me.SetStyle(ControlStyles.DoubleBuffer, True)
            Me.SetStyle(ControlStyles.ResizeRedraw, True)
            ' This style must be set before BackColor becomes Transparent, because Control rejects
            ' a transparent BackColor unless the control supports it.
            Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            Me.BackColor = Color.Transparent
            mControlState = EnumControlState.Default
            mTextImageRelation = TextImageRelation.ImageBeforeText
            ' AutoSize is turned off first so the fixed 110 x 40 size below is not replaced by a
            ' size fitted to the text.
            Me.AutoSize = False
            Me.Size = New Size(110, 40)                                                               '设置控件尺寸：宽度和高度
            Me.TextAlign = ContentAlignment.MiddleLeft                                                '文字靠左对齐
            ' Builds the rounded region for the initial size before any paint or resize happens.
            ResetRegion()
            Me.Cursor = Cursors.Default                                                               '鼠标光标模式，这儿选择默认DEFAULT
            ' Both timers are only configured here. BSRunDotted starts the dash timer, and the
            ' state setter starts the rotation timer.
            mTime.Interval = 100                                                                      '虚线动态的定时器，100ms计时
            AddHandler mTime.Tick, AddressOf BeginTime                                                    '每100ms执行一次

            mTime2.Interval = 50
            AddHandler mTime2.Tick, AddressOf RotateColorTime
        End Sub

#Region "自定义label之按钮状态"

        ''' <summary>
        ''' 鼠标进入控件范围
        ''' </summary>
        ''' <param name="e"></param>
        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            ' Mouse cycle: enter gives HeightLight, left press gives Focused, left release gives
            ' HeightLight again, and leave gives Default.
            MyBase.OnMouseEnter(e)                                                                       '默认调用父类方法
            '修改控件状态
            BSmControlState = EnumControlState.HeightLight                                             '默认处于高亮显示状态
            Invalidate()
        End Sub

        ''' <summary>
        ''' 鼠标按下
        ''' </summary>
        ''' <param name="e"></param>
        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            ' Only the left button changes the state. Other buttons still raise the base MouseDown
            ' event.
            If (e.Button = MouseButtons.Left) Then
                BSmControlState = EnumControlState.Focused                                             '默认处于按下状态
                Invalidate()
            End If
        End Sub

        ''' <summary>
        ''' 鼠标离开
        ''' </summary>
        ''' <param name="e"></param>
        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            MyBase.OnMouseLeave(e)
            BSmControlState = EnumControlState.Default                                             '默认处于普通状态
            Invalidate()
        End Sub

        ''' <summary>
        ''' 鼠标弹起
        ''' </summary>
        ''' <param name="e"></param>
        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If (e.Button = MouseButtons.Left) Then
                ' Releasing the left button returns to HeightLight because the pointer is still
                ' over the control.
                BSmControlState = EnumControlState.HeightLight                                             '默认处于高亮状态
                Invalidate()
            End If
        End Sub

        ''' <summary>
        ''' 空格键按下
        ''' </summary>
        ''' <param name="e"></param>
        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            ' Space press shows the Focused state, just like a left-button press.
            If (e.KeyCode = Keys.Space) Then
                BSmControlState = EnumControlState.Focused                                             '默认处于按下状态
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
            MyBase.OnKeyUp(e)                                                                     '默认调用父类方法
            ' Space release returns to Default, unlike a mouse release, and raises Click by
            ' passing the key arguments on as the event arguments.
            If (e.KeyCode = Keys.Space) Then
                BSmControlState = EnumControlState.Default                                             '默认处于普通状态
                Invalidate()
                Me.OnClick(e)
            End If
        End Sub

        ''' <summary>
        ''' 当控件获得焦点时，不管鼠标是否在控件上都改变控件的状态
        ''' </summary>
        ''' <param name="e"></param>
        Protected Overrides Sub OnGotFocus(ByVal e As EventArgs)
            ' Gaining focus highlights the control even when the pointer is elsewhere, and with
            ' BSRotateColor on it also starts the rotation timer.
            MyBase.OnGotFocus(e)
            BSmControlState = EnumControlState.HeightLight                                             '默认处于高亮状态
            Invalidate()
        End Sub

        ''' <summary>
        ''' 失去焦点时，按钮处于普通状态
        ''' </summary>
        ''' <param name="e"></param>
        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            MyBase.OnLostFocus(e)                                                                       '默认调用父类方法
            ' Losing focus goes to Default, which also stops the rotation timer and resets the
            ' angle.
            BSmControlState = EnumControlState.Default                                             '默认处于普通状态
            Invalidate()
        End Sub

        ''' <summary>
        ''' 控件大小发生改变时，兴趣区域发生改变
        ''' </summary>
        ''' <param name="e"></param>
        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            ' Rebuilds the clipping region from the new Size. The ResizeRedraw style already
            ' schedules the repaint.
            MyBase.OnResize(e)
            ResetRegion()
        End Sub

        ''' <summary>
        ''' 创建控件的时候，重设兴趣区域
        ''' </summary>
        Protected Overrides Sub OnCreateControl()
            ' Rebuilds the region once the handle exists, using the size in effect at that moment.
            MyBase.OnCreateControl()
            ResetRegion()
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            ' Both timers are owned by this control and are released only on an explicit Dispose,
            ' not during finalization.
            If disposing Then
                mTime.Dispose()
                mTime2.Dispose()
            End If
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>
        ''' None returns early and leaves every other property unchanged; any other preset
        ''' overwrites the matching properties.
        ''' </summary>
        <Description("Label样式")> _
        <Category("custom")> _
        Public Property BSLabelStyle As BSStylePresets
            Get
                Return mButtonStyle
            End Get
            Set(value As BSStylePresets)
                mButtonStyle = value
                If (mButtonStyle = BSStylePresets.None) Then
                    Return
                End If
                Dim selected As BSStylePresetValue = New BSStylePresetValue(mButtonStyle)                      '获得对象：通过调用构造方法实现对象
                Dim BSStylePresetValueType As Type = GetType(BSStylePresetValue)                               '反射：分析BSStylePresetValue的结构
                Dim BSButtonType As Type = GetType(BSLabel)                                              '反射：分析BSLabel的结构
                ' Matching is by property name only. Each match is written through BSLabel's own
                ' property setter, so every copied value also goes through Invalidate.
                Dim pys1 As System.Reflection.PropertyInfo() = selected.GetType().GetProperties()
                '遍历所有的属性
                For Each pyss1 As System.Reflection.PropertyInfo In pys1
                    '对BSStylePresetValue和BSLabel的所有属性进行修改
                    Dim pys0 As System.Reflection.PropertyInfo() = Me.GetType().GetProperties()
                    ' 使用反射来转换属性值
                    For Each pyss0 As System.Reflection.PropertyInfo In pys0
                        If (pyss1.Name.Equals(pyss0.Name)) Then
                            ' The value is read from the preset through its type and written to
                            ' this control through BSLabel's property of the same name.
                            BSButtonType.GetProperty(pyss0.Name).SetValue(Me, BSStylePresetValueType.GetProperty(pyss1.Name).GetValue(selected, Nothing), Nothing)
                        End If
                    Next
                Next
                Invalidate()
            End Set
        End Property
#Region "绘制"
        ''' <summary>计算图标的显示位置，和文字的位置
        ''' </summary>
        ''' <param name="imageRect"></param>图标的显示位置
        ''' <param name="textRect"></param>文字的显示位置
        Private Sub CalculateRect(ByRef imageRect As Rectangle, ByRef textRect As Rectangle)
            ' Both rectangles start Empty, so without an image imageRect stays empty at (0,0,0,0).
            imageRect = Rectangle.Empty
            textRect = Rectangle.Empty
            '如果没有设置图标直接绘制文字
            If Me.Image Is Nothing Then
                ' With no image the text fills the control minus one margin on every side, for
                ' example (4, 4, 102, 32) for the default 110 x 40 size.
                textRect = New Rectangle(mMargin, mMargin, Width - mMargin * 2, Height - mMargin * 2)
            Else
                ' Only the measured width is used. Height always comes from the control and
                ' margins.
                Dim textsize As Size = TextRenderer.MeasureText(Me.Text, Font)
                Dim maxTextWidth As Integer = Width - mImageSize.Width - mMargin * 3
                ' The text width is capped at what is left after the image and three margins: 110
                ' - 16 - 12 = 82. A measured width of 40 stays 40, and one of 120 becomes 82.
                Dim textWidth As Integer = If(textsize.Width >= maxTextWidth, maxTextWidth, textsize.Width)

                ' Width of the image, the gap and the text together, used to center that pair. For
                ' 16 + 4 + 40 it is 60.
                Dim allWidth As Integer = mMargin + mImageSize.Width + textWidth

                Select Case TextImageRelation
                    Case TextImageRelation.Overlay
                        ' Overlay puts the image at the left margin, vertically centered, while
                        ' the text uses nearly the whole control on top of it.
                        imageRect = New Rectangle(mMargin, CInt((Height - mImageSize.Height) / 2), mImageSize.Width,
                            mImageSize.Height)
                        textRect = New Rectangle(mMargin, mMargin, Width - mMargin * 2, Height)
                        Exit Select
                    Case TextImageRelation.ImageAboveText
                        ' Image centered at the top: X = (110 - 16) / 2 = 47 and Y = 4. The text
                        ' starts at the image's bottom, Y = 20, with height 40 - 20 - 4 = 16.
                        imageRect = New Rectangle(CInt((Width - mImageSize.Width) / 2), mMargin, mImageSize.Width,
                            mImageSize.Height)
                        textRect = New Rectangle(mMargin, imageRect.Bottom, Width - mMargin * 2,
                            Height - imageRect.Bottom - mMargin)
                        Exit Select
                    Case TextImageRelation.ImageBeforeText
                        ' With allWidth 60 the pair is centered: the image sits at X = (110 - 60)
                        ' / 2 = 25, Y = (40 - 16) / 2 = 12, and the text at X = 25 + 16 + 4 = 45
                        ' with width 40.
                        imageRect = New Rectangle(CInt((Width - allWidth) / 2), CInt((Height - mImageSize.Height) / 2),
                            mImageSize.Width, mImageSize.Height)
                        textRect = New Rectangle(imageRect.Right + mMargin, mMargin, textWidth,
                            Height - mMargin * 2)
                        Exit Select
                    Case TextImageRelation.TextAboveImage
                        ' The icon sits one margin above the bottom: Y = 40 - 16 - 4 = 20. The
                        ' text height is 20 - 4 = 16, which ends it at the icon's top.
                        imageRect = New Rectangle(CInt((Width - mImageSize.Width) / 2), Height - mImageSize.Height - mMargin,
                            mImageSize.Width, mImageSize.Height)
                        textRect = New Rectangle(mMargin, mMargin, Width - mMargin * 2, imageRect.Y - mMargin)
                        Exit Select
                    Case TextImageRelation.TextBeforeImage
                        ' The order is swapped around the same center. The text starts at X = 25
                        ' and the image ends at (110 + 60) / 2 = 85, so it starts at X = 69.
                        imageRect = New Rectangle(CInt((Width + allWidth) / 2 - mImageSize.Width),
                            CInt((Height - mImageSize.Height) / 2), mImageSize.Width, mImageSize.Height)
                        textRect = New Rectangle(CInt((Width - allWidth) / 2), mMargin, textWidth, Height - mMargin * 2)
                        Exit Select
                End Select

                ' Mirrors each rectangle about the control's width. An image spanning 25 to 41
                ' moves to X = 110 - 41 = 69.
                If Me.RightToLeft = RightToLeft.Yes Then
                    imageRect.X = Width - imageRect.Right
                    textRect.X = Width - textRect.Right
                End If
            End If
        End Sub

        ''' <summary>
        ''' Works on the rectangles from CalculateRect, then draws the image and the caption in the
        ''' color for the current state.
        ''' </summary>
        Private Sub DrawContent(g As Graphics)
            GDIHelper.InitializeGraphics(g)
            Dim imageRect As Rectangle, textRect As Rectangle

            CalculateRect(imageRect, textRect)
            ' Lifts the content to make room for the bottom strip. With BSminHight 15, CInt(-7.5 +
            ' 2) = CInt(-5.5) = -6, because CInt rounds halves to even.
            If (BSminTxetOn = True) Then                '如果最下方小字体设置为开启状态，就将文本和图片的显示位置向上移动，所谓向上就是y轴方向的坐标往小处歪，和windows坐标是一致的，从上往下1，2，3，4
                imageRect.Offset(0, CInt(-(BSminHight / 2) + 2))
                textRect.Offset(0, CInt(-(BSminHight / 2) + 2))
            End If
            ' Moves both rectangles so the image starts at the margin. For the ImageBeforeText
            ' example, p0 = 25 and the shift is -21, so the image goes to X = 4 and the text to X
            ' = 24. Without an image p0 is 0, so the text moves right by one margin.
            If (TextAlign = ContentAlignment.MiddleLeft) Then      '控件状态特殊效果之按钮的文字靠左对齐，将两个移动回控件左边界
                Dim p0 As Integer = imageRect.X
                imageRect.Offset(-p0 + mMargin, 0)
                textRect.Offset(-p0 + mMargin, 0)
            End If

            If Me.Image IsNot Nothing Then
                ' The whole image is drawn, scaled to BSImageSize.
                g.DrawImage(Me.Image, imageRect)
                ' The color starts from the base ForeColor, and the state switch replaces it for
                ' each of the three handled states. When disabled, every branch gives
                ' mTJinYongColor.
                Dim textColor = If(Me.Enabled, Me.ForeColor, mTJinYongColor)
                Select Case mControlState
                    Case EnumControlState.Default
                        textColor = If(Me.Enabled, mTMoRenColor, mTJinYongColor)
                        Exit Select
                    Case EnumControlState.HeightLight
                        textColor = If(Me.Enabled, mTXuanZhongColor, mTJinYongColor)
                        Exit Select
                    Case EnumControlState.Focused
                        textColor = If(Me.Enabled, mTAnXiaColor, mTJinYongColor)
                        Exit Select
                End Select
                ' With an image the caption is always centered in textRect, whatever TextAlign
                ' says.
                TextRenderer.DrawText(g, Me.Text, Font, textRect, textColor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)
            Else
                Dim textColor = If(Me.Enabled, Me.ForeColor, mTJinYongColor)
                Select Case mControlState
                    Case EnumControlState.Default
                        textColor = If(Me.Enabled, mTMoRenColor, mTJinYongColor)
                        Exit Select
                    Case EnumControlState.HeightLight
                        textColor = If(Me.Enabled, mTXuanZhongColor, mTJinYongColor)
                        Exit Select
                    Case EnumControlState.Focused
                        textColor = If(Me.Enabled, mTAnXiaColor, mTJinYongColor)
                        Exit Select
                End Select
                ' Without an image the alignment comes from TextAlign through GetFormatFlags,
                ' which also adds the ellipsis for text that is too long.
                TextRenderer.DrawText(g, Me.Text, Font, textRect, textColor, GetFormatFlags(Me.TextAlign))
            End If
        End Sub

        ''' <summary>
        ''' The drawing order sets the layering: base painting, background, the fill and border, the
        ''' content, and the bottom strip on top.
        ''' </summary>
        Protected Overrides Sub OnPaint(e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            MyBase.OnPaintBackground(e)
            ' Rebuilding the region on every paint is what makes a change to BSCornerRadius, which
            ' only invalidates, reshape the control.
            ResetRegion()
            DrawBackGround(e.Graphics)
            DrawContent(e.Graphics)
            DrawMinText(e.Graphics)
        End Sub

        ''' <summary>
        ''' Builds two nested rounded rectangles: the outer one for the border and the inner one,
        ''' one pixel smaller on each side, for the fill.
        ''' </summary>
        Private Sub DrawBackGround(g As Graphics)
            GDIHelper.InitializeGraphics(g)
            Dim roundrect As RoundRectangle
            Dim fillrect As RoundRectangle
            ' With no radius the border rectangle is (0, 0, 109, 39) and the fill is (1, 1, 107,
            ' 37) for 110 x 40. With a radius both move in by one more pixel: (1, 1, 108, 38) and
            ' (2, 2, 106, 36).
            If (mCornerRadius = 0.0F) Then
                Dim rect As Rectangle = New Rectangle(0, 0, Me.Width - 1, Me.Height - 1)
                roundrect = New RoundRectangle(rect, New CornerRadius(CInt(mCornerRadius)))                 '创建圆角对象
                Dim fillRect2 As Rectangle = New Rectangle(1, 1, Me.Width - 3, Me.Height - 3)             '创建新的圆角对象
                fillrect = New RoundRectangle(fillRect2, New CornerRadius(CInt(mCornerRadius)))
            Else
                Dim rect As Rectangle = New Rectangle(1, 1, Me.Width - 2, Me.Height - 2)
                roundrect = New RoundRectangle(rect, New CornerRadius(CInt(mCornerRadius)))                 '创建圆角对象
                Dim fillRect2 As Rectangle = New Rectangle(2, 2, Me.Width - 4, Me.Height - 4)             '创建新的圆角对象
                fillrect = New RoundRectangle(fillRect2, New CornerRadius(CInt(mCornerRadius)))
            End If

            If (Me.Enabled = True) Then
                Select Case mControlState
                    Case EnumControlState.Default
                        ' In the Default state a Flat FlatStyle skips both the fill and the
                        ' border, leaving only what the base background painting produced.
                        If FlatStyle <> FlatStyle.[Flat] Then
                            ' Fill angle is the base plus 90*Sin(angle): 90 at rest, and about 180
                            ' when the rotation reaches about π/2 after 8 ticks.
                            GDIHelper.FillRectangle(g, fillrect, New GradientColor(mBMoRenFirstColor, mBMoRenSecondColor, mBMoRenFactors, mBMoRenPositions), CSng(mBGradientAngle + 90 * Math.Sin(mAngleValue))) '默认状态下：对按钮填充颜色
                            If BSOutLineType = BSLINETYPR.Solid Then GDIHelper.DrawPathInnerBorder(g, roundrect, mLMoRenColor, CInt(BSOutLineWidth)) Else GDIHelper.DrawPathOuterBorderXuXian(g, roundrect, mLMoRenColor, CInt(BSOutLineWidth), BSDottedOff)
                        End If
                        Exit Select
                    Case EnumControlState.HeightLight
                        GDIHelper.FillRectangle(g, fillrect, New GradientColor(mBXuanZhongFirstColor, mBXuanZhongSecondColor, mBXuanZhongFactors, mBXuanZhongPositions), CSng(mBGradientAngle + 90 * Math.Sin(mAngleValue)))
                        If BSOutLineType = BSLINETYPR.Solid Then GDIHelper.DrawPathInnerBorder(g, roundrect, mLXuanZhongColor, CInt(BSOutLineWidth)) Else GDIHelper.DrawPathOuterBorderXuXian(g, roundrect, mLXuanZhongColor, CInt(BSOutLineWidth), BSDottedOff)
                        Exit Select
                    Case EnumControlState.Focused
                        GDIHelper.FillRectangle(g, fillrect, New GradientColor(mBAnXiaFirstColor, mBAnXiaSecondColor, mBAnXiaFactors, mBAnXiaPositions), CSng(mBGradientAngle + 90 * Math.Sin(mAngleValue)))
                        If BSOutLineType = BSLINETYPR.Solid Then GDIHelper.DrawPathInnerBorder(g, roundrect, mLAnXiaColor, CInt(BSOutLineWidth)) Else GDIHelper.DrawPathOuterBorderXuXian(g, roundrect, mLAnXiaColor, CInt(BSOutLineWidth), BSDottedOff)
                        Exit Select
                    ' Any other state value draws no fill or border.
                    Case Else
                        Exit Select
                End Select
            Else
                ' The disabled fill uses the fixed base angle, and its border follows
                ' BSOutLineType like the enabled states.
                GDIHelper.FillRectangle(g, fillrect, New GradientColor(mBJinYongFirstColor, mBJinYongSecondColor, mBJinYongFactors, mBJinYongPositions), mBGradientAngle)
                If BSOutLineType = BSLINETYPR.Solid Then GDIHelper.DrawPathInnerBorder(g, roundrect, mLJinYongColor, CInt(BSOutLineWidth)) Else GDIHelper.DrawPathOuterBorderXuXian(g, roundrect, mLJinYongColor, CInt(BSOutLineWidth), BSDottedOff)
            End If
        End Sub

#Region "是否开匀最下方小字体文字"
        ''' <summary>
        ''' State of the optional bottom strip. BSminTxetOn turns on both the strip and the upward
        ''' shift in DrawContent.
        ''' </summary>
        Private mminTxetOn As Boolean = False
        Private mminTextcolor As Color = Color.FromArgb(255, 255, 255, 255)
        Private mminbackcolor As Color = Color.FromArgb(255, 255, 255, 255)
        Private mminHight As Integer = 15
        Private mminTextAlign As ContentAlignment = ContentAlignment.MiddleLeft

        ''' <summary>
        ''' Turning this on changes two things at once: DrawMinText paints the strip, and
        ''' DrawContent raises the image and text by about half the strip height.
        ''' </summary>
        <Category("custom")> _
        <Browsable(True)> _
        <Description("是否开启显示底部小文字")> _
        Public Property BSminTxetOn() As Boolean
            Get
                Return mminTxetOn
            End Get
            Set(v As Boolean)
                mminTxetOn = v
                Invalidate()
            End Set
        End Property
        '如果最下方小字体设置为开启状态，就将文本和图片的显示位置向上移动，所谓向上就是y轴方向的坐标往小处歪，和windows坐标是一致的，从上往下1，2，3，4
        <Category("custom")> _
        <Browsable(True)> _
        <Description("小字体显示文本")> _
        Public Property BSminText As String
            Get
                Return mText
            End Get
            Set(v As String)
                mText = v
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' The strip font is backed by mFont, so it is independent of the control's Font.
        ''' </summary>
        <Category("custom")> _
        <Browsable(True)> _
        <Description("小字体的字体样式")> _
        Public Property BSminFont As Font
            Get
                Return mFont
            End Get
            Set(v As Font)
                mFont = v
                Invalidate()
            End Set
        End Property

        <Category("custom")> _
        <Browsable(True)> _
        <Description("小字体的字体颜色")> _
        Public Property BSminTextcolor As Color
            Get
                Return mminTextcolor
            End Get
            Set(v As Color)
                mminTextcolor = v
                Invalidate()
            End Set
        End Property

        <Category("custom")> _
        <Browsable(True)> _
        <Description("底部字体背景颜色")> _
        Public Property BSminbackcolor As Color
            Get
                Return mminbackcolor
            End Get
            Set(v As Color)
                mminbackcolor = v
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' Used for the strip height in DrawMinText and for the content offset in DrawContent, so
        ''' both follow a change.
        ''' </summary>
        <Category("custom")> _
        <Browsable(True)> _
        <Description("底部小字体背景高度")> _
        Public Property BSminHight As Integer
            Get
                Return mminHight
            End Get
            Set(v As Integer)
                mminHight = v
                Invalidate()
            End Set
        End Property

        <Category("custom")> _
        <Browsable(True)> _
        <Description("字体对齐方式")> _
        Public Property BSminTextAlign As ContentAlignment
            Get
                Return mminTextAlign
            End Get
            Set(value As ContentAlignment)
                mminTextAlign = value
                Invalidate()
            End Set
        End Property


        ''' <summary>
        ''' The strip starts at Height - BSminHight. For 110 x 40 with height 15 and no radius the
        ''' rectangle is (1, 25, 108, 13); with a radius it is (1, 25, 107, 12).
        ''' </summary>
        Private Sub DrawMinText(g As Graphics)
            If (BSminTxetOn = True) Then
                GDIHelper.InitializeGraphics(g)
                Dim rect As Rectangle
                Dim fillrect As RoundRectangle
                If (mCornerRadius = 0.0F) Then
                    rect = New Rectangle(1, Me.Height - BSminHight, Me.Width - 2, BSminHight - 2)                '创建一个矩形
                Else
                    rect = New Rectangle(1, Me.Height - BSminHight, Me.Width - 3, BSminHight - 3)                '创建一个矩形
                End If
                fillrect = New RoundRectangle(rect, New CornerRadius(CInt(mCornerRadius)))                 '创建圆角对象
                ' Both colors are the same, so the strip shows a single color. The one-element
                ' arrays are passed along with them.
                Dim grcolor1 As GradientColor = New GradientColor(BSminbackcolor, BSminbackcolor, New Single(0) {}, New Single(0) {})
                GDIHelper.FillRectangleButtonEXB1(g, fillrect, grcolor1)
                ' The small text is drawn into the same rectangle as the strip, aligned through
                ' GetFormatFlags with BSminTextAlign.
                TextRenderer.DrawText(g, BSminText, BSminFont, rect, BSminTextcolor, GetFormatFlags(BSminTextAlign))

            End If
        End Sub

#End Region
#End Region
#End Region

#Region "获得对其方式"
        ''' <summary>
        ''' Maps a ContentAlignment onto TextRenderer flags, always including EndEllipsis.
        ''' TextFormatFlags.Default is zero, so OR-ing it in adds nothing, and TopLeft ends up as
        ''' EndEllipsis alone, which lays text out top-left. Each of the nine ContentAlignment
        ''' values has its own case.
        ''' </summary>
        Protected Function GetFormatFlags(align As ContentAlignment) As TextFormatFlags
            Dim flags As TextFormatFlags = TextFormatFlags.EndEllipsis            '空出文本用省略符显示
            Select Case align
                Case ContentAlignment.MiddleCenter
                    flags = flags Or TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter
                    Exit Select
                Case ContentAlignment.MiddleRight
                    flags = flags Or TextFormatFlags.Right Or TextFormatFlags.VerticalCenter
                    Exit Select
                Case ContentAlignment.MiddleLeft
                    ' Left alignment comes from the absence of Right or HorizontalCenter, and only
                    ' vertical centering is added here.
                    flags = flags Or TextFormatFlags.[Default] Or TextFormatFlags.VerticalCenter
                    Exit Select
                Case ContentAlignment.TopCenter
                    flags = flags Or TextFormatFlags.[Default] Or TextFormatFlags.HorizontalCenter
                    Exit Select
                Case ContentAlignment.TopLeft
                    flags = flags Or TextFormatFlags.[Default] Or TextFormatFlags.[Default]
                    Exit Select
                Case ContentAlignment.TopRight
                    flags = flags Or TextFormatFlags.[Default] Or TextFormatFlags.Right
                    Exit Select
                Case ContentAlignment.BottomCenter
                    ' Bottom plus HorizontalCenter puts the text centered along the lower edge of
                    ' the rectangle it is drawn into.
                    flags = flags Or TextFormatFlags.Bottom Or TextFormatFlags.HorizontalCenter
                    Exit Select
                Case ContentAlignment.BottomLeft
                    flags = flags Or TextFormatFlags.Bottom Or TextFormatFlags.[Default]
                    Exit Select
                Case ContentAlignment.BottomRight
                    flags = flags Or TextFormatFlags.Bottom Or TextFormatFlags.Right
            End Select
            Return flags
        End Function
#End Region

    End Class
#End Region
End Namespace
