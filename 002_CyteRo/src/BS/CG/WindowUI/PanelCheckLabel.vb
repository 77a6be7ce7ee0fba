' Draws a rounded, owner-painted button that can be selected and that keeps its own hover, press
' and selected look. Mouse, keyboard and focus events set `_ControlState`. A left press also
' changes `BSIsJiaoDian`, and with `BSDuoXuan` False that clears the flag on sibling
' PanelCheckLabel controls under the same parent. `OnPaint` rebuilds the clipping region, then
' `DrawBackGround` and `DrawContent` pick colours, with the selected flag taking precedence over
' the mouse state. The colour properties write into the gradient and text-colour fields that those
' two methods read, and `BSColorMode` sets all nine of them in one step.
Imports CyteRo.BS.SystemHelper
Imports CyteRo.BRARORIA
Imports System.ComponentModel
Imports System.Drawing.Design
Imports CyteRo.BS.DBS
Imports CyteRo.BS
Imports System.Windows.Forms
Namespace BS.CG.WindowUI
<DefaultEvent("Click")>
<ToolboxBitmap(GetType(Button))>
<Description("多选按钮控件")>
Partial Public Class PanelCheckLabel
    Inherits Button


    ''' <summary>
    ''' Choosing None in `BSColorMode` leaves the current colours unchanged; only the other two
    ''' members overwrite them.
    ''' </summary>
    Public Enum BSCOLORTYPR
        None
        QUEREN
        QUXIAO
    End Enum
#Region "写模型"
    ''' <summary>
    ''' Each gradient field's First and Second colours are set together by its `BS...` property, so
    ''' every gradient is painted with one colour. The starting values match what `BSColorMode`
    ''' assigns for QUEREN.
    ''' </summary>
    Private DefaultControlColor As GradientColor = New GradientColor(Color.FromArgb(24, 144, 255), Color.FromArgb(24, 144, 255), New Single() {0.0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}, New Single() {0.0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F})

    Private HeightLightControlColor As GradientColor = New GradientColor(Color.FromArgb(64, 169, 255), Color.FromArgb(64, 169, 255), New Single() {0.0F, 0.7F, 1.5F}, New Single() {0.0F, 0.6F, 1.0F})

    Private FocusedControlColor As GradientColor = New GradientColor(Color.FromArgb(9, 109, 207), Color.FromArgb(9, 109, 207), New Single() {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}, New Single() {0.0F, 0.3F, 0.6F, 0.8F, 1.0F})

    ''' <summary>
    ''' The `Line_` fields feed only their Second colour to `DrawPathInnerBorder`, as the border
    ''' colour for the same state as the matching fill field.
    ''' </summary>
    Private Line_DefaultControlColor As GradientColor = New GradientColor(Color.FromArgb(24, 144, 255), Color.FromArgb(24, 144, 255), New Single() {0.0F, 0.15F, 0.05F, 0.2F, 0.6F, 0.8F, 0.85F}, New Single() {0.0F, 0.2F, 0.4F, 0.6F, 0.8F, 0.9F, 1.0F})

    Private Line_HeightLightControlColor As GradientColor = New GradientColor(Color.FromArgb(64, 169, 255), Color.FromArgb(64, 169, 255), New Single() {0.0F, 0.7F, 1.5F}, New Single() {0.0F, 0.6F, 1.0F})

    Private Line_FocusedControlColor As GradientColor = New GradientColor(Color.FromArgb(9, 109, 207), Color.FromArgb(9, 109, 207), New Single() {0.2F, 0.6F, 0.8F, 0.4F, 0.2F}, New Single() {0.0F, 0.3F, 0.6F, 0.8F, 1.0F})

    ''' <summary>
    ''' Used in `DrawContent` as the text colour whenever the control is disabled, whatever the
    ''' state or selection.
    ''' </summary>
    Private UselessColor = Color.FromArgb(159, 159, 159)
    Private DefaultTxtColor As Color = Color.FromArgb(255, 255, 255)
    Private HeightLightTxtColor As Color = Color.FromArgb(255, 255, 255)
    Private FocusedTxtColor As Color = Color.FromArgb(255, 255, 255)
#End Region

#Region "属性"
    ''' <summary>
    ''' `BSID`, `BSPaiXu`, `BSLeiXing` and `BSJiBie` are only stored; nothing in this class reads
    ''' them.
    ''' </summary>
    Private _BSID As Long = 0
    <Description("序号"), Category("BS")>
    Public Property BSID As Long
        Get
            Return _BSID
        End Get
        Set(value As Long)
            _BSID = value
        End Set
    End Property


    Private _BSPaiXu As Long = 0
    <Description("排序"), Category("BS")>
    Public Property BSPaiXu As Long
        Get
            Return _BSPaiXu
        End Get
        Set(value As Long)
            _BSPaiXu = value
        End Set
    End Property

    Private _BSLeiXing As String = ""
    <Description("类型"), Category("BS")>
    Public Property BSLeiXing As String
        Get
            Return _BSLeiXing
        End Get
        Set(value As String)
            _BSLeiXing = value
        End Set
    End Property

    ''' <summary>
    ''' Read by `OnMouseDown` and the `BSIsJiaoDian` setter. When True, a left press toggles this
    ''' control's selection and siblings are left alone.
    ''' </summary>
    Private _BSDuoXuan As Boolean = False
    <Description("是否能多选"), Category("BS")>
    Public Property BSDuoXuan As Boolean
        Get
            Return _BSDuoXuan
        End Get
        Set(value As Boolean)
            _BSDuoXuan = value
        End Set
    End Property


    Private _BSJiBie As String = ""
    <Description("级别"), Category("BS")>
    Public Property BSJiBie As String
        Get
            Return _BSJiBie
        End Get
        Set(value As String)
            _BSJiBie = value
        End Set
    End Property

    ''' <summary>
    ''' When True, `DrawBackGround` and `DrawContent` use the Focused colours regardless of
    ''' `_ControlState`, so the control stays highlighted after the mouse leaves.
    ''' </summary>
    Private _BSIsJiaoDian As Boolean = False
    <Description("是否是焦点"), Category("BS")>
    Public Property BSIsJiaoDian As Boolean
        Get
            Return _BSIsJiaoDian
        End Get
        Set(value As Boolean)
            ' Returning on an unchanged value stops repeated events and repaints. It also keeps
            ' the sibling loop from recursing back into controls that are already False.
            If _BSIsJiaoDian = value Then Exit Property
            _BSIsJiaoDian = value
            If _BSIsJiaoDian = True Then
                Try
                    ' With no Parent, `ct.Controls` throws; the outer Catch swallows it, and the
                    ' event is still raised below.
                    Dim ct As Control = Me.Parent
                    For Each cp As Control In ct.Controls
                        Try
                            If TypeOf (cp) Is PanelCheckLabel Then
                                ' This tests this control's own `BSDuoXuan`, so a control with it
                                ' False clears every other PanelCheckLabel under the same parent
                                ' when it becomes selected.
                                If Not cp.Equals(Me) And BSDuoXuan = False Then
                                    Dim tmpp As PanelCheckLabel = cp
                                    ' Setting a sibling to False runs that sibling's setter on the
                                    ' False path, which raises no event and only repaints it.
                                    tmpp.BSIsJiaoDian = False
                                End If
                            End If
                        Catch

                        End Try
                    Next
                Catch ex As Exception

                End Try

                ' Raised only when the flag becomes True; clearing it, here or on a sibling,
                ' raises nothing.
                RaiseEvent BSLableFousChanged(Me)
            End If
            Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Handlers receive the control whose flag has just become True.
    ''' </summary>
    Public Event BSLableFousChanged(ByVal mPanelCheckLabel As PanelCheckLabel)

    ''' <summary>
    ''' `loadmenu` fills this menu once from the constructor, and each item's Click raises the
    ''' matching public event carrying this control.
    ''' </summary>
    Dim bsmenu As ContextMenuStrip = New ContextMenuStrip
    Private Sub loadmenu()
        Dim miedit As ToolStripMenuItem = New ToolStripMenuItem
        Dim mdelect As ToolStripMenuItem = New ToolStripMenuItem
        Dim mcancel As ToolStripMenuItem = New ToolStripMenuItem

        miedit.Name = "修改"
        miedit.Text = "修改"

        mdelect.Name = "删除"
        mdelect.Text = "删除"

        mcancel.Name = "取消"
        mcancel.Text = "取消"

        AddHandler miedit.Click, AddressOf bseditmenu
        AddHandler mdelect.Click, AddressOf bsdeletemenu
        AddHandler mcancel.Click, AddressOf bscancelmenu

        bsmenu.Items.Add(miedit)
        bsmenu.Items.Add(mdelect)
        bsmenu.Items.Add(mcancel)
        ' Attaching the menu as `ContextMenuStrip` makes WinForms show it on a right click. A
        ' right press does not change the selection, because `OnMouseDown` handles only the left
        ' button.
        Me.ContextMenuStrip = bsmenu
    End Sub
    Public Sub BSShowMenu(ByVal onfoo As Boolean)
        ' Only False has an effect: it detaches the menu. Passing True does not put it back.
        If onfoo = False Then Me.ContextMenuStrip = Nothing
    End Sub
    Public Event BSClickEditMenu(ByRef bsme As PanelCheckLabel)
    Private Sub bseditmenu()
        RaiseEvent BSClickEditMenu(Me)
    End Sub
    Public Event BSClickDelectMenu(ByRef bsme As PanelCheckLabel)
    Private Sub bsdeletemenu()
        RaiseEvent BSClickDelectMenu(Me)
    End Sub
    Public Event BSClickCancelMenu(ByRef bsme As PanelCheckLabel)
    Private Sub bscancelmenu()
        RaiseEvent BSClickCancelMenu(Me)
    End Sub


    Dim _BSColorMode As BSCOLORTYPR = BSCOLORTYPR.None
    <Category("BSCG"), Description("颜色显示的模板")>
    Public Property BSColorMode As BSCOLORTYPR
        Get
            Return _BSColorMode
        End Get
        Set(value As BSCOLORTYPR)
            ' Every assignment below goes through a property setter, so one mode change triggers
            ' several `Invalidate` calls before the final one.
            _BSColorMode = value
            ' QUXIAO fills the same white in all three states and keeps the state difference in
            ' the border and text colours. QUEREN uses white text on coloured fills.
            Select Case _BSColorMode
                Case BSCOLORTYPR.QUEREN
                    Me.BSDefaultControlColor = Color.FromArgb(24, 144, 255)
                    Me.BSHeightLightControlColor = Color.FromArgb(64, 169, 255)
                    Me.BSFocusedControlColor = Color.FromArgb(9, 109, 207)
                    Me.BSLine_FocusedControlColor = Color.FromArgb(9, 109, 207)
                    Me.BSLine_HeightLightControlColor = Color.FromArgb(64, 169, 255)
                    Me.BSLine_DefaultControlColor = Color.FromArgb(24, 144, 255)
                    Me.BSDefaultTxtColor = Color.FromArgb(255, 255, 255)
                    Me.BSHeightLightTxtColor = Color.FromArgb(255, 255, 255)
                    Me.BSFocusedTxtColor = Color.FromArgb(255, 255, 255)
                Case BSCOLORTYPR.QUXIAO
                    Me.BSDefaultControlColor = Color.FromArgb(255, 255, 255)
                    Me.BSHeightLightControlColor = Color.FromArgb(255, 255, 255)
                    Me.BSFocusedControlColor = Color.FromArgb(255, 255, 255)
                    Me.BSLine_FocusedControlColor = Color.FromArgb(9, 109, 207)
                    Me.BSLine_HeightLightControlColor = Color.FromArgb(64, 169, 255)
                    Me.BSLine_DefaultControlColor = Color.FromArgb(217, 217, 217)
                    Me.BSDefaultTxtColor = Color.FromArgb(95, 95, 95)
                    Me.BSHeightLightTxtColor = Color.FromArgb(64, 169, 255)
                    Me.BSFocusedTxtColor = Color.FromArgb(9, 109, 207)
            End Select
            Invalidate()
        End Set
    End Property

    <Category("BSCG"), Description("按下按钮文字颜色")>
    Public Property BSFocusedTxtColor As Color
        Get
            Return FocusedTxtColor
        End Get
        Set(ByVal value As Color)
            FocusedTxtColor = value
            Invalidate()
        End Set
    End Property

    <Category("BSCG"), Description("进入按钮文字颜色")>
    Public Property BSHeightLightTxtColor As Color
        Get
            Return HeightLightTxtColor
        End Get
        Set(ByVal value As Color)
            HeightLightTxtColor = value
            Invalidate()
        End Set
    End Property

    <Category("BSCG"), Description("默认按钮文字颜色")>
    Public Property BSDefaultTxtColor As Color
        Get
            Return DefaultTxtColor
        End Get
        Set(value As Color)
            DefaultTxtColor = value
            Invalidate()
        End Set
    End Property


    <Category("BSCG"), Description("默认按钮外边框颜色")>
    Public Property BSLine_DefaultControlColor() As Color
        Get
            ' Returns Second only; the setter keeps First equal to it, so both report the same
            ' colour.
            Return Line_DefaultControlColor.Second
        End Get
        Set(value As Color)
            ' Writing both ends of the gradient keeps the fill a single solid colour. The same
            ' pattern is used in each gradient-backed property below.
            Line_DefaultControlColor.First = value : Line_DefaultControlColor.Second = value : Invalidate()
        End Set
    End Property

    <Category("BSCG"), Description("进入高亮按钮外边框颜色")>
    Public Property BSLine_HeightLightControlColor() As Color
        Get
            Return Line_HeightLightControlColor.Second
        End Get
        Set(value As Color)
            Line_HeightLightControlColor.First = value : Line_HeightLightControlColor.Second = value : Invalidate()
        End Set
    End Property


    <Category("BSCG"), Description("按下按钮外边框颜色")>
    Public Property BSLine_FocusedControlColor() As Color
        Get
            Return Line_FocusedControlColor.Second
        End Get
        Set(value As Color)
            Line_FocusedControlColor.First = value : Line_FocusedControlColor.Second = value : Invalidate()
        End Set
    End Property


    <Category("BSCG"), Description("按下按钮颜色")>
    Public Property BSFocusedControlColor() As Color
        Get
            Return FocusedControlColor.Second
        End Get
        Set(value As Color)
            FocusedControlColor.First = value : FocusedControlColor.Second = value : Invalidate()
        End Set
    End Property

    <Category("BSCG"), Description("进入高亮按钮颜色")>
    Public Property BSHeightLightControlColor() As Color
        Get
            Return HeightLightControlColor.Second
        End Get
        Set(value As Color)
            HeightLightControlColor.First = value : HeightLightControlColor.Second = value : Invalidate()
        End Set
    End Property

    <Category("BSCG"), Description("默认按钮颜色")>
    Public Property BSDefaultControlColor() As Color
        Get
            Return DefaultControlColor.Second
        End Get
        Set(value As Color)
            DefaultControlColor.First = value : DefaultControlColor.Second = value : Invalidate()
        End Set
    End Property

#End Region


#Region "创建控件的时候改不同属性用到的变量"
    ''' <summary>
    ''' `_Margin` is the padding `CalculateRect` keeps between the edges, the image and the text.
    ''' `_CornerRadius` drives both the painted outline and the clipping Region.
    ''' </summary>
    Private _CornerRadius As Integer = 2
    Private _Margin As Integer = 4
    Private _ImageSize As Size = New Size(16, 16)
    ''' <summary>
    ''' Hover or press state set by the mouse, key and focus handlers and read only while painting.
    ''' </summary>
    Private _ControlState As EnumControlState
#End Region
    Public Sub New()
        ' `UserPaint` with double buffering routes all drawing through `OnPaint`. `ResizeRedraw`
        ' forces a repaint on every size change.
        SetStyle(ControlStyles.UserPaint, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        SetStyle(ControlStyles.DoubleBuffer, True)
        SetStyle(ControlStyles.ResizeRedraw, True)
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        _ControlState = EnumControlState.Default
        MyBase.TextImageRelation = TextImageRelation.ImageBeforeText
        Size = New Size(100, 28)
        ' Clips the new 100 by 28 control to its rounded shape before the first paint.
        ResetRegion()
        Me.Cursor = Cursors.Hand


        ' Runs after the styles and size are set, so every instance starts with the three-item
        ' context menu attached.
        loadmenu()
    End Sub

    <Category("BSCG"), Description("圆角的半径值"), DefaultValue(2)>
    Public Property CornerRadius() As Integer
        Get
            Return _CornerRadius
        End Get
        Set(value As Integer)
            ' Only repaints; the new radius reaches the Region through the `ResetRegion` call
            ' inside `OnPaint`.
            _CornerRadius = value : Invalidate()
        End Set
    End Property

    <Category("BSCG"), Browsable(True), Description("图标大小"), DefaultValue(GetType(Size), "16,16")>
    Public Property ImageSize() As Size
        Get
            Return _ImageSize
        End Get
        Set(value As Size)
            _ImageSize = value : Invalidate()
        End Set
    End Property

    <Category("BSCG"), Browsable(True), Description("图标")>
    Overloads Property Image() As Image
        Get
            Return MyBase.Image
        End Get
        Set(value As Image)
            ' Repaints so `CalculateRect` can lay the text out again around the new image, or
            ' without one.
            MyBase.Image = value : Invalidate()
        End Set
    End Property

    <Category("BSCG"), Browsable(True), DefaultValue(GetType(TextImageRelation), "ImageBeforeText")>
    Overloads Property TextImageRelation() As TextImageRelation
        Get
            Return MyBase.TextImageRelation
        End Get
        Set(value As TextImageRelation)
            MyBase.TextImageRelation = value
        End Set
    End Property

#Region "鼠标响应，进入，出去，按下，弹起事件"
    ''' <summary>
    ''' `BackColor`, `TextAlign` and `ImageAlign` are re-declared read-only and hidden from the
    ''' designer, because painting ignores them. Fills come from the gradient fields, and text is
    ''' always centred inside its rectangle.
    ''' </summary>
    <Browsable(False)>
    Overloads ReadOnly Property BackColor() As Color
        Get
            Return MyBase.BackColor
        End Get
    End Property

    <Browsable(False)>
    Overloads ReadOnly Property TextAlign() As ContentAlignment
        Get
            Return MyBase.TextAlign
        End Get
    End Property

    <Browsable(False)>
    Overloads ReadOnly Property ImageAlign() As ContentAlignment
        Get
            Return MyBase.ImageAlign
        End Get
    End Property

    Protected Overrides Sub OnMouseEnter(e As EventArgs)
        MyBase.OnMouseEnter(e)
        ' The hover state shows only while `_BSIsJiaoDian` is False; a selected control keeps its
        ' Focused look.
        _ControlState = EnumControlState.HeightLight
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
        MyBase.OnMouseDown(e)
        ' The selection changes only on a left press, before the pressed state is shown.
        If e.Button = MouseButtons.Left Then
            If BSDuoXuan = True Then
                ' Toggling lets the same control be deselected by a second press.
                BSIsJiaoDian = Not BSIsJiaoDian
            Else
                ' Without `BSDuoXuan`, pressing a control that is already selected keeps it
                ' selected, and the setter's early exit means no event fires.
                BSIsJiaoDian = True
            End If

            ' Set after the selection change, so the repaint shows the pressed look together with
            ' the new selection.
            _ControlState = EnumControlState.Focused
            Invalidate()
        End If
    End Sub

    Protected Overrides Sub OnMouseLeave(e As EventArgs)
        MyBase.OnMouseLeave(e)
        _ControlState = EnumControlState.Default
        Invalidate()
    End Sub

    Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
        MyBase.OnMouseUp(e)
        If e.Button = MouseButtons.Left Then
            ' Returns to hover rather than default, since the pointer is still over the control
            ' when the button is released.
            _ControlState = EnumControlState.HeightLight : Invalidate()
        End If
    End Sub
#End Region

#Region "空格选择"
    Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
        MyBase.OnKeyDown(e)
        ' Space gives the pressed look only; it leaves `BSIsJiaoDian` unchanged.
        If e.KeyCode = Keys.Space Then _ControlState = EnumControlState.Focused : Invalidate()
    End Sub

    Protected Overrides Sub OnTextChanged(e As EventArgs)
        MyBase.OnTextChanged(e)
        Dim mxsizeF As SizeF = GetTXTSize(Me.Text, Me.Font)
        ' Auto-fits the width to the text plus 30 pixels. For example, a measured width of 70.4
        ' gives 100.4, which converts to a width of 100. Images are not counted in this width.
        Me.Width = mxsizeF.Width + 30
        Invalidate()

    End Sub
    Private Function GetTXTSize(ByVal str As String, ByVal myfont As Font) As SizeF

        ' A temporary Graphics from the control is used only for measuring and is disposed before
        ' the size is returned.
        Using g As Graphics = Me.CreateGraphics()
            Dim mxsizeF As SizeF = g.MeasureString(str, myfont)
            Return mxsizeF
        End Using

    End Function

    Protected Overrides Sub OnKeyUp(e As KeyEventArgs)
        MyBase.OnKeyUp(e)
        ' Releasing Space resets the look, and the base button raises Click, so keyboard activation
        ' reaches Click handlers. The selection itself only changes on a left mouse button press.
        If e.KeyCode = Keys.Space Then _ControlState = EnumControlState.Default : Invalidate()
    End Sub
#End Region

    Protected Overrides Sub OnGotFocus(e As EventArgs)
        MyBase.OnGotFocus(e)
        Invalidate()
    End Sub

    Protected Overrides Sub OnLostFocus(e As EventArgs)
        MyBase.OnLostFocus(e)
        ' Clears a hover or pressed look left over if focus moves away while the mouse or Space is
        ' still down.
        _ControlState = EnumControlState.Default
        Invalidate()
    End Sub

    Protected Overrides Sub OnResize(e As EventArgs)
        MyBase.OnResize(e)
        ' Rebuilds the Region for every new size, so the rounded clip always matches the bounds.
        ResetRegion()
    End Sub

    Protected Overrides Sub OnCreateControl()
        MyBase.OnCreateControl()
        ResetRegion()
    End Sub
#Region "描画"
    '中心函数
    Protected Overrides Sub OnPaint(e As PaintEventArgs)
        ' The base paint and background run first; the custom background and content are then
        ' drawn over them on the same Graphics.
        MyBase.OnPaint(e) : MyBase.OnPaintBackground(e)
        ' Re-clipping on every paint also picks up a changed `CornerRadius`, whose setter only
        ' invalidates.
        ResetRegion()
        Dim g As Graphics = e.Graphics
        DrawBackGround(g)
        DrawContent(g)
    End Sub

    Private Sub DrawBackGround(g As Graphics)
        GDIHelper.InitializeGraphics(g)
        ' Inset by one pixel on each side and shrunk by three. For 100 by 28 this gives 97 by 25
        ' at (1,1), leaving room for the border lines inside the clipped region.
        Dim rect As Rectangle = New Rectangle(1, 1, Width - 3, Height - 3)
        Dim path As RoundRectangle = New RoundRectangle(rect, New BRARORIA.CornerRadius(_CornerRadius))

        ' The selected flag is checked before the mouse state, so hover and press never change a
        ' selected control's fill.
        If _BSIsJiaoDian Then
            GDIHelper.FillRectangle(g, path, FocusedControlColor)
            GDIHelper.DrawPathBorder(g, path)
            GDIHelper.DrawPathInnerBorder(g, path, Line_FocusedControlColor.Second)
        Else
            Select Case _ControlState
                Case BRARORIA.EnumControlState.Default
                    ' In Default state, a Flat button draws no fill or border, leaving only what
                    ' the base paint produced.
                    If Not (FlatStyle = FlatStyle.Flat) Then
                        GDIHelper.FillRectangle(g, path, DefaultControlColor)
                        GDIHelper.DrawPathBorder(g, path)
                        GDIHelper.DrawPathInnerBorder(g, path, Line_DefaultControlColor.Second)
                    End If

                Case BRARORIA.EnumControlState.HeightLight
                    GDIHelper.FillRectangle(g, path, HeightLightControlColor)
                    GDIHelper.DrawPathBorder(g, path)
                    GDIHelper.DrawPathInnerBorder(g, path, Line_HeightLightControlColor.Second)

                Case BRARORIA.EnumControlState.Focused
                    GDIHelper.FillRectangle(g, path, FocusedControlColor)
                    GDIHelper.DrawPathBorder(g, path)
                    GDIHelper.DrawPathInnerBorder(g, path, Line_FocusedControlColor.Second)
            End Select
        End If

    End Sub

    Private Sub DrawContent(g As Graphics)
        Dim imageRect As Rectangle
        Dim textRect As Rectangle
        CalculateRect(imageRect, textRect)
        If Not Image Is Nothing Then
            ' The whole image is drawn, scaled into imageRect.
            g.DrawImage(Image, imageRect)
        End If
        ' `ForeColor` is only the fallback used when `_ControlState` matches none of the cases
        ' below.
        Dim txtcolor As Color = If(Enabled, ForeColor, UselessColor)

        If _BSIsJiaoDian Then
            txtcolor = If(Enabled, FocusedTxtColor, UselessColor)
        Else
            Select Case _ControlState
                Case EnumControlState.Default
                    txtcolor = If(Enabled, DefaultTxtColor, UselessColor)
                Case EnumControlState.HeightLight
                    txtcolor = If(Enabled, HeightLightTxtColor, UselessColor)
                Case EnumControlState.Focused
                    txtcolor = If(Enabled, FocusedTxtColor, UselessColor)

            End Select

        End If
        ' Text is centred inside `textRect`, so the alignment comes from `CalculateRect` rather
        ' than `TextAlign`.
        TextRenderer.DrawText(g, Text, Font, textRect, txtcolor, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter)


    End Sub

#End Region

#Region "处理按钮图片和文字的位置 图像的布局"
    Private Sub CalculateRect(ByRef imageRect As Rectangle, ByRef textRect As Rectangle)
        ' Without an image, the text gets the whole client area minus `_Margin` on every side, and
        ' `imageRect` stays Empty.
        imageRect = Rectangle.Empty : textRect = Rectangle.Empty
        If Image Is Nothing Then
            textRect = New Rectangle(_Margin, _Margin, Width - (_Margin * 2), Height - (_Margin * 2)) : Return
        End If
        Dim mTextSize As Size = TextRenderer.MeasureText(Text, Font)
        ' Room left for the text after the image and three margins. The measured width is capped
        ' at this, so long text is clipped to the space rather than pushing the image out.
        Dim maxTextWidth As Integer = Width - _ImageSize.Width - (_Margin * 3)
        Dim realTextWidth As Integer = If(mTextSize.Width >= maxTextWidth, maxTextWidth, mTextSize.Width)
        Dim dWidth As Integer = _Margin + _ImageSize.Width + realTextWidth
        '设置图片区域的大小
        Select Case TextImageRelation
            Case Windows.Forms.TextImageRelation.Overlay
                imageRect = New Rectangle(_Margin, (Height - _ImageSize.Height) / 2, _ImageSize.Width, _ImageSize.Height)
                textRect = New Rectangle(_Margin, _Margin, Width - _Margin * 2, Height)
            Case Windows.Forms.TextImageRelation.ImageAboveText
                imageRect = New Rectangle((Width - _ImageSize.Width) / 2, _Margin, _ImageSize.Width, _ImageSize.Height)
                textRect = New Rectangle(_Margin, imageRect.Bottom, Width - (_Margin * 2), Height - imageRect.Bottom - (_Margin))
            Case Windows.Forms.TextImageRelation.ImageBeforeText
                ' Centres the image-plus-text block of width `dWidth`. For a 100 by 28 control,
                ' 40-pixel text and a 16 by 16 image, `dWidth` is 4+16+40 = 60, so the image is at
                ' (20,6) and the text at x 40 with width 40. The division yields a Double that VB
                ' rounds to even, so 6.5 becomes 6.
                imageRect = New Rectangle((Width - dWidth) / 2, (Height - _ImageSize.Height) / 2, _ImageSize.Width, _ImageSize.Height)
                textRect = New Rectangle(imageRect.Right + _Margin, _Margin, realTextWidth, Height - (_Margin * 2))
            Case Windows.Forms.TextImageRelation.TextAboveImage
                imageRect = New Rectangle((Width - _ImageSize.Width) / 2, (Height - _ImageSize.Height - _Margin), _ImageSize.Width, _ImageSize.Height)
                textRect = New Rectangle(_Margin, _Margin, Width - (_Margin * 2), imageRect.Y - _Margin)
            Case Windows.Forms.TextImageRelation.TextBeforeImage
                ' Mirror of `ImageBeforeText`: the text starts at the block's left edge and the
                ' image is placed flush with its right edge.
                imageRect = New Rectangle((Width + dWidth) / 2 - _ImageSize.Width, (Height - _ImageSize.Height) / 2, _ImageSize.Width, _ImageSize.Height)
                textRect = New Rectangle((Width - dWidth) / 2, _Margin, realTextWidth, Height - (_Margin * 2))
        End Select
        ' Mirrors both rectangles across the width. In the example above, the image's right edge
        ' at 36 moves its X to 100 - 36 = 64.
        If RightToLeft = Windows.Forms.RightToLeft.Yes Then
            imageRect.X = Width - imageRect.Right
            textRect.X = Width - textRect.Right
        End If
    End Sub
#End Region

#Region "域的设置"
    Private Sub ResetRegion()
        ' At a radius of zero or below, the existing Region is left in place.
        If _CornerRadius > 0 Then
            Dim rect As Rectangle = New Rectangle(Point.Empty, Size)
            Dim path As RoundRectangle = New RoundRectangle(rect, New BRARORIA.CornerRadius(_CornerRadius))
            ' The old Region is disposed before a new one replaces it, because this runs on every
            ' paint and resize.
            If Region IsNot Nothing Then Region.Dispose()
            ' The Region copies the path's shape, so the temporary GraphicsPath can be disposed as
            ' soon as the Region is built.
            Using bezierPath As Drawing2D.GraphicsPath = path.ToGraphicsBezierPath()
                Region = New Region(bezierPath)
            End Using
        End If
    End Sub
#End Region

End Class
End Namespace
