' A navigation panel that paints itself from four working color channels, not from BackColor. It
' adds optional one-pixel border lines, and an optional centered icon that shifts while the mouse
' button is held. When gradient display is on, mouse enter starts the jinru timer, which darkens
' the working RGB channels toward a depth below the base background color. Mouse leave starts
' likai, which brightens them back to the base. Each tick repaints, and every property setter that
' changes appearance also forces a repaint.
Imports System.ComponentModel

Public Class BSNavigationBarPanel
    Inherits CyteRo.BRARORIA.CustomPanel.BSPanel


    Private _BSTextColor As Color = Color.FromArgb(102, 102, 102)
    Private _BSBackColor As Color = Color.FromArgb(255, 240, 241, 245)
    ''' <summary>
    ''' Largest number of units each RGB channel may drop below the base background during the hover
    ''' darkening.
    ''' </summary>
    Private _BSColorDepth As Integer = 5
    ''' <summary>
    ''' Set on mouse down and cleared on mouse up; the paint handler reads it only to nudge the
    ''' icon.
    ''' </summary>
    Private MouseIsDown As Boolean = False

    ''' <summary>
    ''' Working ARGB channels that the paint handler fills with. They start equal to the default
    ''' background (255, 240, 241, 245), so the first paint matches before any fade. BSColorLong is
    ''' how much each channel moves per timer tick.
    ''' </summary>
    Private BSColorA As Integer = 255, BSColorR As Integer = 240, BSColorG As Integer = 241, BSColorB As Integer = 245, BSColorLong As Integer = 1
#Region "属性"


    '线条颜色
    Private _BSSegmentingLineColor As Color = Color.FromArgb(220, 220, 220)

    Private _BSFrameTop As Boolean = False
    Private _BSFrameButton As Boolean = False
    Private _BSFrameLeft As Boolean = False
    Private _BSFrameRight As Boolean = False

    Private _BSIcoImage As Bitmap
    Private _BSIcoImageShow As Boolean = False
    ''' <summary>
    ''' 图标
    ''' </summary>
    <Category("BS"), Description("图标")> _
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
            Refresh()
        End Set
    End Property
    ''' <summary>
    ''' 显示图标
    ''' </summary>
    <Description("显示图标"), Category("BS")> _
    Public Property BSIcoImageShow() As Boolean
        Get
            Return _BSIcoImageShow
        End Get
        Set(ByVal value As Boolean)
            _BSIcoImageShow = value
            Refresh()
        End Set
    End Property


    ''' <summary>
    ''' Only decides whether mouse enter and leave start the fade timers. Setting it does not
    ''' repaint and does not stop a timer that is already running.
    ''' </summary>
    Private _BSIsJianBian As Boolean = True
    ''' <summary>
    ''' 是否 渐变 显示
    ''' </summary>
    <Description("是否渐变显示"), Category("BS")> _
    Public Property BSIsJianBian() As Boolean
        Get
            Return _BSIsJianBian
        End Get
        Set(ByVal value As Boolean)
            _BSIsJianBian = value
        End Set
    End Property

    Private _BSPanelHight As Integer = 100
    ''' <summary>
    ''' 内容的高度
    ''' </summary>
    <Description("内容的高度"), Category("BS")> _
     Public Property BSPanelHight() As Integer
        Get
            Return _BSPanelHight
        End Get
        Set(ByVal value As Integer)
            _BSPanelHight = value
            ' The content height is applied straight to the control height, so resizing through
            ' this property also raises Resize and repaints.
            Me.Height = _BSPanelHight
            Invalidate()

        End Set
    End Property




    ''' <summary>
    ''' 是否显示 右 边框
    ''' </summary>
    Public Property BSFrameRight() As Boolean
        Get
            Return _BSFrameRight
        End Get
        Set(ByVal value As Boolean)
            _BSFrameRight = value
            Refresh()
        End Set
    End Property
    ''' <summary>
    ''' 是否显示 左 边框
    ''' </summary>
    Public Property BSFrameLeft() As Boolean
        Get
            Return _BSFrameLeft
        End Get
        Set(ByVal value As Boolean)
            _BSFrameLeft = value
            Refresh()
        End Set
    End Property
    ''' <summary>
    ''' 是否显示 下 边框
    ''' </summary>
    Public Property BSFrameButton() As Boolean
        Get
            Return _BSFrameButton
        End Get
        Set(ByVal value As Boolean)
            _BSFrameButton = value
            Refresh()
        End Set
    End Property
    ''' <summary>
    ''' 是否显示上边的 边框
    ''' </summary>
    Public Property BSFrameTop() As Boolean
        Get
            Return _BSFrameTop
        End Get
        Set(ByVal value As Boolean)
            _BSFrameTop = value
            Refresh()
        End Set
    End Property


    ''' <summary>
    ''' 分割线颜色
    ''' </summary>
    Public Property BSSegmentingLineColor() As Color
        Get
            Return _BSSegmentingLineColor
        End Get
        Set(ByVal value As Color)
            _BSSegmentingLineColor = value
            Refresh()
        End Set
    End Property


    ''' <summary>
    ''' 变色过度的深度
    ''' </summary>
    Public Property BSColorDepth() As Integer
        Get
            Return _BSColorDepth
        End Get
        Set(ByVal value As Integer)
            ' Changing the depth does not move the working channels; the next darkening tick
            ' clamps them against the new depth.
            _BSColorDepth = value
            Refresh()
        End Set
    End Property


    ''' <summary>
    ''' 文本颜色
    ''' </summary>
    Public Property BSTextColor() As Color
        Get
            Return _BSTextColor
        End Get
        Set(ByVal value As Color)
            _BSTextColor = value
            Refresh()
        End Set
    End Property

    ''' <summary>
    ''' 背景颜色
    ''' </summary>
    Public Property BSBackColor() As Color
        Get
            Return _BSBackColor
        End Get
        Set(ByVal value As Color)

            _BSBackColor = value
            ' Copying the new color into the working channels drops any fade in progress, and the
            ' next paint shows the new base. Both timers measure their limits against this base.
            BSColorA = _BSBackColor.A
            BSColorR = _BSBackColor.R
            BSColorG = _BSBackColor.G
            BSColorB = _BSBackColor.B

            Me.BackColor = _BSBackColor
            Me.Refresh()
        End Set
    End Property
#End Region

#Region "watch_Tick"

    Private Sub BSNavigationButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
        If BSIsJianBian Then
            ' Entering enables darkening and disables brightening, so only one timer moves the
            ' channels at a time; leaving does the reverse.
            jinru.Enabled = True
            likai.Enabled = False
        End If
    End Sub
    Private Sub BSNavigationButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        If BSIsJianBian Then
            jinru.Enabled = False
            likai.Enabled = True
        End If

    End Sub

    Private Sub BSNavigationButton_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' Refresh repaints at once, so the icon offset appears while the button is still held.
        MouseIsDown = True
        Refresh()
    End Sub

    Private Sub BSNavigationButton_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        MouseIsDown = False
        Refresh()
    End Sub

    Private Sub BSwinRiLi_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Try
            Dim rec As New Rectangle(0, 0, Me.Width, Me.Height)
            ' Both gradient ends use the same color, so the fill is uniform. The timers never
            ' change alpha, so BSColorA stays at the base alpha.
            Dim linGrB As New System.Drawing.Drawing2D.LinearGradientBrush(rec, Color.FromArgb(BSColorA, BSColorR, BSColorG, BSColorB), Color.FromArgb(BSColorA, BSColorR, BSColorG, BSColorB), System.Drawing.Drawing2D.LinearGradientMode.Horizontal)
            e.Graphics.FillRectangle(linGrB, rec)
            linGrB.Dispose()

            '上边线
            If BSFrameTop Then
                Dim point1 As Point = New Point(0, 0)
                ' Width - 1 puts the line on the last visible pixel column; a 100-wide panel draws
                ' x from 0 to 99. The other edges use Height - 1 the same way.
                Dim point2 As Point = New Point(Me.Width - 1, 0)
                Dim setPen As New Pen(BSSegmentingLineColor, 1.0F)
                e.Graphics.DrawLine(setPen, point1, point2)
                setPen.Dispose()
            End If
            '下边线
            If BSFrameButton Then
                Dim point1 As Point = New Point(0, Me.Height - 1)
                Dim point2 As Point = New Point(Me.Width - 1, Me.Height - 1)
                Dim setPen As New Pen(BSSegmentingLineColor, 1.0F)
                e.Graphics.DrawLine(setPen, point1, point2)
                setPen.Dispose()

            End If
            '左边线
            If BSFrameLeft Then
                Dim point1 As Point = New Point(0, 0)
                Dim point2 As Point = New Point(0, Me.Height - 1)
                Dim setPen As New Pen(BSSegmentingLineColor, 1.0F)
                e.Graphics.DrawLine(setPen, point1, point2)
                setPen.Dispose()

            End If
            '右边线
            If BSFrameRight Then
                Dim point1 As Point = New Point(Me.Width - 1, 0)
                Dim point2 As Point = New Point(Me.Width - 1, Me.Height - 1)
                Dim setPen As New Pen(BSSegmentingLineColor, 1.0F)
                e.Graphics.DrawLine(setPen, point1, point2)
                setPen.Dispose()

            End If
            Dim IcoSize As New Size(0, 0)
            If Not _BSIcoImage Is Nothing And BSIcoImageShow Then
                IcoSize = _BSIcoImage.Size
                ' Centers the icon. A 100-wide panel with a 32-wide icon gives x = 34. At width
                ' 101 the 34.5 result becomes 34, because CInt rounds halves to even.
                Dim point1 As New Point(CInt((Me.Width - _BSIcoImage.Width) / 2), CInt((Me.Height - IcoSize.Height) / 2))
                If MouseIsDown Then
                    ' While pressed, the icon is drawn one pixel right and down; the repaint after
                    ' mouse up puts it back.
                    point1.Offset(1, 1)
                Else
                    point1.Offset(0, 0)
                End If
                e.Graphics.DrawImage(_BSIcoImage, point1)
            End If

        Catch ex As Exception
        End Try

    End Sub

#Region "AAA"

    Private Sub jinru_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles jinru.Tick
        ' With base (240, 241, 245), depth 5 and step 1, five ticks bring the channels to (235,
        ' 236, 240). On the fifth tick the difference reaches 5, and the check below stops the
        ' timer. With depth 0, the clamp returns each channel to its base on the first tick.
        BSColorR = BSColorR - BSColorLong
        If BSBackColor.R - BSColorR >= Me.BSColorDepth Then
            BSColorR = BSBackColor.R - Me.BSColorDepth
        End If
        ' Guards dark bases. A channel whose base is below the depth bottoms out at 0 and stays
        ' there while the other channels keep darkening.
        If BSColorR < 0 Then
            BSColorR = 0
        End If
        BSColorG = BSColorG - BSColorLong
        If BSBackColor.G - BSColorG >= Me.BSColorDepth Then
            BSColorG = BSBackColor.G - Me.BSColorDepth
        End If
        If BSColorG < 0 Then
            BSColorG = 0
        End If
        BSColorB = BSColorB - BSColorLong
        If BSBackColor.B - BSColorB >= Me.BSColorDepth Then
            BSColorB = BSBackColor.B - Me.BSColorDepth
        End If
        If BSColorB < 0 Then
            BSColorB = 0
        End If

        ' Stops as soon as any one channel has darkened by the full depth, even if others have
        ' not.
        If (BSBackColor.R - BSColorR >= Me.BSColorDepth) Or (BSBackColor.G - BSColorG >= Me.BSColorDepth) Or (BSBackColor.B - BSColorB >= Me.BSColorDepth) Then
            jinru.Enabled = False
        Else
            ' Covers a base so dark that no channel can reach the depth; the timer stops only once
            ' all three channels are 0.
            If BSColorR = 0 And BSColorG = 0 And BSColorB = 0 Then
                jinru.Enabled = False
            End If
        End If
        Refresh()
    End Sub

    Private Sub likai_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles likai.Tick
        ' Each channel rises by the step and is clamped at its base. From (235, 236, 240), five
        ' ticks return to (240, 241, 245).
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
        ' Channels are clamped to the base above, so "<= 0" means the fade back has arrived. Every
        ' channel must arrive before the timer stops.
        If (BSBackColor.R - BSColorR <= 0) And (BSBackColor.G - BSColorG <= 0) And (BSBackColor.B - BSColorB <= 0) Then
            likai.Enabled = False
        Else
            If BSColorR = Me.BSBackColor.R And BSColorG = Me.BSBackColor.G And BSColorB = Me.BSBackColor.B Then
                likai.Enabled = False
            End If
        End If
        Refresh()

    End Sub

    ''' <summary>
    ''' Repaints on every resize, so the border lines and the centered icon follow the new size.
    ''' </summary>
    Private Sub BSPanel_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Refresh()
    End Sub

#End Region

#End Region

End Class
