' A Panel that paints its own background and a solid or dashed border, and clips itself to rounded
' corners. Every property setter invalidates the control, and OnPaint rebuilds the clipping Region
' from the current size and radius before drawing the fill and border through GDIHelper. A 100 ms
' timer shifts the dash offset so a dashed border appears to move. The panel, and any child
' control, raise the panel's MouseLeave only once the cursor is outside the panel's screen
' rectangle.
Imports System.ComponentModel
#Region "百思Panel容器边框线型"
Namespace BRARORIA.CustomLinePanel
    <DefaultEvent("Click"), Description("百思Panel容器边框线型"), ToolboxBitmap(GetType(System.Windows.Forms.Panel))>
    Public Class BSLinePanel
        Inherits Panel

        Public Sub New()
            ' User painting, with all painting done in WM_PAINT and double buffering, reduces
            ' flicker. ResizeRedraw repaints on every resize, which matters because the region and
            ' border depend on Size.
            Me.SetStyle(ControlStyles.UserPaint, True)
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
            Me.SetStyle(ControlStyles.DoubleBuffer, True)
            Me.SetStyle(ControlStyles.ResizeRedraw, True)
            Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            ' The timer starts disabled, and only the BSRunDotted setter turns it on or off.
            mTime.Interval = 100
            AddHandler mTime.Tick, AddressOf BeginTime
        End Sub
        Private mTime As New Timer
        Protected Overrides Sub Dispose(disposing As Boolean)
            ' The timer is released only on an explicit dispose, before the base Panel cleanup.
            If disposing Then mTime.Dispose()
            MyBase.Dispose(disposing)
        End Sub
        Private Sub BeginTime()
            mDottedOff += 1
            ' The offset cycles through 0 to 29, so one full cycle takes about 3 seconds at 100 ms
            ' per tick.
            If mDottedOff = 30 Then mDottedOff = 0
            MyBase.Invalidate()
            '虚线动态起点改变让虚线动起来
        End Sub
        Protected Overrides Sub OnControlAdded(e As ControlEventArgs)
            Dim cx = e.Control
            ' When the cursor leaves a child, the panel still gets MouseLeave if the cursor is
            ' also outside the panel.
            AddHandler cx.MouseLeave, AddressOf SubControlLeave
            MyBase.OnControlAdded(e)
        End Sub
        Protected Overrides Sub OnControlRemoved(e As ControlEventArgs)
            ' Unhooks the same handler so removed controls no longer report leaves to this panel.
            RemoveHandler e.Control.MouseLeave, AddressOf SubControlLeave
            MyBase.OnControlRemoved(e)
        End Sub

        Public Sub SubControlLeave(sender As Object, e As EventArgs)
            ' Mouse position is in screen coordinates, so the client rectangle is mapped to the
            ' screen before the test.
            If Not Me.RectangleToScreen(Me.ClientRectangle).Contains(Control.MousePosition) Then
                MyBase.OnMouseLeave(e)
            End If
        End Sub
        Private Sub ResetRegion()
            ' The region covers the full control size, while the border is drawn one pixel inside
            ' it.
            Dim rect = New Rectangle(Point.Empty, Size)

            Dim roundRect = New RoundRectangle(rect, New CornerRadius(CInt(mCornerRadius)))

            ' A new Region is built on each paint, so the old one is disposed before it is
            ' replaced.
            If Region IsNot Nothing Then Region.Dispose()
            Using path = roundRect.ToGraphicsBezierPath()
                Region = New Region(path)
            End Using
        End Sub
        ''' <summary>
        ''' 外框线条默认颜色
        ''' </summary>
        Private mLMoRenColor As Color = Color.FromArgb(255, 220, 220, 220)
        <Description("外框线条默认颜色"), Category("custom"), Browsable(True)>
        Public Property BSLMoRenColor() As Color
            Get
                Return mLMoRenColor
            End Get
            Set(value As Color)
                mLMoRenColor = value
                MyBase.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' 外框线条类型
        ''' </summary>
        Private mOutLineType As BSLINETYPR = BSLINETYPR.Solid
        <Description("外框线条类型"), Category("custom")>
        Public Property BSOutLineType() As BSLINETYPR
            Get
                Return mOutLineType
            End Get
            Set(value As BSLINETYPR)
                mOutLineType = value
                MyBase.Invalidate()
            End Set
        End Property

        ''' <summary>
        ''' 外框线条宽度
        ''' </summary>
        Private mOutLineWidth As Single = 1.0F

        ''' <summary>
        ''' The width is converted with CInt when drawing, so 1.5 becomes 2 and 0.4 becomes 0.
        ''' </summary>
        <Description("外框线条宽度"), Category("custom")>
        Public Property BSOutLineWidth() As Single
            Get
                Return mOutLineWidth
            End Get
            Set(value As Single)
                mOutLineWidth = value
                MyBase.Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' 虚线动态的起点位置
        ''' </summary>
        Private mDottedOff As Single = 0.0F
        ''' <summary>
        ''' Hidden from the property grid because the timer drives it. Setting it moves the dash
        ''' pattern.
        ''' </summary>
        <Description("虚线动态的起点位置"), Category("custom"), Browsable(False)>
        Public Property BSDottedOff() As Single
            Get
                Return mDottedOff
            End Get
            Set(value As Single)
                mDottedOff = value
                MyBase.Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' 是否开启动态的虚线显示
        ''' </summary>
        Private mRunDotted As Boolean = False
        <Description("是否开启动态的虚线显示"), Category("custom")>
        Public Property BSRunDotted() As Boolean
            Get
                Return mRunDotted
            End Get
            Set(value As Boolean)
                mRunDotted = value
                ' Turning the animation off freezes the dashes at their current offset.
                mTime.Enabled = mRunDotted
                MyBase.Invalidate()
            End Set
        End Property
        ''' <summary>
        ''' 圆角半径
        ''' </summary>
        Private mCornerRadius As Single = 0.0F
        <Description("圆角半径"), Category("custom")>
        Public Property BSCornerRadius() As Single
            Get
                Return mCornerRadius
            End Get
            Set(value As Single)
                ' Drawing and the region use CInt of this value, so fractional radii are rounded.
                mCornerRadius = value
                MyBase.Invalidate()
            End Set
        End Property


#Region "重载方法"
        Protected Overrides Sub OnMouseLeave(e As EventArgs)
            ' Moving from the panel onto a child fires a leave while the cursor is still inside,
            ' and this check suppresses it.
            If Not Me.RectangleToScreen(Me.ClientRectangle).Contains(Control.MousePosition) Then
                MyBase.OnMouseLeave(e)
                MyBase.Invalidate()
            End If

        End Sub


        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            MyBase.OnPaintBackground(e)
            ' The region is rebuilt every paint so it follows the current Size and radius.
            ResetRegion()
            DrawBackGround(e.Graphics)
            MyBase.OnPaint(e)
        End Sub
        Private Sub DrawBackGround(ByVal g As Graphics)

            GDIHelper.InitializeGraphics(g)
            Dim rect As Rectangle
            Dim roundRect As RoundRectangle
            Dim rectIn As Rectangle
            Dim roundRectIn As RoundRectangle
            ' With no radius, a 100x50 panel draws its border at 0,0,99,49 and fills 1,1,97,47.
            ' With a radius, both are inset by one pixel: 1,1,98,48 and 2,2,96,46.
            If mCornerRadius = 0 Then
                rect = New Rectangle(0, 0, Width - 1, Height - 1)
                roundRect = New RoundRectangle(rect, New CornerRadius(CInt(mCornerRadius)))
                rectIn = New Rectangle(1, 1, Width - 3, Height - 3)
                roundRectIn = New RoundRectangle(rectIn, New CornerRadius(CInt(mCornerRadius)))
            Else
                rect = New Rectangle(1, 1, Width - 2, Height - 2)
                roundRect = New RoundRectangle(rect, New CornerRadius(CInt(mCornerRadius)))
                rectIn = New Rectangle(2, 2, Width - 4, Height - 4)
                roundRectIn = New RoundRectangle(rectIn, New CornerRadius(CInt(mCornerRadius)))
            End If
            ' BackColor is passed as both gradient colors, which gives a plain fill inside the
            ' border.
            GDIHelper.FillRectangle(g, roundRectIn, New GradientColor(BackColor, BackColor, Nothing, Nothing))
            If BSOutLineType = BSLINETYPR.Solid Then
                GDIHelper.DrawPathInnerBorder(g, roundRect, mLMoRenColor,
                                         CInt(BSOutLineWidth))
            Else
                ' Any type other than Solid draws dashes, offset by BSDottedOff so the timer ticks
                ' move them.
                GDIHelper.DrawPathOuterBorderXuXian(g, roundRect, mLMoRenColor,
                                         CInt(BSOutLineWidth), BSDottedOff)
            End If
        End Sub
#End Region
    End Class

End Namespace


#End Region
