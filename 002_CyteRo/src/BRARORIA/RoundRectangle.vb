Imports System.Drawing.Drawing2D

Namespace BRARORIA
    ''' <summary>
    ''' 圆角矩形：一个矩形和它四个角的半径，供控件的 Region 和 GDIHelper 的填充、边框使用
    ''' </summary>
    Public Class RoundRectangle

        Public Property Rect As Rectangle
        Public Property CornerRadius As CornerRadius

        Public Sub New(ByVal rect As Rectangle, ByVal radius As CornerRadius)
            Me.Rect = rect
            Me.CornerRadius = radius
        End Sub

        Public Sub New(ByVal rect As Rectangle, ByVal radius As Integer)
            Me.New(rect, New CornerRadius(radius))
        End Sub

        ''' <summary>
        ''' 按四个角的半径生成闭合路径；半径为 0 的角是直角
        ''' </summary>
        Public Function ToGraphicsBezierPath() As GraphicsPath
            ' The corners are added clockwise from top-left. GraphicsPath joins each new arc to
            ' the end of the previous one with a straight line, which forms the top, right and
            ' bottom edges; CloseFigure then adds the left edge.
            Dim r As Rectangle = Rect
            Dim path As New GraphicsPath()
            AddCorner(path, r.X, r.Y, CornerRadius.TopLeft, 180)
            AddCorner(path, r.Right, r.Y, CornerRadius.TopRight, 270)
            AddCorner(path, r.Right, r.Bottom, CornerRadius.BottomRigth, 0)
            AddCorner(path, r.X, r.Bottom, CornerRadius.BottomLeft, 90)
            path.CloseFigure()
            Return path
        End Function

        ''' <summary>
        ''' 在角点 (x, y) 处加一段四分之一圆弧，startAngle 决定是哪一个角
        ''' </summary>
        Private Sub AddCorner(ByVal path As GraphicsPath, ByVal x As Integer, ByVal y As Integer, ByVal radius As Integer, ByVal startAngle As Single)
            ' The diameter is capped at the shorter side. For example, radius 50 on a 40 × 20 rect
            ' gives d = 20, so opposite arcs never overlap.
            Dim d As Integer = Math.Min(radius * 2, Math.Min(Rect.Width, Rect.Height))
            If d <= 0 Then
                ' A zero-length line puts a point exactly on the corner, so the neighbouring edges
                ' meet there in a square corner.
                path.AddLine(x, y, x, y)
                Return
            End If
            ' The arc's d × d box must lie inside the corner. For the right-hand corners (270 and
            ' 0) it shifts left by d, and for the bottom corners (0 and 90) it shifts up by d.
            Dim ax As Integer = If(startAngle = 180 OrElse startAngle = 90, x, x - d)
            Dim ay As Integer = If(startAngle = 180 OrElse startAngle = 270, y, y - d)
            path.AddArc(ax, ay, d, d, startAngle, 90)
        End Sub

    End Class
End Namespace
