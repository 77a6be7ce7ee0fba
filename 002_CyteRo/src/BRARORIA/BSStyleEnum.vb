' Holds the colour and geometry data a set of styled controls draws from. BSStylePresetValue
' stores four sets of background values, each with two colours plus Factors and Positions arrays,
' along with four border colours and four text colours. Each value is exposed as a property that a
' PropertyGrid lists under the "custom" category. GradientColor packs one such background set into
' a single value, LinearColor holds only the two colours, and CornerRadius holds four per-corner
' integers. RECT and POINTAPI are Friend-only integer structures, and RECT converts between its
' edge form and System.Drawing.Rectangle. Apart from GradientColor replacing Nothing arrays with
' empty ones, no type checks or copies its input.
Namespace BRARORIA


    Partial Public Class BSStylePresetValue

        ''' <summary>
        ''' Background values for the set the Description attributes label "背景默认颜色" (background
        ''' default colour). Colour fields start as Color.Empty and array fields start as Nothing
        ''' until a setter runs.
        ''' </summary>
        Private mBMoRenFirstColor As Color
        Private mBMoRenSecondColor As Color
        Private mBMoRenFactors() As Single
        Private mBMoRenPositions() As Single

        ''' <summary>
        ''' Same four-part background set, labelled "背景选中颜色" (background selected colour) by its
        ''' Description attributes.
        ''' </summary>
        Private mBXuanZhongFirstColor As Color
        Private mBXuanZhongSecondColor As Color
        Private mBXuanZhongFactors() As Single
        Private mBXuanZhongPositions() As Single

        ''' <summary>
        ''' Background set labelled "背景按下颜色" (background pressed colour) by its Description
        ''' attributes.
        ''' </summary>
        Private mBAnXiaFirstColor As Color
        Private mBAnXiaSecondColor As Color
        Private mBAnXiaFactors() As Single
        Private mBAnXiaPositions() As Single

        ''' <summary>
        ''' Background set labelled "背景禁用颜色" (background disabled colour) by its Description
        ''' attributes.
        ''' </summary>
        Private mBJinYongFirstColor As Color
        Private mBJinYongSecondColor As Color
        Private mBJinYongFactors() As Single
        Private mBJinYongPositions() As Single

        ''' <summary>
        ''' Each property below is a direct pass-through to its field, with no change notification
        ''' or validation. Description supplies the PropertyGrid help text, and Category groups the
        ''' property under "custom".
        ''' </summary>
        <System.ComponentModel.Description("背景默认颜色")>
        <System.ComponentModel.Category("custom")>
        Public Property BSBMoRenFirstColor() As Color
            Get
                Return mBMoRenFirstColor
            End Get
            Set(ByVal value As Color)
                mBMoRenFirstColor = value
            End Set
        End Property

        <System.ComponentModel.Description("背景默认颜色")>
        <System.ComponentModel.Category("custom")>
        Public Property BSBMoRenSecondColor() As Color
            Get
                Return mBMoRenSecondColor
            End Get
            Set(ByVal value As Color)
                mBMoRenSecondColor = value
            End Set
        End Property

        ''' <summary>
        ''' The getter returns the stored array itself, not a copy, so a caller that edits its
        ''' elements changes this preset. Unlike GradientColor, nothing here turns Nothing into an
        ''' empty array, so readers must allow for Nothing.
        ''' </summary>
        <System.ComponentModel.Description("背景默认颜色")>
        <System.ComponentModel.Category("custom")>
        Public Property BSBMoRenFactors() As Single()
            Get
                Return mBMoRenFactors
            End Get
            Set(ByVal value As Single())
                mBMoRenFactors = value
            End Set
        End Property

        <System.ComponentModel.Description("背景默认颜色")>
        <System.ComponentModel.Category("custom")>
        Public Property BSBMoRenPositions() As Single()
            Get
                Return mBMoRenPositions
            End Get
            Set(ByVal value As Single())
                mBMoRenPositions = value
            End Set
        End Property

        <System.ComponentModel.Description("背景选中颜色")>
        <System.ComponentModel.Category("custom")>
        Public Property BSBXuanZhongFirstColor() As Color
            Get
                Return mBXuanZhongFirstColor
            End Get
            Set(ByVal value As Color)
                mBXuanZhongFirstColor = value
            End Set
        End Property

        <System.ComponentModel.Description("背景选中颜色")>
        <System.ComponentModel.Category("custom")>
        Public Property BSBXuanZhongSecondColor() As Color
            Get
                Return mBXuanZhongSecondColor
            End Get
            Set(ByVal value As Color)
                mBXuanZhongSecondColor = value
            End Set
        End Property

        <System.ComponentModel.Description("背景选中颜色")>
        <System.ComponentModel.Category("custom")>
        Public Property BSBXuanZhongFactors() As Single()
            Get
                Return mBXuanZhongFactors
            End Get
            Set(ByVal value As Single())
                mBXuanZhongFactors = value
            End Set
        End Property

        <System.ComponentModel.Description("背景选中颜色")>
        <System.ComponentModel.Category("custom")>
        Public Property BSBXuanZhongPositions() As Single()
            Get
                Return mBXuanZhongPositions
            End Get
            Set(ByVal value As Single())
                mBXuanZhongPositions = value
            End Set
        End Property

        <System.ComponentModel.Description("背景按下颜色")>
        <System.ComponentModel.Category("custom")>
        Public Property BSBAnXiaFirstColor() As Color
            Get
                Return mBAnXiaFirstColor
            End Get
            Set(ByVal value As Color)
                mBAnXiaFirstColor = value
            End Set
        End Property

        <System.ComponentModel.Description("背景按下颜色")>
        <System.ComponentModel.Category("custom")>
        Public Property BSBAnXiaSecondColor() As Color
            Get
                Return mBAnXiaSecondColor
            End Get
            Set(ByVal value As Color)
                mBAnXiaSecondColor = value
            End Set
        End Property

        <System.ComponentModel.Description("背景按下颜色")>
        <System.ComponentModel.Category("custom")>
        Public Property BSBAnXiaFactors() As Single()
            Get
                Return mBAnXiaFactors
            End Get
            Set(ByVal value As Single())
                mBAnXiaFactors = value
            End Set
        End Property

        <System.ComponentModel.Description("背景按下颜色")>
        <System.ComponentModel.Category("custom")>
        Public Property BSBAnXiaPositions() As Single()
            Get
                Return mBAnXiaPositions
            End Get
            Set(ByVal value As Single())
                mBAnXiaPositions = value
            End Set
        End Property

        <System.ComponentModel.Description("背景禁用颜色")>
        <System.ComponentModel.Category("custom")>
        Public Property BSBJinYongFirstColor() As Color
            Get
                Return mBJinYongFirstColor
            End Get
            Set(ByVal value As Color)
                mBJinYongFirstColor = value
            End Set
        End Property

        <System.ComponentModel.Description("背景禁用颜色")>
        <System.ComponentModel.Category("custom")>
        Public Property BSBJinYongSecondColor() As Color
            Get
                Return mBJinYongSecondColor
            End Get
            Set(ByVal value As Color)
                mBJinYongSecondColor = value
            End Set
        End Property

        <System.ComponentModel.Description("背景禁用颜色")>
        <System.ComponentModel.Category("custom")>
        Public Property BSBJinYongFactors() As Single()
            Get
                Return mBJinYongFactors
            End Get
            Set(ByVal value As Single())
                mBJinYongFactors = value
            End Set
        End Property

        <System.ComponentModel.Description("背景禁用颜色")>
        <System.ComponentModel.Category("custom")>
        Public Property BSBJinYongPositions() As Single()
            Get
                Return mBJinYongPositions
            End Get
            Set(ByVal value As Single())
                mBJinYongPositions = value
            End Set
        End Property

        ''' <summary>
        ''' Single border colour per set, labelled "外框线条" (outer frame line) by the Descriptions.
        ''' These have no gradient, so there are no Factors or Positions.
        ''' </summary>
        Private mLMoRenColor As Color
        Private mLXuanZhongColor As Color
        Private mLAnXiaColor As Color
        Private mLJinYongColor As Color

        <System.ComponentModel.Description("外框线条默认颜色")>
        <System.ComponentModel.Category("custom")>
        Public Property BSLMoRenColor() As Color
            Get
                Return mLMoRenColor
            End Get
            Set(ByVal value As Color)
                mLMoRenColor = value
            End Set
        End Property

        <System.ComponentModel.Description("外框线条选中颜色")>
        <System.ComponentModel.Category("custom")>
        Public Property BSLXuanZhongColor() As Color
            Get
                Return mLXuanZhongColor
            End Get
            Set(ByVal value As Color)
                mLXuanZhongColor = value
            End Set
        End Property

        <System.ComponentModel.Description("外框线条按下颜色")>
        <System.ComponentModel.Category("custom")>
        Public Property BSLAnXiaColor() As Color
            Get
                Return mLAnXiaColor
            End Get
            Set(ByVal value As Color)
                mLAnXiaColor = value
            End Set
        End Property

        <System.ComponentModel.Description("外框线条禁用颜色")>
        <System.ComponentModel.Category("custom")>
        Public Property BSLJinYongColor() As Color
            Get
                Return mLJinYongColor
            End Get
            Set(ByVal value As Color)
                mLJinYongColor = value
            End Set
        End Property

        ''' <summary>
        ''' Single text colour per set, labelled "字体" (font) by the Descriptions. Like the border
        ''' colours, they default to Color.Empty.
        ''' </summary>
        Private mTMoRenColor As Color
        Private mTXuanZhongColor As Color
        Private mTAnXiaColor As Color
        Private mTJinYongColor As Color

        <System.ComponentModel.Description("字体默认颜色")>
        <System.ComponentModel.Category("custom")>
        Public Property BSTMoRenColor() As Color
            Get
                Return mTMoRenColor
            End Get
            Set(ByVal value As Color)
                mTMoRenColor = value
            End Set
        End Property

        <System.ComponentModel.Description("字体选中颜色")>
        <System.ComponentModel.Category("custom")>
        Public Property BSTXuanZhongColor() As Color
            Get
                Return mTXuanZhongColor
            End Get
            Set(ByVal value As Color)
                mTXuanZhongColor = value
            End Set
        End Property

        <System.ComponentModel.Description("字体按下颜色")>
        <System.ComponentModel.Category("custom")>
        Public Property BSTAnXiaColor() As Color
            Get
                Return mTAnXiaColor
            End Get
            Set(ByVal value As Color)
                mTAnXiaColor = value
            End Set
        End Property

        <System.ComponentModel.Description("字体禁用颜色")>
        <System.ComponentModel.Category("custom")>
        Public Property BSTJinYongColor() As Color
            Get
                Return mTJinYongColor
            End Get
            Set(ByVal value As Color)
                mTJinYongColor = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' A reference type holding just two colours in public fields. Because it is a class, copies of
    ''' a variable share one instance, so changing First through one copy is seen by all of them.
    ''' </summary>
    Public Class LinearColor

        Public First As Color
        Public Second As Color

        Public Sub New(ByVal color1 As Color, ByVal color2 As Color)
            First = color1
            Second = color2
        End Sub
    End Class

    ''' <summary>
    ''' Value-type bundle of one background set: two colours plus the Factors and Positions arrays,
    ''' the same shape as one set in BSStylePresetValue. Copying the structure copies the array
    ''' references, not the arrays.
    ''' </summary>
    Public Structure GradientColor

        Public First As Color
        Public Second As Color
        Public Factors() As Single
        Public Positions() As Single

        ''' <summary>
        ''' Turns Nothing arrays into zero-length ones, so values built through either constructor
        ''' can be iterated without a null check. A default GradientColor created without a
        ''' constructor still has Nothing arrays.
        ''' </summary>
        Public Sub New(ByVal color1 As Color, ByVal color2 As Color, ByVal factorValues() As Single, ByVal positionValues() As Single)
            First = color1
            Second = color2
            ' For example, New GradientColor(a, b, Nothing, p) ends with Factors.Length = 0 and
            ' Positions being the same array object as p.
            Factors = If(factorValues Is Nothing, New Single() {}, factorValues)
            Positions = If(positionValues Is Nothing, New Single() {}, positionValues)
        End Sub

        ''' <summary>
        ''' Two-colour form; it chains to the full constructor, so both arrays come out empty rather
        ''' than Nothing.
        ''' </summary>
        Public Sub New(ByVal color1 As Color, ByVal color2 As Color)
            Me.New(color1, color2, Nothing, Nothing)
        End Sub

    End Structure

    ''' <summary>
    ''' Per-corner integer radii. The four-value constructor takes them in the order top-left,
    ''' top-right, bottom-left, bottom-right, which is not clockwise, so callers must pass
    ''' bottom-left third.
    ''' </summary>
    Public Structure CornerRadius
        Public TopLeft As Integer
        Public TopRight As Integer
        Public BottomLeft As Integer
        Public BottomRigth As Integer

        ''' <summary>
        ''' Uniform radius. For example, New CornerRadius(8) sets all four fields to 8.
        ''' </summary>
        Public Sub New(ByVal radius As Integer)
            Me.New(radius, radius, radius, radius)
        End Sub

        Public Sub New(ByVal topLeftValue As Integer, ByVal topRightValue As Integer, ByVal bottomLeftValue As Integer, ByVal bottomRightValue As Integer)
            Me.TopLeft = topLeftValue
            Me.TopRight = topRightValue
            Me.BottomLeft = bottomLeftValue
            Me.BottomRigth = bottomRightValue
        End Sub

    End Structure

    ''' <summary>
    ''' Edge-based rectangle: right and bottom are coordinates, not sizes. Under default sequential
    ''' layout the fields sit in memory in the declared order left, top, right, bottom, so
    ''' reordering them changes any layout-dependent use.
    ''' </summary>
    Friend Structure RECT

        Public left As Integer
        Public top As Integer
        Public right As Integer
        Public bottom As Integer

        ''' <summary>
        ''' Stores the four edges as given, with no check that right &gt;= left or bottom &gt;= top.
        ''' </summary>
        Public Sub New(ByVal left As Integer, ByVal top As Integer, ByVal right As Integer, ByVal bottom As Integer)
            Me.left = left
            Me.top = top
            Me.right = right
            Me.bottom = bottom
        End Sub

        ''' <summary>
        ''' Reads the Rectangle's edge properties, which gives the same result as FromRectangle.
        ''' Assigning right before top does not matter because each field is set independently.
        ''' </summary>
        Public Sub New(ByVal sourceRect As Rectangle)
            left = sourceRect.Left
            right = sourceRect.Right
            top = sourceRect.Top
            bottom = sourceRect.Bottom
        End Sub

        ''' <summary>
        ''' Converts back to x, y, width, height. For example, RECT(10, 20, 40, 60) yields
        ''' Rectangle(10, 20, 30, 40). If right is less than left, the width comes out negative
        ''' rather than being rejected.
        ''' </summary>
        Public ReadOnly Property Rect() As Rectangle
            Get
                Return New Rectangle(left, top, right - left, bottom - top)
            End Get
        End Property

        ''' <summary>
        ''' Adds each size to its origin to get the far edges. FromXYWH(10, 20, 30, 40) gives edges
        ''' 10, 20, 40, 60, and Rect then returns the original 10, 20, 30, 40. With VB's default
        ''' overflow checking, a sum past Integer.MaxValue throws OverflowException.
        ''' </summary>
        Public Shared Function FromXYWH(ByVal x As Integer, ByVal y As Integer, ByVal width As Integer, ByVal height As Integer) As RECT
            Return New RECT(x, y, x + width, y + height)
        End Function

        ''' <summary>
        ''' Rectangle.Right and Bottom are X + Width and Y + Height, so a round trip through Rect
        ''' returns an equal Rectangle.
        ''' </summary>
        Public Shared Function FromRectangle(ByVal sourceRect As Rectangle) As RECT
            Return New RECT(sourceRect.Left, sourceRect.Top, sourceRect.Right, sourceRect.Bottom)
        End Function

    End Structure

    ''' <summary>
    ''' Friend-only integer point with the same X and Y as System.Drawing.Point.
    ''' </summary>
    Friend Structure POINTAPI

        Public X As Integer
        Public Y As Integer

        ''' <summary>
        ''' Copies the Point's coordinates, so later changes to that Point do not affect this value.
        ''' </summary>
        Public Sub New(ByVal p As Point)
            X = p.X
            Y = p.Y
        End Sub

        Public Sub New(ByVal xValue As Integer, ByVal yValue As Integer)
            X = xValue
            Y = yValue
        End Sub

    End Structure

End Namespace
