' Paints a round, animated button on a panel: a soft outer glow, seven coloured dots, a solid
' inner circle, an optional image and a caption. Hovering or pressing puts the dots back at the
' centre and starts two timers: Timer1 shrinks the glow inset SideWidth from 20 to 14, and Timer2
' moves the dots and bounces them off the edges. After seven bounces in all, or when the mouse
' leaves, the shared flag fangxiang turns False. Timer1 then grows the inset back to 20, and
' Timer2 fades the dots out and stops. Setters and timer ticks only change state and invalidate;
' all drawing happens in SurroundingSub.
Imports System.Drawing.Drawing2D
Imports CyteRo.BRARORIA
Imports System.ComponentModel

<ToolboxItem(True)> _
<DefaultEvent("Click")> _
<ToolboxBitmap(GetType(System.Windows.Forms.Button))> _
<Description("百思按钮控件")> _
Public Class BSRoundButton
    Inherits System.Windows.Forms.Panel

    ''' <summary>
    ''' Current inset of the outer glow from the top edge. Timer1 moves it between 14 (hovered) and
    ''' 20 (idle), and it is also the top of the inner circle and the image.
    ''' </summary>
    Dim SideWidth As Single = 20.0!
    Dim mSideWidth As Single = 20.0!
    ''' <summary>
    ''' Fixed inset that sizes the inner circle: its diameter is Height minus twice this, e.g. 180 -
    ''' 64 = 116.
    ''' </summary>
    Dim OffSideWidth As Single = 32.0!
    ''' <summary>
    ''' True while the dots move and the inset shrinks; False while the dots fade and the inset
    ''' grows back.
    ''' </summary>
    Dim fangxiang As Boolean = True
#Region "属性设置"
    ''' <summary>
    ''' Fill of the inner circle. The setter invalidates only on a real change. Invalidate just
    ''' queues a repaint, so the assignment after it is still painted.
    ''' </summary>
    <Category("图片设置")> _
    <Browsable(True)> _
 <Description("圆形颜色.")> _
 <DefaultValue(GetType(Color), "255,255,255,255")> _
        Public Property BSBackColor() As Color
        Get
            Return _backcolor
        End Get
        Set(ByVal value As Color)
            If _backcolor <> value Then
                Me.Invalidate()
            End If
            _backcolor = value
        End Set
    End Property
    Private _backcolor As Color = Color.FromArgb(255, 255, 255, 255)

    ''' <summary>
    ''' Gives only the RGB of the outer glow and the dots. Its alpha is ignored, because the paint
    ''' code builds its own alphas.
    ''' </summary>
    <Category("图片设置")> _
    <Browsable(True)> _
       <Description("背景渐变颜色.")> _
       <DefaultValue(GetType(Color), "255,255,255,255")> _
        Public Property BSBackSmoothColor() As Color
        Get
            Return _backSmoothcolor
        End Get
        Set(ByVal value As Color)
            If _backSmoothcolor <> value Then
                Me.Invalidate()
            End If
            _backSmoothcolor = value
        End Set
    End Property
    Private _backSmoothcolor As Color = Color.FromArgb(255, 255, 255, 255)


    ''' <summary>
    ''' Invalidates on every assignment, even of the same image. Nothing skips image drawing.
    ''' </summary>
    <Category("图片设置")> _
   <Browsable(True)> _
   <Description("图片")> _
        Public Property BSImage() As Image
        Get
            Return _Image
        End Get
        Set(ByVal value As Image)
            Me.Invalidate()
            _Image = value
        End Set
    End Property
    Private _Image As Image

    ''' <summary>
    ''' Declared Overloads, so it hides the inherited Panel property by signature. The paint code
    ''' reads this field, not the base control's layout.
    ''' </summary>
    <Category("图片设置")> _
  <Browsable(True)> _
  <Description("图像布局")> _
    Public Overloads Property BackgroundImageLayout() As ImageLayout
        Get
            Return _BackgroundImageLayout
        End Get
        Set(ByVal value As ImageLayout)
            Me.Invalidate()
            _BackgroundImageLayout = value
        End Set
    End Property
    Private _BackgroundImageLayout As ImageLayout = ImageLayout.Center

    ''' <summary>
    ''' Recomputed and reassigned in every paint that draws an image, so a value set from outside is
    ''' overwritten.
    ''' </summary>
    <Category("图片设置")> _
   <Browsable(True)> _
 <Description("位置.")> _
 <DefaultValue(GetType(Point), "0,0")> _
    Public Property BSPosition() As PointF
        Get
            Return _position
        End Get
        Set(ByVal value As PointF)
            If (_position <> value) Then
                Me.Invalidate()
            End If
            _position = value
        End Set
    End Property
    Private _position As PointF

    ''' <summary>
    ''' Image draw size, used only by the None and Tile layouts; the other layouts use the image's
    ''' own size.
    ''' </summary>
    <Category("图片设置")> _
    <Browsable(True)> _
  <Description("大小.")> _
  <DefaultValue(GetType(System.Drawing.Size), "120,45")> _
    Public Property BSSize() As Size
        Get
            Return _size
        End Get
        Set(ByVal value As Size)
            If (_size <> value) Then
                Me.Invalidate()
            End If
            _size = value
        End Set
    End Property
    Private _size As Size = New Size(120, 45)

    ''' <summary>
    ''' Invalidates on every assignment. The caption is drawn with this font across the whole client
    ''' area.
    ''' </summary>
    <Category("文本设置")> _
   <Browsable(True)> _
   <Description("字体.")> _
 <DefaultValue(GetType(Font), "宋体")> _
    Public Property BSFont() As Font
        Get
            Return _font
        End Get
        Set(ByVal value As Font)
            Me.Invalidate()
            _font = value
        End Set
    End Property
    Private _font As New Font("宋体", 9)

    <Category("文本设置")> _
    <Browsable(True)> _
   <Description("字体颜色.")> _
 <DefaultValue(GetType(Color), "255, 0, 0, 0")> _
    Public Property BSFontColor() As Color
        Get
            Return _FontColor
        End Get
        Set(ByVal value As Color)
            If _FontColor <> value Then
                Me.Invalidate()
            End If
            _FontColor = value
        End Set
    End Property
    Private _FontColor As Color = Color.FromArgb(255, 0, 0, 0) '字体颜色为黑色

    ''' <summary>
    ''' Horizontal placement of the caption within the full client rectangle, not within the inner
    ''' circle.
    ''' </summary>
    <Category("文本设置")> _
   <Browsable(True)> _
   <Description("水平对齐方式.")> _
 <DefaultValue(GetType(System.Drawing.StringAlignment), "Center")> _
    Public Property BSAlignment() As System.Drawing.StringAlignment
        Get
            Return _Alignment
        End Get
        Set(ByVal value As System.Drawing.StringAlignment)
            If _Alignment <> value Then
                _Alignment = value
                Me.Invalidate()
            End If
        End Set
    End Property
    Private _Alignment As StringAlignment = StringAlignment.Center

    ''' <summary>
    ''' Vertical placement of the caption within the full client rectangle, not within the inner
    ''' circle.
    ''' </summary>
    <Category("文本设置")> _
      <Browsable(True)> _
     <Description("垂直对齐方式.")> _
 <DefaultValue(GetType(System.Drawing.StringAlignment), "Center")> _
    Public Property BSLineAlignment() As System.Drawing.StringAlignment
        Get
            Return _LineAlignment
        End Get
        Set(ByVal value As System.Drawing.StringAlignment)
            If _LineAlignment <> value Then
                _LineAlignment = value
                Me.Invalidate()
            End If
        End Set
    End Property
    Private _LineAlignment As StringAlignment = StringAlignment.Center

    ''' <summary>
    ''' Caption drawn last, on top of the circles and the image.
    ''' </summary>
    <Category("文本设置")> _
     <Browsable(True)> _
     <Description("固定文本.")> _
 <DefaultValue(GetType(String), "输入文本")> _
    Public Property BSTxt() As String
        Get
            Return _Txt
        End Get
        Set(ByVal value As String)
            If _Txt <> value Then
                Me.Invalidate()
            End If
            _Txt = value
        End Set
    End Property
    Private _Txt As String = "输入文本"

    ''' <summary>
    ''' Dot speed in pixels per Timer2 tick. A change takes effect only when intload next recomputes
    ''' the velocities, on the next mouse enter or press.
    ''' </summary>
    <Category("图片设置")> _
    <Browsable(True)> _
      <Description("速度.")> _
<DefaultValue(GetType(Single), "8")> _
    Public Property BSSpeed() As Single
        Get
            Return _speed
        End Get
        Set(ByVal value As Single)
            If Not _speed = value Then
                Me.Invalidate()
            End If
            _speed = value
        End Set
    End Property
    Private _speed As Single = 8.0F

#End Region

#Region "子控件重画"

    ''' <summary>
    ''' Hooks each child's MouseLeave, so leaving a child can also end the hover state of this
    ''' button.
    ''' </summary>
    Protected Overrides Sub OnControlAdded(ByVal e As ControlEventArgs)
        Dim control As Control = e.Control
        AddHandler control.MouseLeave, New EventHandler(AddressOf Me.SubControlLeave)
        MyBase.OnControlAdded(e)
    End Sub
    ''' <summary>
    ''' Suppresses MouseLeave while the cursor is still inside the button's screen rectangle, e.g.
    ''' when it moves onto a child control, so the hover animation is not reversed.
    ''' </summary>
    Protected Overrides Sub OnMouseLeave(ByVal e As EventArgs)
        If Not Me.RectangleToScreen(Me.ClientRectangle).Contains(Control.MousePosition) Then
            MyBase.OnMouseLeave(e)
        End If
    End Sub
    ''' <summary>
    ''' Raises this panel's MouseLeave only when the cursor has left the panel itself, not just a
    ''' child.
    ''' </summary>
    Public Sub SubControlLeave(ByVal sender As Object, ByVal e As EventArgs)
        If Not Me.RectangleToScreen(Me.ClientRectangle).Contains(Control.MousePosition) Then
            MyBase.OnMouseLeave(e)
        End If
    End Sub


#End Region

    ''' <summary>
    ''' Recentres each dot for the new size by offsetting half its size, e.g. width 180 and an
    ''' 18-pixel dot give X = 90 - 9 = 81.
    ''' </summary>
    Private Sub BSRoundButton_Resize(sender As Object, e As EventArgs) Handles Me.Resize
        For i As Integer = 0 To mySpotList.Length - 1
            mySpotList(i).weizhi = New PointF(Me.Width / 2 - mySpotList(i).msize.Width / 2, Me.Height / 2 - mySpotList(i).msize.Height / 2)
        Next
        Me.Invalidate()
    End Sub

    Private Sub BSRoundButton_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        SurroundingSub(e.Graphics)
    End Sub

    Private Sub SurroundingSub(ByVal g As Graphics)
        ' Draws nothing, not even the caption, unless both sides exceed twice the inset; e.g. a
        ' 40x40 button at inset 20 stays blank.
        If Me.Width > SideWidth * 2.0F And Me.Height > SideWidth * 2.0F Then
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.InterpolationMode = InterpolationMode.HighQualityBicubic
            g.CompositingQuality = CompositingQuality.HighQuality

            Dim gp As New GraphicsPath() '定义一个GraphicsPath
            ' Outer circle: diameter Height - 2*SideWidth, centred horizontally, top at SideWidth.
            ' At 180x180 that is a 140-pixel circle at (20, 20) with inset 20, and a 152-pixel
            ' circle at (14, 14) with inset 14. A Width smaller than the diameter gives a negative
            ' X, and the circle is clipped.
            gp.AddEllipse((Me.Width - (Me.Height - SideWidth * 2)) / 2, SideWidth, Me.Height - SideWidth * 2, Me.Height - SideWidth * 2)
            Dim PGB As New PathGradientBrush(gp)
            ' An opaque centre fading to fully transparent edges produces the glow.
            PGB.CenterColor = Color.FromArgb(255, BSBackSmoothColor.R, BSBackSmoothColor.G, BSBackSmoothColor.B) '设置辐射的中心颜色
            Dim Colors As Color() = {Color.FromArgb(0, BSBackSmoothColor.R, BSBackSmoothColor.G, BSBackSmoothColor.B)} '设置辐射的四周颜色
            PGB.SurroundColors = Colors
            g.FillEllipse(PGB, (Me.Width - (Me.Height - SideWidth * 2)) / 2, SideWidth, Me.Height - SideWidth * 2, Me.Height - SideWidth * 2)

            ' Dots are drawn after the glow and before the inner circle, so a dot passing under
            ' the inner circle is hidden by it.
            For i As Integer = 0 To mySpotList.Length - 1
                GDIHelper.FillEllipse(g, New RectangleF(mySpotList(i).weizhi, mySpotList(i).msize), Color.FromArgb(mySpotList(i).mtouming, BSBackSmoothColor.R, BSBackSmoothColor.G, BSBackSmoothColor.B))
            Next

            ' Reuses the same brush with centre and edge set to one colour, so it fills solidly.
            PGB.CenterColor = BSBackColor '设置辐射的中心颜色
            Dim Colors1 As Color() = {BSBackColor}
            PGB.SurroundColors = Colors1
            ' Inner circle: diameter Height - 64, centred horizontally, but its top stays at
            ' SideWidth. At 180x180 with inset 20 it spans (32, 20) to (148, 136), and it moves up
            ' as the inset shrinks.
            g.FillEllipse(PGB, (Me.Width - (Me.Height - OffSideWidth * 2)) / 2, SideWidth, Me.Height - OffSideWidth * 2, Me.Height - OffSideWidth * 2)
            PGB.Dispose()
            gp.Dispose()

            If BSImage IsNot Nothing Then
                ' Each layout centres a chosen size inside the inner circle's square. None and
                ' Tile use BSSize; Center, Stretch and Zoom use the image's own size, and Zoom
                ' calls the helper without a draw size. E.g. a 32x32 image with Center at 180x180
                ' and inset 20 gives X = 32 + (116 - 32) / 2 = 74 and Y = 20 + 42 = 62.
                Select Case BackgroundImageLayout
                    Case ImageLayout.None
                        Dim rect As Size = New Size(CInt(Me.Height - OffSideWidth * 2), CInt(Me.Height - OffSideWidth * 2))
                        Dim Size As Size = BSSize
                        ' Writing BSPosition here invalidates again only when the computed point
                        ' differs from the last one, such as while the inset animates.
                        BSPosition = New PointF((Me.Width - (Me.Height - OffSideWidth * 2)) / 2 + (rect.Width - Size.Width) / 2, SideWidth + CInt((rect.Height - Size.Height) / 2))
                        GDIHelper.DrawImage(g, New Rectangle(New Point(CInt(BSPosition.X), CInt(BSPosition.Y)), BSImage.Size), BSImage, BSSize)
                    Case ImageLayout.Tile
                        Dim rect As Size = New Size(CInt(Me.Height - OffSideWidth * 2), CInt(Me.Height - OffSideWidth * 2))
                        Dim Size As Size = BSSize
                        BSPosition = New PointF((Me.Width - (Me.Height - OffSideWidth * 2)) / 2 + (rect.Width - Size.Width) / 2, SideWidth + CInt((rect.Height - Size.Height) / 2))
                        GDIHelper.DrawImage(g, New Rectangle(New Point(CInt(BSPosition.X), CInt(BSPosition.Y)), BSImage.Size), BSImage, BSSize)
                    Case ImageLayout.Center
                        Dim rect As Size = New Size(CInt(Me.Height - OffSideWidth * 2), CInt(Me.Height - OffSideWidth * 2))
                        Dim Size As Size = BSImage.Size
                        BSPosition = New PointF((Me.Width - (Me.Height - OffSideWidth * 2)) / 2 + (rect.Width - Size.Width) / 2, SideWidth + CInt((rect.Height - Size.Height) / 2))
                        GDIHelper.DrawImage(g, New Rectangle(New Point(CInt(BSPosition.X), CInt(BSPosition.Y)), BSImage.Size), BSImage, BSImage.Size)
                    Case ImageLayout.Stretch
                        Dim rect As Size = New Size(CInt(Me.Height - OffSideWidth * 2), CInt(Me.Height - OffSideWidth * 2))
                        Dim Size As Size = BSImage.Size
                        BSPosition = New PointF((Me.Width - (Me.Height - OffSideWidth * 2)) / 2 + (rect.Width - Size.Width) / 2, SideWidth + CInt((rect.Height - Size.Height) / 2))
                        GDIHelper.DrawImage(g, New Rectangle(New Point(CInt(BSPosition.X), CInt(BSPosition.Y)), BSImage.Size), BSImage, BSImage.Size)
                    Case ImageLayout.Zoom
                        Dim rect As Size = New Size(CInt(Me.Height - OffSideWidth * 2), CInt(Me.Height - OffSideWidth * 2))
                        Dim Size As Size = BSImage.Size
                        BSPosition = New PointF((Me.Width - (Me.Height - OffSideWidth * 2)) / 2 + (rect.Width - Size.Width) / 2, SideWidth + CInt((rect.Height - Size.Height) / 2))
                        GDIHelper.DrawImage(g, New Rectangle(New Point(CInt(BSPosition.X), CInt(BSPosition.Y)), BSImage.Size), BSImage)
                End Select
            End If

            ' The caption is laid out over the whole control, so its alignment is relative to the
            ' control's bounds, not to the circles.
            Dim r As Rectangle = New Rectangle(New Point(0, 0), Me.Size)
            Dim drawFormat As System.Drawing.StringFormat = New StringFormat
            drawFormat.Alignment = BSAlignment
            drawFormat.LineAlignment = BSLineAlignment
            Dim sbrush As SolidBrush = New SolidBrush(BSFontColor)
            g.DrawString(BSTxt, BSFont, sbrush, r, drawFormat)
            sbrush.Dispose()
            drawFormat.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Fires only after OnMouseLeave or SubControlLeave has confirmed that the cursor is outside
    ''' the button.
    ''' </summary>
    Private Sub BSRoundButton_MouseLeave(sender As Object, e As EventArgs) Handles Me.MouseLeave
        ' Resets the counter for the fade phase unless fading has already begun. Clearing the
        ' flag makes Timer1 grow the inset back to 20 and makes Timer2 fade the dots if it is
        ' running.
        If fangxiang Then
            jishu = 0
        End If
        Timer1.Start()
        fangxiang = False
    End Sub

    ''' <summary>
    ''' Restarts the burst: the dots return to the centre with fresh velocities, the counter clears,
    ''' and both timers run in the moving phase.
    ''' </summary>
    Private Sub BSRoundButton_MouseEnter(sender As Object, e As EventArgs) Handles Me.MouseEnter
        jishu = 0
        Call intload()
        Timer1.Start()
        Timer2.Start()
        fangxiang = True
    End Sub

    ''' <summary>
    ''' Moves the inset one pixel per tick, toward 14 while fangxiang is True and toward 20
    ''' otherwise, then stops itself. A full change takes six ticks.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If fangxiang = True Then
            SideWidth = SideWidth - 1
            If SideWidth <= 14 Then
                SideWidth = 14
                Timer1.Stop()
            End If
            Me.Invalidate()
        Else
            SideWidth = SideWidth + 1
            If SideWidth >= 20 Then
                SideWidth = 20
                Timer1.Stop()
            End If
            Me.Invalidate()
        End If
    End Sub

#Region "装B设计"
    ''' <summary>
    ''' 对象集合Struct
    ''' </summary>
    ''' <remarks></remarks>
    Public Structure SpotList
        ''' <summary>
        ''' 辐射起点坐标
        ''' </summary>
        ''' <remarks></remarks>
        Dim qidian As PointF
        ''' <summary>
        ''' 辐射现在坐标
        ''' </summary>
        ''' <remarks></remarks>
        Dim weizhi As PointF
        ''' <summary>
        ''' 辐射速度X
        ''' </summary>
        ''' <remarks></remarks>
        Dim x As Single
        ''' <summary>
        ''' 辐射速度y
        ''' </summary>
        ''' <remarks></remarks>
        Dim y As Single
        ''' <summary>
        ''' 辐射大小
        ''' </summary>
        ''' <remarks></remarks>
        Dim msize As Size
        ''' <summary>
        ''' 透明度0-255
        ''' </summary>
        ''' <remarks></remarks>
        Dim mtouming As Integer
    End Structure
    ''' <summary>
    ''' Index bound 6 makes seven dots, matching the count of 7 that both Timer2 phases wait for.
    ''' </summary>
    Dim mySpotList(6) As SpotList
    ''' <summary>
    ''' Shared counter: total edge bounces while the dots move, then the number of fully faded dots
    ''' while they fade.
    ''' </summary>
    Dim jishu As Integer = 0
    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
        ' Double buffering plus UserPaint and AllPaintingInWmPaint let the frequent timer repaints
        ' draw off-screen in one pass, without a separate background erase.
        SetStyle(ControlStyles.DoubleBuffer, True)
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        SetStyle(ControlStyles.UserPaint, True)
        Me.Size = New Size(180, 180)
        '设置显示鼠标形状
        Me.Cursor = Cursors.Hand
        UpdateStyles()

        ' Seeds the dots so the first paint has positions and colours even before any hover.
        Call intload()
    End Sub
    ''' <summary>
    ''' Puts every dot's top-left corner at the control's exact centre and gives it a fixed size,
    ''' alpha and direction. Velocity is BSSpeed times the cosine and sine of a fixed angle in
    ''' degrees. E.g. speed 8 at 145 degrees gives x ≈ -6.55 and y ≈ 4.59, moving left and down
    ''' because screen Y grows downward.
    ''' </summary>
    Private Sub intload()
        Dim rd As New System.Random
        Dim degree As Double = 0.0
        degree = rd.Next(0, 360) '随机生成0-360
        mySpotList(0).weizhi = New PointF(Me.Width / 2, Me.Height / 2)
        mySpotList(0).msize = New Size(18, 18)
        mySpotList(0).mtouming = 80
        ' Speed 8 at 15 degrees gives x ≈ 7.73 and y ≈ 2.07, a shallow move to the right.
        mySpotList(0).x = BSSpeed * Math.Cos(((15 * Math.PI) / 180))
        mySpotList(0).y = BSSpeed * Math.Sin(((15 * Math.PI) / 180))

        degree = rd.Next(0, 360) '随机生成0-360
        mySpotList(1).weizhi = New PointF(Me.Width / 2, Me.Height / 2)
        mySpotList(1).msize = New Size(13, 13)
        mySpotList(1).mtouming = 180
        mySpotList(1).x = BSSpeed * Math.Cos(((145 * Math.PI) / 180))
        mySpotList(1).y = BSSpeed * Math.Sin(((145 * Math.PI) / 180))

        degree = rd.Next(0, 360) '随机生成0-360
        mySpotList(2).weizhi = New PointF(Me.Width / 2, Me.Height / 2)
        mySpotList(2).msize = New Size(8, 8)
        mySpotList(2).mtouming = 160
        mySpotList(2).x = BSSpeed * Math.Cos(((160 * Math.PI) / 180))
        mySpotList(2).y = BSSpeed * Math.Sin(((160 * Math.PI) / 180))

        degree = rd.Next(0, 360) '随机生成0-360
        mySpotList(3).weizhi = New PointF(Me.Width / 2, Me.Height / 2)
        mySpotList(3).msize = New Size(15, 15)
        mySpotList(3).mtouming = 50
        mySpotList(3).x = BSSpeed * Math.Cos(((240 * Math.PI) / 180))
        mySpotList(3).y = BSSpeed * Math.Sin(((240 * Math.PI) / 180))

        degree = rd.Next(0, 360) '随机生成0-360
        mySpotList(4).weizhi = New PointF(Me.Width / 2, Me.Height / 2)
        mySpotList(4).msize = New Size(6, 6)
        mySpotList(4).mtouming = 180
        mySpotList(4).x = BSSpeed * Math.Cos(((285 * Math.PI) / 180))
        mySpotList(4).y = BSSpeed * Math.Sin(((285 * Math.PI) / 180))

        degree = rd.Next(0, 360) '随机生成0-360
        mySpotList(5).weizhi = New PointF(Me.Width / 2, Me.Height / 2)
        mySpotList(5).msize = New Size(11, 11)
        mySpotList(5).mtouming = 150
        mySpotList(5).x = BSSpeed * Math.Cos(((300 * Math.PI) / 180))
        mySpotList(5).y = BSSpeed * Math.Sin(((300 * Math.PI) / 180))

        degree = rd.Next(0, 360) '随机生成0-360
        mySpotList(6).weizhi = New PointF(Me.Width / 2, Me.Height / 2)
        mySpotList(6).msize = New Size(9, 9)
        mySpotList(6).mtouming = 100
        mySpotList(6).x = BSSpeed * Math.Cos(((315 * Math.PI) / 180))
        mySpotList(6).y = BSSpeed * Math.Sin(((315 * Math.PI) / 180))
    End Sub
    ''' <summary>
    ''' While fangxiang is True, it steps every dot and counts edge bounces. Otherwise it lowers
    ''' every dot's alpha and counts the dots that reach zero.
    ''' </summary>
    Private Sub Timer2_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer2.Tick
        If fangxiang = True Then
            For i As Integer = 0 To mySpotList.Length - 1
                mySpotList(i).weizhi.X = mySpotList(i).weizhi.X + mySpotList(i).x
                mySpotList(i).weizhi.Y = mySpotList(i).weizhi.Y + mySpotList(i).y
                ' Hitting a side reverses both components, so the dot retraces its path instead of
                ' reflecting, then takes one step back inside. E.g. at width 180, dot 0 starts at
                ' X 90 with x ≈ 7.73 and passes 180 - 18 = 162 on its tenth tick.
                If (mySpotList(i).weizhi.X <= 0) Or (mySpotList(i).weizhi.X > Me.Size.Width - mySpotList(i).msize.Width) Then
                    mySpotList(i).x = mySpotList(i).x * -1
                    mySpotList(i).y = mySpotList(i).y * -1
                    jishu += 1
                    mySpotList(i).weizhi.X = mySpotList(i).weizhi.X + mySpotList(i).x
                    mySpotList(i).weizhi.Y = mySpotList(i).weizhi.Y + mySpotList(i).y
                ElseIf (mySpotList(i).weizhi.Y <= 0) Or (mySpotList(i).weizhi.Y >= Me.Size.Height - mySpotList(i).msize.Height) Then
                    mySpotList(i).y = mySpotList(i).y * -1
                    mySpotList(i).x = mySpotList(i).x * -1
                    jishu += 1
                    mySpotList(i).weizhi.X = mySpotList(i).weizhi.X + mySpotList(i).x
                    mySpotList(i).weizhi.Y = mySpotList(i).weizhi.Y + mySpotList(i).y
                End If
            Next
            ' Seven bounces across all dots, not per dot, end the moving phase. The counter resets
            ' so the fade phase counts dots from zero.
            If jishu >= 7 Then
                fangxiang = False
                jishu = 0
            End If
        Else
            For i As Integer = 0 To mySpotList.Length - 1
                ' Skips dots that have already faded, so each dot adds to the counter only once.
                If mySpotList(i).mtouming = 0 Then
                    Continue For
                End If
                ' Alpha drops by 20 per tick and is clamped at 0: e.g. 80 fades in 4 ticks, 150 in
                ' 8 and 180 in 9.
                mySpotList(i).mtouming = mySpotList(i).mtouming - 20
                If mySpotList(i).mtouming <= 0 Then
                    jishu += 1
                    mySpotList(i).mtouming = 0
                End If
            Next
            ' Timer2 stops only here, once all seven dots are transparent; a later enter or press
            ' restarts it.
            If jishu >= 7 Then
                Timer2.Stop()
            End If
        End If
        Me.Invalidate()
    End Sub
    ''' <summary>
    ''' A press restarts the same burst as entering, even while the mouse is already over the
    ''' button.
    ''' </summary>
    Private Sub BSRoundButton_MouseDown(sender As Object, e As MouseEventArgs) Handles Me.MouseDown
        jishu = 0
        Call intload()
        Timer1.Start()
        Timer2.Start()
        fangxiang = True
    End Sub

#End Region

End Class
