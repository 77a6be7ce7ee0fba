' Draws a card-style statistics panel entirely in its own Paint handler, with a title and a large
' number near the top, an optional icon at the top right, two label-value pairs above a divider
' line with an optional arrow, and one label-value pair below it. Every public property stores its
' value and calls Invalidate. Resize also invalidates, so the next Paint runs DrawBorder again.
' DrawBorder recomputes the whole layout from Width, Height, the offsets and the text sizes each
' time. It gets those sizes from GetTXTSize, which measures on a fresh Graphics created from the
' control.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.ComponentModel
Imports System.Windows.Forms
Imports System.Design
Imports System
Imports System.Web
Imports System.IO
Imports System.Drawing.Imaging

''' <summary>
''' ToolboxItem(True) lets the card be dropped from the toolbox, and every setting is exposed under
''' the BSCG category in the property grid.
''' </summary>
<ToolboxItem(True)> _
Public Class BSStatisticalCard

#Region "Windows 窗体设计器生成的代码"

    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        Me.InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
    End Sub

#End Region

    ''' <summary>
    ''' Width is the left and right margin for the divider, the text and the icon. Height lifts the
    ''' divider up from the bottom edge and pushes the title down from the top.
    ''' </summary>
    Private _BSOffset As Size = New Size(20, 0)
    Private _CornerRadius As Integer = 1
    Private _HeightLightBolorColor As Color = Color.FromArgb(232, 232, 232)
    Private _BackColor As Color = Color.FromArgb(255, 255, 255)
    ''' <summary>
    ''' Distance from the bottom edge to the divider line. The bottom text row starts 10 pixels
    ''' below the divider, and the upper row ends 10 pixels above it.
    ''' </summary>
    Private _LineHight As Integer = 50
    Private _LinekColor As Color = Color.FromArgb(232, 232, 232)
    Private _TextColorBottom As Color = Color.FromArgb(102, 102, 102)
    Private _TextFontBottom As New Font("微软雅黑", 10, FontStyle.Regular)
    Private _TextBottomStr As String = "今日统计量"
    Private _TextBottomValue As String = "￥1,234"
    Private _TextColorBottomtop1 As Color = Color.FromArgb(102, 102, 102)
    ''' <summary>
    ''' Unlike the bottom-row and title fonts, the two fonts for the upper pairs have no property in
    ''' this class, so they keep these initial values.
    ''' </summary>
    Private _TextFontBottomtop1 As New Font("微软雅黑", 10, FontStyle.Regular)
    Private _TextBottomStrtop1 As String = "昨日统计量"
    Private _TextBottomValuetop1 As String = "￥21,234"
    Private _TextColorBottomtop2 As Color = Color.FromArgb(102, 102, 102)
    Private _TextFontBottomtop2 As New Font("微软雅黑", 10, FontStyle.Regular)
    Private _TextBottomStrtop2 As String = "比较昨日"
    Private _TextBottomValuetop2 As String = "11%"
    ''' <summary>
    ''' Together with _jiantoufanxiang this picks the arrow beside the second upper value. False
    ''' draws no arrow. True draws bscg_ss_top when _jiantoufanxiang is True and bscg_ss_botton
    ''' otherwise.
    ''' </summary>
    Private _jiantouonfoo As Boolean = False
    Private _jiantoufanxiang As Boolean = False
    Private _TextColorTop As Color = Color.FromArgb(102, 102, 102)
    Private _TextFontTop As New Font("微软雅黑", 10, FontStyle.Regular)
    Private _TextTopStr As String = "总入库数"
    Private _TextTopHight As Integer = 20
    Private _TextColorTopNumber As Color = Color.FromArgb(40, 40, 40)
    Private _TextFontTopNumber As New Font("微软雅黑", 18, FontStyle.Regular)
    Private _TextTopStrNumber As String = "￥124,780"
    Private _BSIcoImage As Bitmap
    ''' <summary>
    ''' Only used while _BSIcoImage is set. Assigning an image copies the image's own size here, so
    ''' set BSIcoSize after BSIcoImage to scale the icon.
    ''' </summary>
    Private _BSIcoSize As Size = New Size(16, 16)
    <Category("BSCG"), Browsable(True), Description("图标")> _
    Public Property BSIcoImage() As Bitmap

        Get
            Return _BSIcoImage
        End Get
        Set(v As Bitmap)
            ' Clearing the image hides the icon but leaves _BSIcoSize at its last value.
            If v Is Nothing Then
                _BSIcoImage = Nothing
            Else
                _BSIcoImage = v
                _BSIcoSize = _BSIcoImage.Size
            End If

            Me.Invalidate()

        End Set
    End Property

    <Category("BSCG"), Browsable(True), Description("图标大小")> _
    Public Property BSIcoSize() As Size

        Get
            Return _BSIcoSize
        End Get
        Set(v As Size)
            _BSIcoSize = v
            Me.Invalidate()

        End Set
    End Property
    <Category("BSCG"), Browsable(True), Description("顶部标题显示的数值")> _
    Public Property BSTextTopStrNumber() As String

        Get
            Return _TextTopStrNumber
        End Get
        Set(v As String)
            _TextTopStrNumber = v
            Me.Invalidate()

        End Set
    End Property
    <Category("BSCG"), Browsable(True), Description("顶部显示数值颜色")> _
    Public Property BSTextColorTopNumber() As Color

        Get
            Return _TextColorTopNumber
        End Get
        Set(v As Color)
            _TextColorTopNumber = v
            Me.Invalidate()

        End Set
    End Property
    <Category("BSCG"), Browsable(True), Description("顶部显示数值字体")> _
    Public Property BSTextFontTopNumber() As Font

        Get
            Return _TextFontTopNumber
        End Get
        Set(v As Font)
            _TextFontTopNumber = v
            Me.Invalidate()

        End Set
    End Property
    ''' <summary>
    ''' Y offset of the title row before BSOffset.Height is added. The icon is centred on this value
    ''' alone, and the large number sits one title height plus 10 pixels below the title.
    ''' </summary>
    <Category("BSCG"), Browsable(True), Description("顶部标题文字下沉高度")> _
    Public Property BSTextTopHight() As Integer

        Get
            Return _TextTopHight
        End Get
        Set(v As Integer)
            _TextTopHight = v
            Me.Invalidate()

        End Set
    End Property
    <Category("BSCG"), Browsable(True), Description("顶部标题显示的文字")> _
    Public Property BSTextTopStr() As String

        Get
            Return _TextTopStr
        End Get
        Set(v As String)
            _TextTopStr = v
            Me.Invalidate()

        End Set
    End Property
    <Category("BSCG"), Browsable(True), Description("顶部显示字体颜色")> _
    Public Property BSTextColorTop() As Color

        Get
            Return _TextColorTop
        End Get
        Set(v As Color)
            _TextColorTop = v

            Me.Invalidate()

        End Set
    End Property

    <Category("BSCG"), Browsable(True), Description("顶部显示字体")> _
    Public Property BSTextFontTop() As Font

        Get
            Return _TextFontTop
        End Get
        Set(v As Font)
            _TextFontTop = v

            Me.Invalidate()

        End Set
    End Property
    <Category("BSCG"), Browsable(True), Description("是否显示日比箭头")> _
    Public Property BSjiantouonfoo() As Boolean

        Get
            Return _jiantouonfoo
        End Get
        Set(v As Boolean)
            _jiantouonfoo = v

            Me.Invalidate()

        End Set
    End Property

    <Category("BSCG"), Browsable(True), Description("显示日比箭头方向")> _
    Public Property BSjiantoufanxiang() As Boolean

        Get
            Return _jiantoufanxiang
        End Get
        Set(v As Boolean)
            _jiantoufanxiang = v

            Me.Invalidate()

        End Set
    End Property

    <Category("BSCG"), Browsable(True), Description("底部显示文字")> _
    Public Property BSTextBottomStrtop2() As String

        Get
            Return _TextBottomStrtop2
        End Get
        Set(v As String)
            _TextBottomStrtop2 = v
            Me.Invalidate()

        End Set
    End Property

    <Category("BSCG"), Browsable(True), Description("底部显示文字对应值")> _
    Public Property BSTextBottomValuetop2() As String

        Get
            Return _TextBottomValuetop2
        End Get
        Set(v As String)
            _TextBottomValuetop2 = v
            Me.Invalidate()

        End Set
    End Property

    <Category("BSCG"), Browsable(True), Description("底部显示字体颜色")> _
    Public Property BSTextColorBottomtop2() As Color

        Get
            Return _TextColorBottomtop2
        End Get
        Set(v As Color)
            _TextColorBottomtop2 = v

            Me.Invalidate()

        End Set
    End Property
    <Category("BSCG"), Browsable(True), Description("底部显示文字")> _
    Public Property BSTextBottomStrtop1() As String

        Get
            Return _TextBottomStrtop1
        End Get
        Set(v As String)
            _TextBottomStrtop1 = v
            Me.Invalidate()

        End Set
    End Property

    <Category("BSCG"), Browsable(True), Description("底部显示文字对应值")> _
    Public Property BSTextBottomValuetop1() As String

        Get
            Return _TextBottomValuetop1
        End Get
        Set(v As String)
            _TextBottomValuetop1 = v
            Me.Invalidate()

        End Set
    End Property

    <Category("BSCG"), Browsable(True), Description("底部显示字体颜色")> _
    Public Property BSTextColorBottomtop1() As Color

        Get
            Return _TextColorBottomtop1
        End Get
        Set(v As Color)
            _TextColorBottomtop1 = v

            Me.Invalidate()

        End Set
    End Property

    <Category("BSCG"), Browsable(True), Description("底部显示文字")> _
    Public Property BSTextBottomStr() As String

        Get
            Return _TextBottomStr
        End Get
        Set(v As String)
            _TextBottomStr = v
            Me.Invalidate()

        End Set
    End Property

    <Category("BSCG"), Browsable(True), Description("底部显示文字对应值")> _
    Public Property BSTextBottomValue() As String

        Get
            Return _TextBottomValue
        End Get
        Set(v As String)
            _TextBottomValue = v
            Me.Invalidate()

        End Set
    End Property

    ''' <summary>
    ''' The same brush colour is used for both the label and the value of the row below the divider.
    ''' </summary>
    <Category("BSCG"), Browsable(True), Description("底部显示字体颜色")> _
    Public Property BSTextColorBottom() As Color

        Get
            Return _TextColorBottom
        End Get
        Set(v As Color)
            _TextColorBottom = v

            Me.Invalidate()

        End Set
    End Property

    <Category("BSCG"), Browsable(True), Description("底部显示字体")> _
    Public Property BSTextFontBottom() As Font

        Get
            Return _TextFontBottom
        End Get
        Set(v As Font)
            _TextFontBottom = v

            Me.Invalidate()

        End Set
    End Property

    ''' <summary>
    ''' DefaultValue(1) matches the field's initial value, so the designer only serializes a radius
    ''' other than 1.
    ''' </summary>
    <Category("BSCG"), Browsable(True), DefaultValue(1), Description("圆角的半径值")> _
    Public Property BSCornerRadius() As Integer

        Get
            Return _CornerRadius
        End Get
        Set(v As Integer)
            _CornerRadius = v
            Me.Invalidate()

        End Set
    End Property

    <Category("BSCG"), Browsable(True), Description("边框的高亮色")> _
    Public Property BSHeightLightBolorColor() As Color

        Get
            Return _HeightLightBolorColor
        End Get
        Set(v As Color)
            _HeightLightBolorColor = v

            Me.Invalidate()

        End Set
    End Property

    <Category("BSCG"), Browsable(True), Description("分割线颜色")> _
    Public Property BSLinekColor() As Color

        Get
            Return _LinekColor
        End Get
        Set(v As Color)
            _LinekColor = v
            Me.Invalidate()

        End Set
    End Property

    <Category("BSCG"), Browsable(True), Description("背景颜色")> _
    Public Property BSBackColor() As Color

        Get
            Return _BackColor
        End Get
        Set(v As Color)
            _BackColor = v
            Me.Invalidate()

        End Set
    End Property

    ''' <summary>
    ''' Setting either dimension moves almost every element that DrawBorder places, because all
    ''' coordinates are measured from this margin.
    ''' </summary>
    <Category("BSCG"), Browsable(True), Description("偏移大小")> _
    Public Property BSOffset() As Size

        Get
            Return _BSOffset
        End Get
        Set(v As Size)
            _BSOffset = v
            Me.Invalidate()

        End Set
    End Property

    <Category("BSCG"), Browsable(True), Description("分割线高度")> _
    Public Property BSLineHight() As Integer

        Get
            Return _LineHight
        End Get
        Set(v As Integer)
            _LineHight = v
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' All drawing happens here on the Graphics supplied by the paint event; nothing is cached
    ''' between paints.
    ''' </summary>
    Private Sub BSStatisticalCard_Paint(sender As System.Object, e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        DrawBorder(e.Graphics)
    End Sub

    Private Sub BSStatisticalCard_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub
    ''' <summary>
    ''' Draws the full card in painter's order: background and borders first, then the divider, the
    ''' lower row, the upper pairs with the arrow, the title with the icon, and the large number
    ''' last.
    ''' </summary>
    Private Sub DrawBorder(ByVal g As Graphics)
        BRARORIA.GDIHelper.InitializeGraphics(g)
        ' The rectangle is one pixel smaller than the control so that a one-pixel stroke on the
        ' right and bottom edges still lands inside the client area.
        Dim rect As Rectangle = New Rectangle(0, 0, Me.Width - 1, Me.Height - 1)

        Dim path As BRARORIA.RoundRectangle = New BRARORIA.RoundRectangle(rect, _CornerRadius)
        ' Fill and first border use the background colour. The highlight border drawn next covers
        ' that stroke, so the visible edge takes _HeightLightBolorColor.
        BRARORIA.GDIHelper.FillPath(g, path, BSBackColor, BSBackColor)
        BRARORIA.GDIHelper.DrawPathBorder(g, path, BSBackColor)

        BRARORIA.GDIHelper.DrawPathBorder(g, path, _HeightLightBolorColor)
        BRARORIA.GDIHelper.DrawPathOuterBorder(g, path, _HeightLightBolorColor, 1)
        Dim fg As Pen = New Pen(BSLinekColor, 1)
        ' Horizontal divider from x = BSOffset.Width to Width - BSOffset.Width. With Height 150,
        ' BSLineHight 50 and offset (20, 0), it runs at y = 100.
        g.DrawLine(fg, New Point(BSOffset.Width, Me.Height - BSLineHight - BSOffset.Height), New Point(Me.Width - BSOffset.Width, Me.Height - BSLineHight - BSOffset.Height))
        fg.Dispose()
        Dim sfSize As SizeF = GetTXTSize(_TextBottomStr, _TextFontBottom)
        ' The lower row's top is 10 below the divider, so y = 110 in the example above. Single
        ' sizes are narrowed to Integer when the Rectangle is built.
        Dim txtfmbounds As Rectangle = New Rectangle(BSOffset.Width, Me.Height - BSLineHight - BSOffset.Height + 10, sfSize.Width, sfSize.Height)
        Dim sf As StringFormat = New StringFormat()
        ' Centring in a rectangle exactly as big as the measured text (plus GetTXTSize's pixel)
        ' keeps each string at the rectangle's position while avoiding clipping.
        sf.Alignment = StringAlignment.Center
        sf.LineAlignment = StringAlignment.Center
        Dim txtfglb As SolidBrush = New SolidBrush(_TextColorBottom)

        g.DrawString(_TextBottomStr, _TextFontBottom, txtfglb, txtfmbounds, sf)
        Dim valueFZ As String = _TextBottomValue
        Dim sftz As SizeF = GetTXTSize(valueFZ, _TextFontBottom)
        ' Each value starts 5 pixels after its label's measured width. A label 60 wide at x = 20
        ' puts the value at x = 85.
        txtfmbounds = New Rectangle(BSOffset.Width + sfSize.Width + 5, Me.Height - BSLineHight - BSOffset.Height + 10, sftz.Width, sftz.Height)
        g.DrawString(valueFZ, _TextFontBottom, txtfglb, txtfmbounds, sf)


        '顶部1

        sfSize = GetTXTSize(_TextBottomStrtop1, _TextFontBottomtop1)
        ' The upper row is anchored by its bottom edge, 10 pixels above the divider. With a
        ' divider at 100 and text 20 high, y = 70.
        txtfmbounds = New Rectangle(BSOffset.Width, Me.Height - BSLineHight - BSOffset.Height - sfSize.Height - 10, sfSize.Width, sfSize.Height)

        txtfglb.Dispose()
        txtfglb = New SolidBrush(_TextColorBottomtop1)

        g.DrawString(_TextBottomStrtop1, _TextFontBottomtop1, txtfglb, txtfmbounds, sf)
        valueFZ = _TextBottomValuetop1
        sftz = GetTXTSize(valueFZ, _TextFontBottomtop1)
        ' Label and value each subtract their own height, so with different fonts the two strings
        ' share a bottom edge rather than a top.
        txtfmbounds = New Rectangle(BSOffset.Width + sfSize.Width + 5, Me.Height - BSLineHight - BSOffset.Height - sftz.Height - 10, sftz.Width, sftz.Height)
        g.DrawString(valueFZ, _TextFontBottomtop1, txtfglb, txtfmbounds, sf)
        ' Horizontal space taken by the first pair: label width + value width + the 5-pixel gap +
        ' another 5. The second pair therefore starts 5 pixels after the first value ends.
        Dim na1 As Integer = sfSize.Width + sftz.Width + 10
        '底部2
        sfSize = GetTXTSize(_TextBottomStrtop2, _TextFontBottomtop2)
        ' With label 1 at 60, value 1 at 50 and offset 20, na1 = 120 and this label starts at x =
        ' 140.
        txtfmbounds = New Rectangle(BSOffset.Width + na1, Me.Height - BSLineHight - BSOffset.Height - sfSize.Height - 10, sfSize.Width, sfSize.Height)

        txtfglb.Dispose()
        txtfglb = New SolidBrush(_TextColorBottomtop2)

        g.DrawString(_TextBottomStrtop2, _TextFontBottomtop2, txtfglb, txtfmbounds, sf)
        valueFZ = _TextBottomValuetop2
        sftz = GetTXTSize(valueFZ, _TextFontBottomtop2)
        txtfmbounds = New Rectangle(BSOffset.Width + na1 + sfSize.Width + 5, Me.Height - BSLineHight - BSOffset.Height - sftz.Height - 10, sftz.Width, sftz.Height)
        g.DrawString(valueFZ, _TextFontBottomtop2, txtfglb, txtfmbounds, sf)
        If _jiantouonfoo Then
            If (_jiantoufanxiang) Then
                ' The 16 by 16 arrow sits right after the second value and is centred on its
                ' height. A value 22 high moves it down (22 - 16) / 2 = 3 pixels from the row's
                ' top.
                g.DrawImage(My.Resources.Resources.bscg_ss_top, New Rectangle(BSOffset.Width + na1 + sfSize.Width + sftz.Width + 5, Me.Height - BSLineHight - BSOffset.Height - sftz.Height - 10 + (sftz.Height - 16) / 2, 16, 16))
            Else
                g.DrawImage(My.Resources.Resources.bscg_ss_botton, New Rectangle(BSOffset.Width + na1 + sfSize.Width + sftz.Width + 5, Me.Height - BSLineHight - BSOffset.Height - sftz.Height - 10 + (sftz.Height - 16) / 2, 16, 16))
            End If
        End If
        '顶部标题
        sfSize = GetTXTSize(_TextTopStr, _TextFontTop)
        ' Title top is BSTextTopHight + BSOffset.Height, which is y = 20 with the defaults.
        txtfmbounds = New Rectangle(BSOffset.Width, BSTextTopHight + BSOffset.Height, sfSize.Width, sfSize.Height)
        txtfglb.Dispose()
        txtfglb = New SolidBrush(_TextColorTop)
        g.DrawString(_TextTopStr, _TextFontTop, txtfglb, txtfmbounds, sf)
        Dim TitleIco As Size = New Size(0, 0)
        If _BSIcoImage IsNot Nothing Then
            TitleIco = _BSIcoSize
            ' Right-aligned inside the side margin and centred on the title row's height around
            ' BSTextTopHight. A 16-high icon with a 20-high title gives y = 20 - (16 - 20) / 2 =
            ' 22, so both centres fall at 30.
            Dim point As Point = New Point(Me.Width - TitleIco.Width - _BSOffset.Width, BSTextTopHight - (TitleIco.Height - sfSize.Height) / 2)
            g.DrawImage(_BSIcoImage, New Rectangle(point.X, point.Y, TitleIco.Width, TitleIco.Height))
        End If

        ' Captured before sfSize is reused, so the number's position depends on the title font's
        ' height, not its own.
        Dim na As Integer = sfSize.Height + 10
        '顶部值
        sfSize = GetTXTSize(_TextTopStrNumber, _TextFontTopNumber)
        txtfmbounds = New Rectangle(BSOffset.Width, BSTextTopHight + BSOffset.Height + na, sfSize.Width, sfSize.Height)
        txtfglb.Dispose()
        txtfglb = New SolidBrush(_TextColorTopNumber)
        g.DrawString(_TextTopStrNumber, _TextFontTopNumber, txtfglb, txtfmbounds, sf)
        ' Each brush is disposed before the variable is pointed at the next colour, and the last
        ' brush and the StringFormat are released here.
        txtfglb.Dispose()
        sf.Dispose()
    End Sub


    Private Sub BSStatisticalCard_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        ' Every coordinate in DrawBorder is derived from Width and Height, so a resize must
        ' trigger a full repaint.
        Me.Invalidate()

    End Sub
    ''' <summary>
    ''' 获取文字宽高
    ''' </summary>
    ''' <param name="str"> 文字</param>
    ''' <param name="myfont">文字的大小信息</param>
    ''' <returns>宽高</returns>
    ''' <remarks></remarks>
    Private Function GetTXTSize(str As String, myfont As Font) As SizeF
        ' A new Graphics is created and disposed on each call, so measuring works outside a paint
        ' event, at the cost of one allocation per string on every paint.
        Dim g As Graphics
        g = Me.CreateGraphics()
        Dim sizef As SizeF
        sizef = g.MeasureString(str, myfont)
        ' One pixel is added to each dimension so that, after the Integer conversion in DrawBorder
        ' rounds it, the layout rectangle stays at least as large as the measured text. For
        ' example, 80.4 becomes 81.4 and rounds to 81.
        sizef.Width = sizef.Width + 1
        sizef.Height = sizef.Height + 1
        g.Dispose()
        Return sizef
    End Function

End Class
