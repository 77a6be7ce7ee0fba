' Draws a clickable header bar for a collapsible navigation section and drives a linked
' BSNavigationBarPanel that sits directly beneath it. Clicking toggles BSZhangKai. That shows and
' sizes the linked panel or hides it, and when opening it closes every other BSNavigationBarTop in
' the same parent Panel. Location and size changes keep the linked panel pinned under the header
' and as wide as it. Two timers, jinru and likai, fade the painted background darker while the
' pointer is over the bar and back toward BSBackColor after it leaves; OnPaint reads the shared
' BSColorR/G/B channels on each repaint. A small PanelCheckLabel component class follows.
Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms

''' <summary>
''' ToolboxBitmap reuses the standard Button image in the designer toolbox, and DefaultEvent makes a
''' designer double-click generate a Click handler.
''' </summary>
<ToolboxBitmap(GetType(Button)), DefaultEvent("Click"), Description("百思按钮控件")>
Public Class BSNavigationBarTop
    Inherits CyteRo.BRARORIA.CustomPanel.BSPanel
   
#Region "属性"
    '基础属性
    Private _BSTextColor As Color = Color.FromArgb(0, 0, 0)
    Private _BSTextFont As New Font("宋体", 9)
    Private _BSText As String

    Private _BSBackColor As Color = Color.FromArgb(255, 255, 255)
    ''' <summary>
    ''' How far any channel may darken below BSBackColor before the hover fade stops; it is compared
    ''' against the drop in each channel, not the absolute value.
    ''' </summary>
    Private _BSColorDepth As Integer = 5
    ''' <summary>
    ''' Set between MouseDown and MouseUp so OnPaint can shift icons and text one pixel right and
    ''' down for a pressed look.
    ''' </summary>
    Private MouseIsDown As Boolean = False
    ''' <summary>
    ''' BSColorR, BSColorG and BSColorB hold the background colour actually painted. They start at
    ''' 255 to match the default white BSBackColor, the timers move them, and the BSBackColor setter
    ''' resets them.
    ''' </summary>
    Private BSColorR As Integer = 255
    Private BSColorG As Integer = 255
    Private BSColorB As Integer = 255
    ''' <summary>
    ''' Amount added or subtracted per channel on each timer tick.
    ''' </summary>
    Private BSColorLong As Integer = 2

    '图标属性
    Private _BSIcoImage As Bitmap
    Private _BSIcoSize As Size = New Size(16, 16)
    Private _BSSegmentingLineColor As Color = Color.FromArgb(240, 241, 245)
    Private _BSShowSegmentingLineLeft As Boolean = False
    Private _BSShowSegmentingLineRight As Boolean = False
    ''' <summary>
    ''' Percentage of the control height covered by the left and right separator lines; the setter
    ''' clamps it to 0..100.
    ''' </summary>
    Private _BSShowSegmentingLineChang As Integer = 50

    ''' <summary>
    ''' The four frame flags each draw a one-pixel edge line in the separator colour; they are
    ''' independent of the separator lines.
    ''' </summary>
    Private _BSFrameTop As Boolean = False
    Private _BSFrameButton As Boolean = False
    Private _BSFrameLeft As Boolean = False
    Private _BSFrameRight As Boolean = False
#End Region

    ''' <summary>
    ''' _BSIcoImage_max is drawn at the right edge while expanded and _BSIcoImage_min while
    ''' collapsed, both at _BSIcoSize_right.
    ''' </summary>
    Private _BSIcoImage_max As Bitmap
    Private _BSIcoSize_right As Size = New Size(16, 16)
    Private _BSIcoImage_min As Bitmap

    ''' <summary>
    ''' May be Nothing; every access to it below sits inside a Try whose Catch ignores the failure,
    ''' so an unlinked header still paints and toggles.
    ''' </summary>
    Private _BsNavigationBarPanel As BSNavigationBarPanel
    Private _BSZhangKai As Boolean = False

    <Description("展开下拉内容"), Category("BS")> _
    Public Property BSZhangKai As Boolean
        Get
            Return _BSZhangKai
        End Get
        Set(value As Boolean)
            _BSZhangKai = value

            ' Opening: close sibling headers first, then show this header's panel.
            If _BSZhangKai Then

                Try
                    Dim dp As Panel
                    ' Parent is converted to Panel. If the parent is not a Panel or is Nothing,
                    ' this throws, and the outer Catch skips only the sibling loop; the panel
                    ' below is still shown.
                    dp = Parent

                    For Each myControl As System.Windows.Forms.Control In dp.Controls
                        Try

                            If TypeOf myControl Is BSNavigationBarTop Then
                                ' Skipping itself matters, because setting its own BSZhangKai to
                                ' False would immediately collapse the section being opened.
                                ' Siblings take the False branch, which does not loop, so there is
                                ' no recursion.
                                If (Not myControl.Equals(Me)) Then
                                    Dim abc As BSNavigationBarTop = myControl
                                    abc.BSZhangKai = False
                                End If

                            End If

                        Catch
                        End Try
                    Next


                Catch ex As Exception

                End Try

                Try
                    ' Height is restored from the panel's BSPanelHight because collapsing sets it
                    ' to 0; both Height and Visible are set so the panel takes space and draws.
                    Me._BsNavigationBarPanel.Height = Me._BsNavigationBarPanel.BSPanelHight
                    Me._BsNavigationBarPanel.Visible = True
                    Me._BsNavigationBarPanel.Invalidate()
                Catch ex As Exception
                End Try
            Else
                Try
                    ' Collapsing zeroes the height as well as hiding the panel.
                    Me._BsNavigationBarPanel.Height = 0
                    Me._BsNavigationBarPanel.Visible = False
                    Me._BsNavigationBarPanel.Invalidate()
                Catch ex As Exception
                End Try
            End If
            ' Repaint so the right-hand icon switches between the max and min images.
            Me.Invalidate()
        End Set
    End Property

    <Description("关联容器"), Category("BS")> _
    Public Property BsNavigationBarPanel As BSNavigationBarPanel
        Get
            Return _BsNavigationBarPanel
        End Get
        Set(value As BSNavigationBarPanel)
            _BsNavigationBarPanel = value

            Try
                ' Both Location values are relative to each control's own parent, so the panel
                ' lines up only when it shares the header's parent. For example, a header at
                ' (0,40) with Height 35 places the panel at (0,75).
                _BsNavigationBarPanel.Width = Me.Width

                Dim dizhi As Point = Me.Location
                Call dizhi.Offset(0, Me.Height)
                Me._BsNavigationBarPanel.Location = dizhi
            Catch ex As Exception
            End Try
            Me.Invalidate()
        End Set
    End Property

    <Description("图标"), Category("BS")> _
    Public Property BSIcoImage_max() As Bitmap
        Get 
            Return _BSIcoImage_max
        End Get
        Set(ByVal value As Bitmap)
            If value Is Nothing Then
                _BSIcoImage_max = Nothing
            Else
                _BSIcoImage_max = value
            End If
            Invalidate()
        End Set
    End Property

    <Description("图标"), Category("BS")> _
    Public Property BSIcoImage_min() As Bitmap
        Get
            Return _BSIcoImage_min
        End Get
        Set(ByVal value As Bitmap)
            If value Is Nothing Then
                _BSIcoImage_min = Nothing
            Else
                _BSIcoImage_min = value
            End If
            Invalidate()
        End Set
    End Property

    <Description("图标大小"), Category("BS")> _
    Public Property BSIcoSize_right() As Size
        Get
            Return _BSIcoSize_right
        End Get
        Set(ByVal value As Size)
            _BSIcoSize_right = value
            Invalidate()
        End Set
    End Property

    Public Property BSFrameRight As Boolean
        Get
            Return _BSFrameRight
        End Get
        Set(value As Boolean)
            _BSFrameRight = value
            Invalidate()
        End Set
    End Property

    Public Property BSFrameLeft As Boolean
        Get
            Return _BSFrameLeft
        End Get
        Set(value As Boolean)
            _BSFrameLeft = value
            Invalidate()
        End Set
    End Property

    Public Property BSFrameButton As Boolean
        Get
            Return _BSFrameButton
        End Get
        Set(value As Boolean)
            _BSFrameButton = value
            Invalidate()
        End Set
    End Property

    Public Property BSFrameTop As Boolean
        Get
            Return _BSFrameTop
        End Get
        Set(value As Boolean)
            _BSFrameTop = value
            Invalidate()
        End Set
    End Property

    Public Property BSShowSegmentingLineChang As Integer
        Get
            Return _BSShowSegmentingLineChang
        End Get
        Set(value As Integer)
            ' Clamps the percentage: 150 becomes 100 and -5 becomes 0.
            If value > 100 Then
                value = 100
            End If
            If (value < 0) Then
                value = 0
            End If
            _BSShowSegmentingLineChang = value
            Invalidate()
        End Set
    End Property

    Public Property BSShowSegmentingLineRight As Boolean
        Get
            Return _BSShowSegmentingLineRight
        End Get
        Set(value As Boolean)
            _BSShowSegmentingLineRight = value
            Invalidate()
        End Set
    End Property

    Public Property BSShowSegmentingLineLeft As Boolean
        Get
            Return _BSShowSegmentingLineLeft
        End Get
        Set(value As Boolean)
            _BSShowSegmentingLineLeft = value
            Invalidate()
        End Set
    End Property

    Public Property BSSegmentingLineColor As Color
        Get
            Return _BSSegmentingLineColor
        End Get
        Set(value As Color)
            _BSSegmentingLineColor = value
            Invalidate()
        End Set
    End Property

    <Description("图标"), Category("BS")> _
    Public Property BSIcoImage() As Bitmap
        Get
            Return _BSIcoImage
        End Get
        Set(ByVal value As Bitmap)
            If value Is Nothing Then
                _BSIcoImage = Nothing
            Else
                _BSIcoImage = value
            End If
            Invalidate()
        End Set
    End Property

    <Description("图标大小"), Category("BS")> _
    Public Property BSIcoSize() As Size
        Get
            Return _BSIcoSize
        End Get
        Set(ByVal value As Size)
            _BSIcoSize = value
            Invalidate()
        End Set
    End Property
    Public Property BSColorDepth As Integer
        Get
            Return _BSColorDepth
        End Get
        Set(value As Integer)
            _BSColorDepth = value
            Invalidate()
        End Set
    End Property

    Public Property BSText() As String
        Get
            Return Me._BSText
        End Get
        Set(ByVal value As String)
            Me._BSText = value
            Invalidate()
        End Set
    End Property
    Public Property BSTextFont() As Font
        Get
            Return Me._BSTextFont
        End Get
        Set(ByVal value As Font)
            Me._BSTextFont = value
            Invalidate()
        End Set
    End Property


    Public Property BSTextColor() As Color
        Get
            Return Me._BSTextColor
        End Get
        Set(ByVal value As Color)
            Me._BSTextColor = value
            Invalidate()
        End Set
    End Property

    Public Property BSBackColor As Color
        Get
            Return Me._BSBackColor
        End Get
        Set(ByVal value As Color)
            Me._BSBackColor = value

            ' Resets the painted channels to the new base so the next fade starts from it rather
            ' than from a stale colour.
            BSColorR = _BSBackColor.R
            BSColorG = _BSBackColor.G
            BSColorB = _BSBackColor.B

            Me.BackColor = _BSBackColor
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnMouseClick(ByVal e As System.Windows.Forms.MouseEventArgs)
        ' The toggle goes through the BSZhangKai setter, so the sibling collapsing and panel
        ' sizing happen on every click.
        Me.BSZhangKai = Not BSZhangKai
        Invalidate()

        MyBase.OnMouseClick(e)
    End Sub
    ''' <summary>
    ''' Moving the header drags the linked panel with it, keeping it directly below.
    ''' </summary>
    Protected Overrides Sub OnLocationChanged(ByVal e As System.EventArgs)
        Try
            Dim dizhi As Point = Me.Location
            Call dizhi.Offset(0, Me.Height)
            Me._BsNavigationBarPanel.Location = dizhi
        Catch ex As Exception
        End Try
        MyBase.OnLocationChanged(e)
    End Sub

    ''' <summary>
    ''' Resizing keeps the linked panel the same width as the header and re-anchors it under the new
    ''' bottom edge.
    ''' </summary>
    Protected Overrides Sub OnSizeChanged(ByVal e As System.EventArgs)
        Try
            Me._BsNavigationBarPanel.Width = Me.Width

            Dim dizhi As Point = Me.Location
            Call dizhi.Offset(0, Me.Height)
            Me._BsNavigationBarPanel.Location = dizhi
        Catch ex As Exception
        End Try
        MyBase.OnSizeChanged(e)
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' Registering with the container ties this control's disposal to the container's.
        MyClass.New()

        If (container IsNot Nothing) Then
            container.Add(Me)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        Me.InitializeComponent()

        ' The hand cursor signals that the whole bar is clickable.
        Me.Cursor = System.Windows.Forms.Cursors.Hand
    End Sub
    Private Sub BSNavigationBarTop_MouseEnter(sender As Object, e As EventArgs) Handles MyBase.MouseEnter

        ' Only one fade timer runs at a time. Entering halts a fade-back part way, and jinru
        ' continues darkening from the current channel values.
        jinru.Enabled = True
        likai.Enabled = False
    End Sub


    Private Sub BSNavigationBarTop_MouseLeave(sender As Object, e As EventArgs) Handles MyBase.MouseLeave

        ' Leaving stops darkening and starts likai, which brightens back toward BSBackColor.
        jinru.Enabled = False
        likai.Enabled = True
    End Sub

    Private Sub BSNavigationBarTop_MouseDown(sender As Object, e As MouseEventArgs) Handles MyBase.MouseDown
        ' Only the pressed-look flag changes here; the expand toggle itself happens in
        ' OnMouseClick.
        MouseIsDown = True
        Me.Invalidate()
    End Sub


    Private Sub BSNavigationBarTop_MouseUp(sender As Object, e As MouseEventArgs) Handles MyBase.MouseUp
        MouseIsDown = False
        Me.Invalidate()
    End Sub

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        ' The panel paints first, so the header below is drawn over it.
        MyBase.OnPaint(e)
        '画背景
        Dim rB As New Rectangle(0, 0, Width, Height)
        ' Start and end colours are identical, so the fill is a solid rectangle in the current
        ' fade colour.
        Dim lgbB As New Drawing2D.LinearGradientBrush(rB, Color.FromArgb(BSColorR, BSColorG, BSColorB), Color.FromArgb(BSColorR, BSColorG, BSColorB), Drawing2D.LinearGradientMode.Horizontal)
        e.Graphics.FillRectangle(lgbB, rB)
        lgbB.Dispose()

        '========================================================================================
        '图标
        Dim iconSize As Size = Me.BSIcoSize
        '========================================================================================

        '画图标
        If _BSIcoImage IsNot Nothing Then
            ' Icon is 15 px from the left and vertically centred. With Height 35 and a 16 px icon,
            ' (35-16)/2 = 9.5, which the Integer conversion rounds half to even, giving 10.
            Dim iconLocation As New Point(15, (Me.Height - iconSize.Height) / 2)
            If MouseIsDown = True Then
                Call iconLocation.Offset(1, 1)
            Else
                Call iconLocation.Offset(0, 0)
            End If
            e.Graphics.DrawImage(_BSIcoImage, New Rectangle(iconLocation.X, iconLocation.Y, iconSize.Width, iconSize.Height))
        End If

        '画字符串
        Dim textRectangle As New Rectangle(New Point(18 + iconSize.Width, 1), New Size(Width, Height))
        If MouseIsDown = True Then
            Call textRectangle.Offset(1, 1)
        Else
            Call textRectangle.Offset(0, 0)
        End If

        '定于缩写模式StringFormat
        Dim textSF As New StringFormat
        ' Text starts at 18 plus the icon width (34 with the default 16 px icon), reserved whether
        ' or not an image is set. Near with Center left-aligns the text and centres it vertically.
        textSF.Alignment = StringAlignment.Near
        textSF.LineAlignment = StringAlignment.Center
        '定义画笔
        Dim textBrush As New SolidBrush(Me.BSTextColor)
        '画字符串
        e.Graphics.DrawString(Me.BSText, Me.BSTextFont, textBrush, textRectangle, textSF)
        textBrush.Dispose()
        textSF.Dispose()
        '========================================================================================


        If BSZhangKai = True Then
            '画图标
            If _BSIcoImage_max IsNot Nothing Then
                ' Right icon keeps a 15 px right margin. With Width 200 and a 16 px icon, X is
                ' 200-16-15 = 169; Y is centred the same way as the left icon.
                Dim iconLocation As New Point(Me.Width - BSIcoSize_right.Width - 15, (Me.Height - BSIcoSize_right.Height) / 2)
                If MouseIsDown = True Then
                    Call iconLocation.Offset(1, 1)
                Else
                    Call iconLocation.Offset(0, 0)
                End If
                e.Graphics.DrawImage(_BSIcoImage_max, New Rectangle(iconLocation.X, iconLocation.Y, BSIcoSize_right.Width, BSIcoSize_right.Height))
            End If
        Else
            '画图标
            If _BSIcoImage_min IsNot Nothing Then
                Dim iconLocation As New Point(Me.Width - BSIcoSize_right.Width - 15, (Me.Height - BSIcoSize_right.Height) / 2)
                If MouseIsDown = True Then
                    Call iconLocation.Offset(1, 1)
                Else
                    Call iconLocation.Offset(0, 0)
                End If
                e.Graphics.DrawImage(_BSIcoImage_min, New Rectangle(iconLocation.X, iconLocation.Y, BSIcoSize_right.Width, BSIcoSize_right.Height))
            End If
        End If

        If _BSShowSegmentingLineLeft = True Then
            ' Line length is a share of the height. With Height 40 and a value of 50, the length
            ' is 20 and the line runs from y 10 to y 30. A value of 0 gives 0, which the > 0 check
            ' skips.
            Dim ChangDu As Integer = Me.Height * (_BSShowSegmentingLineChang / 100)
            If ChangDu > 0 And ChangDu <= Me.Height Then
                Dim 开始 As New Point(0, (Me.Height - ChangDu) / 2)
                Dim 结束 As New Point(0, (Me.Height - ChangDu) / 2 + ChangDu)
                Dim P As Pen = New Pen(_BSSegmentingLineColor, 1)
                e.Graphics.DrawLine(P, 开始, 结束)
                P.Dispose()
            End If
        End If
        If _BSShowSegmentingLineRight = True Then
            Dim ChangDu As Integer = Me.Height * (_BSShowSegmentingLineChang / 100)
            If ChangDu > 0 And ChangDu <= Me.Height Then
                ' Width - 1 is the last visible column; x = Width would fall outside the drawable
                ' area.
                Dim 开始 As New Point(Me.Width - 1, (Me.Height - ChangDu) / 2)
                Dim 结束 As New Point(Me.Width - 1, (Me.Height - ChangDu) / 2 + ChangDu)
                Dim P As Pen = New Pen(_BSSegmentingLineColor, 1)
                e.Graphics.DrawLine(P, 开始, 结束)
                P.Dispose()
            End If
        End If


        ' Frame lines use the separator colour. Width - 1 and Height - 1 keep them on the
        ' outermost visible pixels.
        If _BSFrameTop = True Then
            Dim 开始 As New Point(0, 0)
            Dim 结束 As New Point(Me.Width - 1, 0)
            Dim P As Pen = New Pen(_BSSegmentingLineColor, 1)
            e.Graphics.DrawLine(P, 开始, 结束)
            P.Dispose()
        End If
        If _BSFrameButton = True Then
            Dim 开始 As New Point(0, Me.Height - 1)
            Dim 结束 As New Point(Me.Width - 1, Me.Height - 1)
            Dim P As Pen = New Pen(_BSSegmentingLineColor, 1)
            e.Graphics.DrawLine(P, 开始, 结束)
            P.Dispose()
        End If
        If _BSFrameLeft = True Then
            Dim 开始 As New Point(0, 0)
            Dim 结束 As New Point(0, Me.Height - 1)
            Dim P As Pen = New Pen(_BSSegmentingLineColor, 1)
            e.Graphics.DrawLine(P, 开始, 结束)
            P.Dispose()
        End If
        If _BSFrameRight = True Then
            Dim 开始 As New Point(Me.Width - 1, 0)
            Dim 结束 As New Point(Me.Width - 1, Me.Height - 1)
            Dim P As Pen = New Pen(_BSSegmentingLineColor, 1)
            e.Graphics.DrawLine(P, 开始, 结束)
            P.Dispose()
        End If
    End Sub


    Private Sub jinru_Tick(sender As Object, e As EventArgs) Handles jinru.Tick
        ' Each tick darkens every channel by BSColorLong, clamped at 0.
        BSColorR = BSColorR - BSColorLong
        If BSColorR < 0 Then
            BSColorR = 0
        End If

        BSColorG = BSColorG - BSColorLong
        If BSColorG < 0 Then
            BSColorG = 0
        End If

        BSColorB = BSColorB - BSColorLong
        If BSColorB < 0 Then
            BSColorB = 0
        End If

        ' Stops once any channel has dropped BSColorDepth or more below the base. For a white base
        ' with step 2 and depth 5, the channels go 253, 251, 249, and the third tick stops the
        ' timer at 6 below. A black base never drops, so the else branch stops it when all
        ' channels are 0.
        If BSBackColor.R - BSColorR >= BSColorDepth Or BSBackColor.G - BSColorG >= BSColorDepth Or BSBackColor.B - BSColorB >= BSColorDepth Then
            jinru.Enabled = False

        Else
            If BSColorR = 0 And BSColorG = 0 And BSColorB = 0 Then
                jinru.Enabled = False
            End If
        End If

        Invalidate()
    End Sub

    Private Sub likai_Tick(sender As Object, e As EventArgs) Handles likai.Tick
        ' Each tick brightens every channel by BSColorLong, clamped to that channel of BSBackColor
        ' so it cannot overshoot. From 249 the channels go 251, 253, 255, and the third tick stops
        ' the timer.
        BSColorR = BSColorR + BSColorLong
        If BSColorR > BSBackColor.R Then
            BSColorR = BSBackColor.R
        End If

        BSColorG = BSColorG + BSColorLong
        If BSColorG > BSBackColor.G Then
            BSColorG = BSBackColor.G
        End If

        BSColorB = BSColorB + BSColorLong
        If BSColorB > BSBackColor.B Then
            BSColorB = BSBackColor.B
        End If

        ' The fade back stops once every channel has returned to its base value.
        If BSBackColor.R - BSColorR <= 0 And BSBackColor.G - BSColorG <= 0 And BSBackColor.B - BSColorB <= 0 Then
            likai.Enabled = False
        Else
            If BSColorR = BSBackColor.R And BSColorG = BSBackColor.G And BSColorB = BSBackColor.B Then
                likai.Enabled = False
            End If
        End If

        Invalidate()
    End Sub

    ''' <summary>
    ''' Everything in OnPaint is laid out from Width and Height, so any resize needs a full repaint.
    ''' </summary>
    Private Sub BSNavigationBarTop_Resize(sender As Object, e As EventArgs) Handles MyBase.Resize
        Me.Invalidate()
    End Sub
End Class

''' <summary>
''' PanelCheckLabel is a non-visual component that owns a private container created in
''' InitializeComponent and disposes it along with itself.
''' </summary>
Friend Class PanelCheckLabel
    Inherits Component

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New(ByVal container As System.ComponentModel.IContainer)
        ' Runs the parameterless constructor first so the container exists, then registers with
        ' the designer's container so it is disposed with it.
        MyClass.New()

        If (container IsNot Nothing) Then
            container.Add(Me)
        End If
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Public Sub New()
        InitializeComponent()
    End Sub

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            ' The container is disposed only on explicit disposal, not from a finalizer. The
            ' Finally block ensures the base Dispose runs even if disposing the container throws.
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        components = New System.ComponentModel.Container()
    End Sub
End Class
