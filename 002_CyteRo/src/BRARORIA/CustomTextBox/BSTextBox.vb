' Builds a bordered, optionally rounded text-entry control by hosting a borderless TextEdit child
' and drawing the frame, fill and optional left and right icons itself. Most BS properties either
' forward straight to the child or store a value and call Invalidate, so all visual state is
' applied on the next OnPaint. Each paint reshapes the window region, fills and outlines the
' frame, draws the icons, and only then repositions the child to fit between them. Child events
' are rerouted through OnControlAdded so that focus, hover and text changes on the inner box drive
' this control's state and events. An optional regular-expression check turns the border to the
' error colours and shows a tooltip.
#Region "Imports namespaces"
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Text
Imports System.Windows.Forms
Imports System.Drawing.Design
Imports System.Drawing.Text
Imports System.ComponentModel.Design
Imports System.ComponentModel.Design.Serialization
Imports System.CodeDom
Imports System.Windows.Forms.Design
Imports System.Runtime.InteropServices
#End Region
Namespace BRARORIA.CustomTextBox
    ''' <summary>
    ''' 可以设置圆角样式的TextBox
    ''' </summary>

    <DefaultEvent("TextChanged")>
    <ToolboxBitmap(GetType(Panel))>
    <Description("青禾控件文本输入框")>
    Public Class BSTextBox
        Inherits Control
#Region "属性定义"

        ''' <summary>
        ''' Values are converted to TextEdit.EditType by CType, which maps enum members by their
        ''' underlying number, so the order of these members has to stay aligned with that enum.
        ''' </summary>
        Public Enum EditType
            BSCurrency
            BSDecimal
            BSSingle
            BSDouble
            BSSmallInteger
            BSInteger
            BSLargeInteger
            BSString
        End Enum
#End Region
        ''' <summary>正则表达式不符的时候显示的颜色</summary>
        <Category("BSCG")>
        <Browsable(True)>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        <Description("正则表达式框颜色")>
        Public Property BSmErrColor As System.Drawing.Color
            Get
                ' GradientColor holds two colours: First is drawn as the inner border line and
                ' Second as the outer one when the input fails the pattern.
                Return mErrColor.First
            End Get
            Set(ByVal value As System.Drawing.Color)
                mErrColor.First = value
                ' Second keeps the RGB of the chosen colour with alpha 245, so setting red
                ' (255,0,0) gives an outer line of (245,255,0,0).
                mErrColor.Second = Color.FromArgb(245, value.R, value.G, value.B)
                Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' Raised only for the Enter key typed inside the inner text box; the sender passed on is
        ''' that inner TextEdit, not this control.
        ''' </summary>
        Event BSDownEnter As KeyPressEventHandler
        Private Sub _DownEnter(ByVal sender As Object, ByVal e As KeyPressEventArgs)
            ' Chr(13) is the carriage return that KeyPress reports for Enter.
            If e.KeyChar = Chr(13) Then
                RaiseEvent BSDownEnter(sender, e)
            End If
        End Sub
        ''' <summary>正则表达式不符的时候出现的文本</summary>
        <Category("BSCG")>
        <Browsable(True)>
        <Description("正则表达式错误时提示的文本")>
        Public Property BSRegexTxtTooltip As String
            Set(ByVal value As String)
                _BSRegexTxtTooltip = value
                Invalidate()
            End Set
            Get
                Return _BSRegexTxtTooltip
            End Get
        End Property
        ''' <summary>正则表达式不符的时候出现的文本标题</summary>
        <Category("BSCG")>
        <Browsable(True)>
        <Description("正则表达式错误时提示的标题")>
        <DefaultValue("输入错误")>
        Public Property BSRegexTxtTooltipTitle As String
            Set(ByVal value As String)
                _BSRegexTxtTooltipTitle = value
                Invalidate()
            End Set
            Get
                Return _BSRegexTxtTooltipTitle
            End Get
        End Property
        ''' <summary>正则表达式</summary>
        <Category("BSCG")>
        <Browsable(True)>
        <Description("正则表达式")>
        Public Property BSRegexTxt As String
            Set(ByVal value As String)
                ' The pattern is only read when BSGoRegex runs, so changing it has no effect on
                ' the border until the next repaint or text change.
                _BSRegexTxt = value
                Invalidate()
            End Set
            Get
                Return _BSRegexTxt
            End Get
        End Property
        ''' <summary>正则表达式----在默认的基础上加一个显示正则不通过</summary>
        <Category("BSCG")>
        <Browsable(True)>
        <Description("是否开启正则表达式")>
        Public Property BSRegexOnfoo As Boolean
            Set(ByVal value As Boolean)
                ' When this is False, DrawBackGround and SubControlTextChanged never show the
                ' error border or tooltip, whatever BSRegexTxt holds.
                _BSRegexOnfoo = value
                Invalidate()
            End Set
            Get
                Return _BSRegexOnfoo
            End Get
        End Property
        ''' <summary>设置输入控件允许的数据类型 </summary>
        <Category("BSCG")>
        <Browsable(True)>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        <Description("设置允许的数据类型")>
        Public Property BSInputType() As BSTextBox.EditType
            Get
                ' The input type is kept only on the child; this property converts between the two
                ' enums in both directions by numeric value.
                Return CType(TextBox.InputType, BSTextBox.EditType)
            End Get
            Set(ByVal Value As BSTextBox.EditType)
                TextBox.InputType = CType(Value, TextEdit.EditType)
            End Set
        End Property
        <Category("BSCG")>
        <Browsable(False)>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Public Shadows Property RightToLeft() As RightToLeft
            Get
                Return MyBase.RightToLeft
            End Get
            Set(ByVal Value As RightToLeft)
                ' Both the host and the child are set so the drawn frame and the text inside it
                ' use the same reading direction.
                MyBase.RightToLeft = Value
                TextBox.RightToLeft = Value
            End Set
        End Property
        <Category("BSCG")>
        <Browsable(True)>
        <Description("填充区域")>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Overrides Property Dock As System.Windows.Forms.DockStyle
            Get
                Return MyBase.Dock
            End Get
            Set(ByVal value As System.Windows.Forms.DockStyle)
                MyBase.Dock = value
            End Set
        End Property
        ''' <summary>
        ''' 最大字符数
        ''' </summary>
        <Category("BSCG")>
        <Browsable(True)>
        <Description("最大输入字符数")>
        <DefaultValue(32767)>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Public Property BSMaxLength As Integer
            Get
                Return TextBox.MaxLength
            End Get
            Set(ByVal value As Integer)
                ' Zero or negative values are clamped to 0 before reaching the child, so a
                ' negative length never reaches TextBox.MaxLength.
                If value > 0 Then
                    TextBox.MaxLength = value
                Else
                    TextBox.MaxLength = 0
                End If
            End Set
        End Property

        ''' <summary>
        ''' 是否允许多行文本
        ''' </summary>
        <Category("BSCG")>
        <Browsable(True)>
        <Description("是否支持多行输入")>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        <DefaultValue(False)>
        Public Property BSMultiline() As Boolean
            Get
                Return TextBox.Multiline
            End Get
            Set(ByVal Value As Boolean)
                ' Changing this switches DuiQiTextBox between the single-line layout (child keeps
                ' its own height, centred vertically) and the multiline layout (child fills the
                ' height minus both margins).
                TextBox.Multiline = Value
                Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' 密码字符
        ''' </summary>
        <Category("BSCG")>
        <Browsable(True)>
        <Description("密码字符")>
        <DefaultValue("")>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Public Property BSPasswordChar() As Char
            Get
                Return TextBox.PasswordChar
            End Get
            Set(ByVal Value As Char)
                TextBox.PasswordChar = Value
            End Set
        End Property
        ''' <summary>
        ''' 是否只能读
        ''' </summary>
        <Category("BSCG")>
        <Browsable(True)>
        <Description("是否只读")>
        <DefaultValue(False)>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Public Shadows Property [ReadOnly]() As Boolean
            Get
                Return TextBox.ReadOnly
            End Get
            Set(ByVal Value As Boolean)
                ' The repaint matters because DrawBackGround uses a fixed fill colour for a
                ' read-only or disabled child instead of BSBackColor.
                TextBox.ReadOnly = Value
                Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' 多行文本的滚动条显示
        ''' </summary>
        <Category("BSCG")>
        <Browsable(True)>
        <Description("多行输入时的滚动条显示")>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        <DefaultValue(GetType(ScrollBars), "None")>
        Public Property BSScrollBars() As ScrollBars
            Get
                Return TextBox.ScrollBars
            End Get
            Set(ByVal Value As ScrollBars)
                TextBox.ScrollBars = Value
            End Set
        End Property
        ''' <summary>
        ''' 当前文本的长度
        ''' </summary>
        <Category("BSCG")>
        <Browsable(False)>
        <Description("文本长度")>
        Public ReadOnly Property TextLength() As Integer
            Get
                Return TextBox.TextLength
            End Get
        End Property
        ''' <summary>
        ''' 选择块的起始点
        ''' </summary>
        <Category("BSCG")>
        <Browsable(False)>
        <Description("选择文字的起始点")>
        Public Property SelectionStart() As Integer
            Get
                Return TextBox.SelectionStart
            End Get
            Set(ByVal Value As Integer)
                TextBox.SelectionStart = Value
            End Set
        End Property
        ''' <summary>
        ''' 获取或设置选择的文字内容
        ''' </summary>
        <Category("BSCG")>
        <Browsable(False)>
        <Description("设置选择的文字内容")>
        Public Property SelectedText() As String
            Get
                Return TextBox.SelectedText
            End Get
            Set(ByVal Value As String)
                TextBox.SelectedText = Value
            End Set
        End Property
#Region "PublicProperty"

        <Category("BSCG")>
        <Browsable(True)>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        Public Overloads Property ForeColor() As Color
            Get
                Return MyBase.ForeColor
            End Get
            Set(ByVal Value As Color)
                MyBase.ForeColor = Value
                ' Both are set so text colour on the child follows the colour reported by this
                ' control.
                TextBox.ForeColor = Value
            End Set
        End Property
        ''' <summary>
        ''' 设置字体信息
        ''' </summary>
        <Category("BSCG")>
        <Browsable(True)>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        <Description("字体")>
        Public Property BSFont As Font
            Get
                Return mFont
            End Get
            Set(ByVal value As Font)
                ' The font is kept in mFont and given to the child; the shadowed Font property
                ' below still returns the base control's font, not this one.
                mFont = value
                TextBox.Font = mFont
                Invalidate()
            End Set
        End Property
        ''' <summary>得到或设置焦点外框线是否显示</summary>
        <Category("BSCG")>
        <Browsable(True)>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        <Description("是否显示焦点外框线")>
        Public Property BSFocusedLine As Boolean
            Set(ByVal value As Boolean)
                mFocusedLine = value
                Invalidate()
            End Set
            Get
                Return mFocusedLine
            End Get
        End Property
        ''' <summary>设置焦点外框线颜色</summary>
        <Category("BSCG")>
        <Browsable(True)>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        <Description("焦点框颜色")>
        Public Property BSFocusedColor As System.Drawing.Color
            Get
                Return mFocusedColor.First
            End Get
            Set(ByVal value As System.Drawing.Color)
                mFocusedColor.First = value
                ' Second keeps the RGB with alpha 120 and is drawn as the outer focus line, while
                ' First is the inner line.
                mFocusedColor.Second = Color.FromArgb(120, value.R, value.G, value.B)
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' 得到或设置控件角的半径值
        ''' </summary>
        <Category("BSCG")>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        <Description("圆角的半径值")>
        <DefaultValue(0)>
        Public Property BSCornerRadius As Integer
            Set(ByVal value As Integer)
                ' Applied on the next paint, where ResetRegion rebuilds the window shape and
                ' DrawBackGround uses the same radius for the fill and outline.
                _CornerRadius = value
                Invalidate()
            End Set
            Get
                Return _CornerRadius
            End Get
        End Property
        ''' <summary>开启流动虚线效果</summary>
        <Category("BSCG")>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        <Browsable(True)>
        <Description("是否显示流动的虚线")>
        Public Property BSRunDotted As Boolean
            Set(ByVal value As Boolean)
                RunDotted = value
                ' The timer only advances DottedOff; the offset is used only when BSOutLineType is
                ' not Solid, so this has no visible effect on a solid border.
                mTime.Enabled = RunDotted
                Invalidate()
            End Set
            Get
                Return RunDotted
            End Get
        End Property
        ''' <summary> 外框线条类型 ：直线和虚线</summary>        
        <Category("BSCG")>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        <Browsable(True)>
        <Description("外框直线类型：实线 虚线")>
        Public Property BSOutLineType() As BSLINETYPR
            Set(ByVal value As BSLINETYPR)
                OutLineType = value
                Invalidate()
            End Set
            Get
                Return OutLineType
            End Get
        End Property
        ''' <summary>外框线条宽度</summary>
        <Category("BSCG")>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        <Browsable(True)>
        <Description("外框线条宽度")>
        Public Property BSOutLineWidth As Integer
            Set(ByVal value As Integer)
                ' The Integer is stored in a Single field and passed as the line width to every
                ' border drawing call.
                OutLineWidth = value
                Invalidate()
            End Set
            Get
                Return OutLineWidth
            End Get
        End Property
        ''' <summary>得到或设置输入值的左边的图像的大小</summary>
        <Category("BSCG")>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        <Browsable(True)>
        <Description("左图标大小")>
        <DefaultValue(GetType(Drawing.Size), "16,16")>
        Public Property BSLeftImageSize As Size
            Set(ByVal value As Size)
                ' The size, not the image's own size, decides both where the icon is drawn and how
                ' far the text box is pushed right.
                LeftImageSize = value
                Invalidate()
            End Set
            Get
                Return LeftImageSize
            End Get
        End Property
        ''' <summary>得到或设置输入值的左边的图像</summary>
        <Category("BSCG")>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        <Browsable(True)>
        <Description("左图标")>
        Public Property BSLeftImage As Image
            Set(ByVal value As Image)
                ' Setting Nothing removes the icon and lets DuiQiTextBox place the text at
                ' BSMargin again.
                LeftImage = value
                Invalidate()
            End Set
            Get
                Return LeftImage
            End Get
        End Property


        ''' <summary>得到或设置输入值的右边的图像的大小</summary>
        <Category("BSCG")>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        <Browsable(True)>
        <Description("右图标大小")>
        <DefaultValue(GetType(Drawing.Size), "16,16")>
        Public Property BSRightImageSize As Size
            Set(ByVal value As Size)
                RightImageSize = value
                Invalidate()
            End Set
            Get
                Return RightImageSize
            End Get
        End Property
        ''' <summary>  得到或设置输入值的右边的图像 </summary>
        <Category("BSCG")>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        <Browsable(True)>
        <Description("右图标")>
        Public Property BSRightImage As Image
            Set(ByVal value As Image)
                RightImage = value
                Invalidate()
            End Set
            Get
                Return RightImage
            End Get
        End Property

        ''' <summary>
        ''' 获取或设置控件外框线条颜色
        ''' </summary>
        <Category("BSCG")>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        <Browsable(True)>
        <Description("外框线条颜色")>
        Public Property BSmOutLineColor() As Color
            Get
                Return mOutLineColor
            End Get
            Set(ByVal value As Color)
                mOutLineColor = value
                Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' 设置控件背景颜色
        ''' </summary>
        <Category("BSCG")>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        <Browsable(True)>
        <Description("背景颜色")>
        Public Property BSBackColor() As Color
            Get
                Return mBackColor
            End Get
            Set(ByVal value As Color)
                mBackColor = value
                ' The child gets the colour here, but DrawBackGround overwrites TextBox.BackColor
                ' on every paint with the colour it actually fills with.
                TextBox.BackColor = value
                Invalidate()
            End Set
        End Property
        ''' <summary>定义边界 </summary>
        <Category("BSCG")>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        <Browsable(True)>
        <Description("边距")>
        Public Property BSMargin() As Integer
            Set(ByVal value As Integer)
                ' The margin is used for the icon offsets, the text box offsets and, in multiline
                ' mode, the top and bottom gaps.
                m_Margin = value
                Invalidate()
            End Set
            Get
                Return m_Margin
            End Get
        End Property
        ''' <summary>定义控件内部文本提示文字暗灰色 </summary>
        <Category("BSCG")>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        <Browsable(True)>
        <Description("提示文本")>
        Public Property BSTooltip() As String
            Get
                Return _Tooltip
            End Get
            Set(ByVal txt As String)
                _Tooltip = txt
                ' The cue text is sent to the child's window as a native banner, so it is shown by
                ' the edit control itself rather than drawn in OnPaint.
                SetWatermark(_Tooltip)
                Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' Every child added, including the TextEdit added in the constructor, gets these handlers,
        ''' which pass its hover, focus and text events on as this control's own events.
        ''' </summary>
        Protected Overrides Sub OnControlAdded(ByVal e As System.Windows.Forms.ControlEventArgs)
            With e.Control
                AddHandler .MouseLeave, AddressOf SubControlLeave
                AddHandler .MouseEnter, AddressOf SubControlEnter
                AddHandler .GotFocus, AddressOf SubControlGotFocus
                AddHandler .LostFocus, AddressOf SubControlLostFocus
                AddHandler .TextChanged, AddressOf SubControlTextChanged
            End With
            ' Calling the base last raises ControlAdded only after the handlers are in place.
            MyBase.OnControlAdded(e)
        End Sub
        ''' <summary>定义控件内部文本 </summary>
        <Category("BSCG")>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Visible)>
        <Browsable(True)>
        <Description("文本")>
        Public Property BSText() As String
            Set(ByVal txt As String)
                ' BSText and Text both read and write the child's text, so the base Control.Text
                ' is never used for content.
                TextBox.Text = txt
                Invalidate()
            End Set
            Get
                Return TextBox.Text
            End Get
        End Property
        ''' <summary>定义控件内部文本 </summary>
        <Browsable(False)>
        Public Shadows Property Text As String
            Get
                Return TextBox.Text
            End Get
            Set(ByVal txt As String)
                TextBox.Text = txt
                Invalidate()
            End Set
        End Property
        ''' <summary>控件字体 </summary>
        <Browsable(False)>
        Public Shadows ReadOnly Property Font As System.Drawing.Font
            Get
                ' Read-only and hidden so designers use BSFont; this value is not the font the
                ' child uses.
                Return MyBase.Font
            End Get
        End Property
        ''' <summary>控件背景图片 </summary>
        <Browsable(False)>
        Public Shadows ReadOnly Property BackgroundImage As System.Drawing.Image
            Get
                Return MyBase.BackgroundImage
            End Get
        End Property
        ''' <summary>控件背景颜色 </summary>
        <Browsable(False)>
        Public Shadows ReadOnly Property BackColor As Color
            Get
                Return MyBase.BackColor
            End Get
        End Property
#End Region
#Region "Fields"
        ''' <summary>
        ''' Tooltip shown on both the control and the child when the input fails the pattern;
        ''' cleared on every text change that passes.
        ''' </summary>
        Private mTooltip As ToolTip = New ToolTip()
        ''' <summary>
        ''' Child edit box that holds the text; its bounds are recalculated on each paint by
        ''' DuiQiTextBox.
        ''' </summary>
        Private TextBox As TextEdit = New TextEdit
        Private _CornerRadius As Integer = 0 '圆角半径
        ''' <summary>
        ''' Ticks every 100 ms once BSRunDotted is on, shifting the dash offset.
        ''' </summary>
        Private mTime As New Timer()
        ''' <summary>
        ''' Dash offset for the running border; BeginTime keeps it in the range 0 to 29.
        ''' </summary>
        Private DottedOff As Single = 0
        Private RunDotted As Boolean = False
        Private OutLineType As BSLINETYPR = BSLINETYPR.Solid
        Private OutLineWidth As Single = 1
        Private LeftImageSize As Size = New Size(16, 16)
        Private RightImageSize As Size = New Size(16, 16)
        Private LeftImage As Image
        Private RightImage As Image
        ''' <summary>
        ''' Hover state; both states currently paint the same way in DrawBackGround.
        ''' </summary>
        Private _ControlState As EnumControlState
        Private mOutLineColor As Color = Color.FromArgb(255, 192, 192, 192)
        Private mBackColor As Color = Color.FromArgb(255, 255, 255, 255)
        Private mFocusedColor As GradientColor = New GradientColor(Color.FromArgb(160, 30, 144, 255), Color.FromArgb(30, 144, 255))
        Private mErrColor As GradientColor = New GradientColor(Color.FromArgb(140, 245, 34, 45), Color.FromArgb(245, 34, 45))
        Private mFocusedLine As Boolean = False
        ''' <summary>
        ''' Set only by the child's GotFocus and LostFocus, and read to choose the focus border.
        ''' </summary>
        Private mIsFocused As Boolean = False
        Private m_Margin As Integer = 8
        Private _Tooltip As String = ""
        Private mText As String = ""
        Private mFont As Font = New System.Drawing.Font("宋体", 9)
        Private _BSRegexOnfoo As Boolean = False
        Private _BSRegexTxt As String
        Private _BSRegexTxtTooltip As String
        Private _BSRegexTxtTooltipTitle As String = "输入错误"
#End Region

#Region "Constructor"
        ''' <summary>
        ''' Sets up painting, default size and timer before adding the child, so the OnControlAdded
        ''' wiring runs last.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            ' UserPaint with AllPaintingInWmPaint and double buffering lets OnPaint draw the whole
            ' frame in one pass without flicker; ResizeRedraw repaints after every size change so
            ' the region and layout follow.
            SetStyle(ControlStyles.UserPaint, True)
            SetStyle(ControlStyles.AllPaintingInWmPaint, True)
            SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
            SetStyle(ControlStyles.DoubleBuffer, True)
            SetStyle(ControlStyles.ResizeRedraw, True)
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            _ControlState = EnumControlState.Default
            Me.Size = New Size(180, 30)
            ' With the default radius of 0 this leaves the region unchanged; a rounded shape is
            ' only built once BSCornerRadius is set.
            ResetRegion()
            Me.Cursor = Cursors.IBeam
            mTime.Interval = 100
            ' BeginTime takes no parameters; VB's relaxed delegate conversion lets it handle Tick.
            AddHandler mTime.Tick, AddressOf BeginTime
            TextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
            ' The child starts as wide as the control; its real bounds are set on the first paint.
            TextBox.Size = New Size(Width, TextBox.Size.Height)
            AddHandler TextBox.KeyPress, AddressOf _DownEnter
            Me.Controls.Add(TextBox)
        End Sub

        Protected Overrides Sub Dispose(disposing As Boolean)
            ' Only the timer is disposed here; the base call disposes the child controls.
            If disposing Then mTime.Dispose()
            MyBase.Dispose(disposing)
        End Sub
#End Region
        ''' <summary>
        ''' Raises this control's TextChanged first, then updates the error tooltip and repaints so
        ''' the border shows the new result.
        ''' </summary>
        Public Sub SubControlTextChanged(ByVal sender As Object, ByVal e As EventArgs)
            MyBase.OnTextChanged(e)
            ' VB's And evaluates every operand, so BSGoRegex runs on each change; its result only
            ' decides the branch when checking is on and the text is not empty.
            If BSRegexOnfoo And TextBox.Text <> "" And BSGoRegex() = True Then
                mTooltip.RemoveAll()
                mTooltip.ToolTipTitle = BSRegexTxtTooltipTitle
                ' The tooltip is set on both the child and the host so it appears wherever the
                ' pointer rests over the control.
                mTooltip.SetToolTip(TextBox, BSRegexTxtTooltip)
                mTooltip.SetToolTip(Me, BSRegexTxtTooltip)
                Invalidate()
            Else
                mTooltip.RemoveAll()
                Invalidate()
            End If

        End Sub
        ''' <summary>
        ''' Clears the focus flag so DrawBackGround falls back to the plain outline on the next
        ''' paint.
        ''' </summary>
        Public Sub SubControlLostFocus(ByVal sender As Object, ByVal e As EventArgs)
            mIsFocused = False
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub
        Public Sub SubControlGotFocus(ByVal sender As Object, ByVal e As EventArgs)
            mIsFocused = True
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub
        ''' <summary>
        ''' The pointer may move from the child onto the host's padding, so the highlight is only
        ''' cleared when it has left the whole client area in screen coordinates.
        ''' </summary>
        Public Sub SubControlLeave(ByVal sender As Object, ByVal e As EventArgs)
            If Not RectangleToScreen(ClientRectangle).Contains(MousePosition) Then
                _ControlState = EnumControlState.Default
                MyBase.OnMouseLeave(e)
                Invalidate()
            End If
        End Sub
        ''' <summary>
        ''' Entering the child counts as hover only when the pointer is inside the host's client
        ''' rectangle.
        ''' </summary>
        Public Sub SubControlEnter(ByVal sender As Object, ByVal e As EventArgs)
            If RectangleToScreen(ClientRectangle).Contains(MousePosition) Then
                _ControlState = EnumControlState.HeightLight
                MyBase.OnMouseEnter(e)
                Invalidate()
            End If

        End Sub
        Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
            ' Moving from the host onto the child also raises MouseLeave on the host; the
            ' containment check keeps the highlight in that case.
            If Not RectangleToScreen(ClientRectangle).Contains(MousePosition) Then

                _ControlState = EnumControlState.Default
                MyBase.OnMouseLeave(e)
                Invalidate()
            End If

        End Sub

        ''' <summary>
        ''' Clicks on the padding or icons hand focus to the child so typing starts at once.
        ''' </summary>
        Private Sub BSTextBoxEX_MouseClick(sender As Object, e As MouseEventArgs) Handles Me.MouseClick
            _ControlState = EnumControlState.HeightLight
            TextBox.Focus()
            Invalidate()
        End Sub
        Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
            MyBase.OnMouseEnter(e)
            _ControlState = EnumControlState.HeightLight
            Invalidate()
        End Sub
        ''' <summary>
        ''' The host itself has no caret, so focus is passed on to the child.
        ''' </summary>
        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            TextBox.Focus()
            Invalidate()
        End Sub
        Protected Overrides Sub OnLostFocus(e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnResize(ByVal e As EventArgs)
            MyBase.OnResize(e)
            ResetRegion()
            Invalidate()
        End Sub

        Protected Overrides Sub OnCreateControl()
            MyBase.OnCreateControl()
            ResetRegion()
            Invalidate()
        End Sub

        ''' <summary>
        ''' Order matters: the region is rebuilt, then the fill and border are drawn, then the
        ''' icons, and the child is positioned last, so layout always follows the current size,
        ''' margin and icons.
        ''' </summary>
        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            MyBase.OnPaint(e)
            MyBase.OnPaintBackground(e)
            ResetRegion()
            ' graphics object
            Dim g As Graphics = e.Graphics

            ' ----- draw the background
            DrawBackGround(g)

            ' ----- draw the images
            DrawContent(g)
            ' Positioning happens during paint, so changes to margin or icons move the text only
            ' once a repaint has occurred.
            DuiQiTextBox()

        End Sub

        '设置文本框水印
        Const EM_SETCUEBANNER As Integer = &H1501
        ''' <summary>
        ''' Declares the native SendMessage used to send EM_SETCUEBANNER to the child's window
        ''' handle.
        ''' </summary>
        Public Declare Function SendMessage Lib "user32" Alias "SendMessageA" (ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, <MarshalAs(UnmanagedType.LPWStr)> ByVal lParam As String) As IntPtr
        Public Sub SetWatermark(ByVal watermark As String)

            ' Reading TextBox.Handle creates the child's window if needed; wParam 0 makes the
            ' native banner disappear while the box has focus.
            SendMessage(TextBox.Handle, EM_SETCUEBANNER, 0, watermark)
        End Sub

        ''' <summary>
        ''' Fits the child between the icons: with margin 8, a 16-wide left icon and width 180, X =
        ''' 16+8+5 = 29 and width = 180-29-8 = 143; with a 16-wide right icon the width drops to
        ''' 127.
        ''' </summary>
        Private Sub DuiQiTextBox()

            Dim textbox_point = New Point(0, 0)  '定位坐标
            Dim textbox_size = New Size(0, 0) '定位
            ' Multiline boxes fill the height minus both margins, e.g. 30-16 = 14 for a 30-high
            ' control.
            If BSMultiline = True Then '是否是多行文本
                If BSLeftImage IsNot Nothing Then
                    textbox_point.X = BSLeftImageSize.Width + BSMargin + 5
                    textbox_point.Y = BSMargin
                Else
                    textbox_point.X = BSMargin
                    textbox_point.Y = BSMargin
                End If
                If BSRightImage IsNot Nothing Then '是否有右图标
                    textbox_size.Width = Width - textbox_point.X - BSRightImageSize.Width - BSMargin
                    textbox_size.Height = Height - BSMargin * 2
                Else
                    textbox_size.Width = Width - textbox_point.X - BSMargin
                    textbox_size.Height = Height - BSMargin * 2
                End If
            Else
                If BSLeftImage IsNot Nothing Then
                    textbox_point.X = BSLeftImageSize.Width + BSMargin + 5
                    ' Single-line boxes keep their own height and are centred; (30-21)/2 = 4.5 is
                    ' converted to an Integer by VB's rounding to even, giving 4.
                    textbox_point.Y = (Height - TextBox.Height) / 2
                Else
                    textbox_point.X = BSMargin
                    textbox_point.Y = (Height - TextBox.Height) / 2
                End If
                If BSRightImage IsNot Nothing Then '是否有右图标
                    ' The right edge lands exactly on the right icon's left edge (Width - icon
                    ' width - margin), leaving no gap there, while the left side keeps a 5-pixel
                    ' gap after its icon.
                    textbox_size.Width = Width - textbox_point.X - BSRightImageSize.Width - BSMargin
                    textbox_size.Height = TextBox.Height
                Else
                    textbox_size.Width = Width - textbox_point.X - BSMargin
                    textbox_size.Height = TextBox.Height
                End If
            End If
            TextBox.Location = textbox_point
            TextBox.Size = textbox_size
        End Sub


#Region "Methods"
        ''' <summary>
        ''' 设置控件的圆角部分的大小
        ''' </summary>
        Private Sub ResetRegion()
            ' Only radii above zero reshape the window; zero or negative values leave Region as it
            ' is.
            If _CornerRadius > 0 Then
                Dim rect As Rectangle = New Rectangle(Point.Empty, Size)
                Dim rectP As RoundRectangle = New RoundRectangle(rect, New CornerRadius(_CornerRadius))
                ' The old region is disposed before replacement because this runs on every paint
                ' and resize.
                If Region IsNot Nothing Then
                    Region.Dispose()
                End If
                ' The path is disposed once the Region has been built from it.
                Using path As GraphicsPath = rectP.ToGraphicsBezierPath
                    Region = New Drawing.Region(path)
                End Using
            End If
        End Sub

        ''' <summary>
        ''' Advances the dash offset by 1 each tick and wraps from 30 to 0, so at 100 ms per tick
        ''' the pattern cycles every 3 seconds.
        ''' </summary>
        Private Sub BeginTime()
            DottedOff = DottedOff + 1
            If DottedOff = 30 Then
                DottedOff = 0
            End If
            Invalidate()
        End Sub


        ''' <summary>
        ''' 绘制控件的背景
        ''' </summary>
        Private Sub DrawBackGround(ByVal g As Graphics)
            Call GDIHelper.InitializeGraphics(g)


            ' The outline rectangle is one pixel smaller than the control so the right and bottom
            ' border lines stay inside the client area.
            Dim re1 As Rectangle = New Rectangle(0, 0, Me.Width - 1, Me.Height - 1)
            Dim rectPath As RoundRectangle = New RoundRectangle(re1, New CornerRadius(_CornerRadius))

            ' The fill rectangle is inset by one pixel on each side so it sits within the outline.
            Dim re2 As Rectangle = New Rectangle(1, 1, Me.Width - 3, Me.Height - 3)
            Dim rectPath2 As RoundRectangle = New RoundRectangle(re2, New CornerRadius(_CornerRadius))
            Dim inactiveColor As Color
            ' A disabled or read-only child gets a fixed light fill instead of BSBackColor, and
            ' the same colour is pushed to the child below so the two areas match.
            If TextBox.Enabled = True AndAlso TextBox.ReadOnly = False Then
                inactiveColor = BSBackColor
            Else
                inactiveColor = Color.FromArgb(215, 250, 243)
            End If


            ' Both gradient stops are the same colour, so the fill is flat.
            Dim BgColor As GradientColor = New GradientColor(inactiveColor, inactiveColor, New Single(0) {}, New Single(0) {})
            TextBox.BackColor = inactiveColor
            Select Case _ControlState
                Case EnumControlState.Default
                    GDIHelper.FillRectangle(g, rectPath2, BgColor)
                    ' Border choice, in order: a failed pattern match uses the error colours;
                    ' otherwise a non-solid type draws the dashed line at DottedOff; otherwise a
                    ' focused box with BSFocusedLine on gets the two-line focus border; else the
                    ' plain outline.
                    If BSRegexOnfoo And TextBox.Text <> "" And BSGoRegex() = True Then
                        GDIHelper.DrawPathInnerBorderOut(g, rectPath, mErrColor.Second, BSOutLineWidth)
                        GDIHelper.DrawPathInnerBorder(g, rectPath, mErrColor.First, BSOutLineWidth)
                    Else
                        If BSOutLineType = BSLINETYPR.Solid Then
                            If BSFocusedLine And mIsFocused Then
                                GDIHelper.DrawPathInnerBorderOut(g, rectPath, mFocusedColor.Second, BSOutLineWidth)
                                GDIHelper.DrawPathInnerBorder(g, rectPath, mFocusedColor.First, BSOutLineWidth)
                            Else
                                GDIHelper.DrawPathInnerBorder(g, rectPath, BSmOutLineColor, BSOutLineWidth)
                            End If
                        Else
                            GDIHelper.DrawPathOuterBorderXuXian(g, rectPath, BSmOutLineColor, BSOutLineWidth, DottedOff)
                        End If

                    End If
                ' Hover paints exactly as the default state; keep both branches in step when
                ' changing one.
                Case EnumControlState.HeightLight
                    GDIHelper.FillRectangle(g, rectPath2, BgColor)
                    If BSRegexOnfoo And TextBox.Text <> "" And BSGoRegex() = True Then
                        GDIHelper.DrawPathInnerBorderOut(g, rectPath, mErrColor.Second, BSOutLineWidth)
                        GDIHelper.DrawPathInnerBorder(g, rectPath, mErrColor.First, BSOutLineWidth)
                    Else
                        If BSOutLineType = BSLINETYPR.Solid Then
                            If BSFocusedLine And mIsFocused Then
                                GDIHelper.DrawPathInnerBorderOut(g, rectPath, mFocusedColor.Second, BSOutLineWidth)
                                GDIHelper.DrawPathInnerBorder(g, rectPath, mFocusedColor.First, BSOutLineWidth)
                            Else
                                GDIHelper.DrawPathInnerBorder(g, rectPath, BSmOutLineColor, BSOutLineWidth)
                            End If
                        Else
                            GDIHelper.DrawPathOuterBorderXuXian(g, rectPath, BSmOutLineColor, BSOutLineWidth, DottedOff)

                        End If

                    End If
            End Select

        End Sub
        ''' <summary>
        ''' Draws each icon scaled from its full pixel size into the rectangle from CalculateRect,
        ''' so any image is squeezed or stretched to BSLeftImageSize or BSRightImageSize.
        ''' </summary>
        Private Sub DrawContent(ByVal g As Graphics)

            Dim imageRectleft As Rectangle
            Dim imageRectright As Rectangle
            CalculateRect(imageRectleft, imageRectright)
            '如果有图像
            If BSLeftImage IsNot Nothing Then
                g.DrawImage(BSLeftImage, imageRectleft, 0, 0, BSLeftImage.Width, BSLeftImage.Height, GraphicsUnit.Pixel)
            End If
            If BSRightImage IsNot Nothing Then
                g.DrawImage(BSRightImage, imageRectright, 0, 0, BSRightImage.Width, BSRightImage.Height, GraphicsUnit.Pixel)
            End If
        End Sub

        ''' <summary>
        ''' Returns empty rectangles for missing icons; each icon is centred vertically, e.g.
        ''' (30-16)/2 = 7 for a 16-high icon in a 30-high control.
        ''' </summary>
        Private Sub CalculateRect(ByRef imageRectleft As Rectangle, ByRef imageRectright As Rectangle)
            imageRectleft = Rectangle.Empty
            imageRectright = Rectangle.Empty
            If BSLeftImage IsNot Nothing Then
                imageRectleft = New Rectangle(BSMargin, (Me.Height - BSLeftImageSize.Height) / 2, BSLeftImageSize.Width, BSLeftImageSize.Height)
            End If
            If BSRightImage IsNot Nothing Then
                ' The right icon sits one margin in from the right edge: 180-16-8 = 156 for the
                ' defaults.
                imageRectright = New Rectangle(Me.Width - BSRightImageSize.Width - BSMargin, (Me.Height - BSRightImageSize.Height) / 2, BSRightImageSize.Width, BSRightImageSize.Height)
            End If
        End Sub
        ''' <summary>
        ''' 正则表达式错误时返回True 正确返回False
        ''' </summary>
        Public Function BSGoRegex() As Boolean
            Try
                ' IsMatch finds a match anywhere in the text unless the pattern is anchored, so
                ' "\d" accepts "a1"; True from this function means no match.
                Return Not System.Text.RegularExpressions.Regex.IsMatch(TextBox.Text, BSRegexTxt)
            Catch ex As Exception
                ' An invalid pattern or a pattern of Nothing makes Regex throw, and the input is
                ' then treated as passing, so no error border or tooltip appears.
                Return False
            End Try
        End Function
#End Region
    End Class
End Namespace
