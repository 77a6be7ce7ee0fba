Imports System.Drawing.Drawing2D
Imports System.Drawing.Text

Namespace BRARORIA
    ''' <summary>
    ''' 控件绘制帮助类：圆角矩形的渐变填充、实线和虚线边框、椭圆、图片和文字（GDI+）
    ''' </summary>
    Public NotInheritable Class GDIHelper

        ''' <summary>没有给出颜色时使用的边框颜色</summary>
        Private Shared ReadOnly DefaultBorderColor As Color = Color.FromArgb(160, 160, 160)

        ''' <summary>
        ''' 设置抗锯齿和高质量的绘图模式
        ''' </summary>
        Public Shared Sub InitializeGraphics(ByVal g As Graphics)
            g.SmoothingMode = SmoothingMode.AntiAlias
            g.InterpolationMode = InterpolationMode.HighQualityBicubic
            g.CompositingQuality = CompositingQuality.HighQuality
            g.TextRenderingHint = TextRenderingHint.AntiAliasGridFit
        End Sub

#Region "填充"
        ''' <summary>
        ''' 按角度渐变填充圆角矩形；Factors 和 Positions 成对时作为渐变的混合比例
        ''' </summary>
        Public Shared Sub FillRectangle(ByVal g As Graphics, ByVal roundRect As RoundRectangle, ByVal color As GradientColor, ByVal angle As Single)
            ' The path is disposed when the fill ends; the gradient brush is sized from
            ' roundRect.Rect, and the path only decides which pixels are painted.
            Using path As GraphicsPath = roundRect.ToGraphicsBezierPath()
                FillGradient(g, roundRect.Rect, path, color, angle)
            End Using
        End Sub

        ''' <summary>
        ''' An angle of 90 runs the gradient downward, so First fills the top edge and Second the
        ''' bottom edge.
        ''' </summary>
        Public Shared Sub FillRectangle(ByVal g As Graphics, ByVal roundRect As RoundRectangle, ByVal color As GradientColor)
            FillRectangle(g, roundRect, color, 90)
        End Sub

        ''' <summary>
        ''' Unlike the gradient overloads, this one has no empty-size check, because a SolidBrush
        ''' does not depend on the rectangle's size.
        ''' </summary>
        Public Shared Sub FillRectangle(ByVal g As Graphics, ByVal roundRect As RoundRectangle, ByVal color As Color)
            Using path As GraphicsPath = roundRect.ToGraphicsBezierPath(), brush As New SolidBrush(color)
                g.FillPath(brush, path)
            End Using
        End Sub

        ''' <summary>
        ''' 按钮底部的文字条：只有下面两个角是圆角
        ''' </summary>
        Public Shared Sub FillRectangleButtonEXB1(ByVal g As Graphics, ByVal roundRect As RoundRectangle, ByVal color As GradientColor)
            ' The strip keeps the whole Rect and the bottom radii and sets the top radii to 0, so
            ' AddCorner draws those two corners square. For example, radius 6 on every corner
            ' becomes 0, 0, 6, 6.
            Dim r As CornerRadius = roundRect.CornerRadius
            Dim strip As New RoundRectangle(roundRect.Rect, New CornerRadius(0, 0, r.BottomLeft, r.BottomRigth))
            FillRectangle(g, strip, color)
        End Sub

        ''' <summary>
        ''' 容器顶部的标题条：只有上面两个角是圆角
        ''' </summary>
        Public Shared Sub FillRectangleButtonEXB2(ByVal g As Graphics, ByVal roundRect As RoundRectangle, ByVal color As GradientColor)
            ' This mirrors FillRectangleButtonEXB1: the top radii are kept and the bottom ones are
            ' set to 0, so the strip's lower edge meets the body below in a straight line.
            Dim r As CornerRadius = roundRect.CornerRadius
            Dim strip As New RoundRectangle(roundRect.Rect, New CornerRadius(r.TopLeft, r.TopRight, 0, 0))
            FillRectangle(g, strip, color)
        End Sub

        ''' <summary>
        ''' 从上到下由 color1 渐变到 color2 填充圆角矩形
        ''' </summary>
        Public Shared Sub FillPath(ByVal g As Graphics, ByVal roundRect As RoundRectangle, ByVal color1 As Color, ByVal color2 As Color)
            ' Angle 90 with First = color1 puts color1 along the top edge and color2 along the
            ' bottom edge.
            FillRectangle(g, roundRect, New GradientColor(color1, color2), 90)
        End Sub

        Public Shared Sub FillEllipse(ByVal g As Graphics, ByVal rect As RectangleF, ByVal color As Color)
            Using brush As New SolidBrush(color)
                g.FillEllipse(brush, rect)
            End Using
        End Sub

        ''' <summary>
        ''' The ellipse is put in its own path so it can share FillGradient's empty-rectangle check
        ''' and Blend handling with the rounded-rectangle fills.
        ''' </summary>
        Public Shared Sub FillEllipse(ByVal g As Graphics, ByVal rect As Rectangle, ByVal color1 As Color, ByVal color2 As Color)
            Using path As New GraphicsPath()
                path.AddEllipse(rect)
                FillGradient(g, rect, path, New GradientColor(color1, color2), 90)
            End Using
        End Sub

        ''' <summary>
        ''' rect sizes and aligns the brush, and path gives the painted shape; both come from the
        ''' same rectangle, so the gradient's ends land on the shape's edges.
        ''' </summary>
        Private Shared Sub FillGradient(ByVal g As Graphics, ByVal rect As Rectangle, ByVal path As GraphicsPath, ByVal color As GradientColor, ByVal angle As Single)
            ' A gradient brush cannot be made on an empty rectangle.
            If rect.Width <= 0 OrElse rect.Height <= 0 Then Return
            ' The angle is in degrees, measured clockwise from the x axis; 0 runs First to Second
            ' from left to right, and 90 runs them from top to bottom.
            Using brush As New LinearGradientBrush(rect, color.First, color.Second, angle)
                ' Without a valid pair of arrays, the brush keeps its plain two-colour gradient
                ' from First to Second.
                If color.Factors IsNot Nothing AndAlso color.Positions IsNot Nothing AndAlso
                   color.Factors.Length >= 2 AndAlso color.Factors.Length = color.Positions.Length Then
                    brush.Blend = New Blend() With {.Factors = color.Factors, .Positions = color.Positions}
                End If
                g.FillPath(brush, path)
            End Using
        End Sub
#End Region

#Region "边框"
        Public Shared Sub DrawPathBorder(ByVal g As Graphics, ByVal roundRect As RoundRectangle)
            ' The default colour is a mid grey, ARGB(160, 160, 160).
            DrawPathBorder(g, roundRect, DefaultBorderColor)
        End Sub

        ''' <summary>
        ''' 沿圆角矩形的轮廓画 1 像素的边框
        ''' </summary>
        Public Shared Sub DrawPathBorder(ByVal g As Graphics, ByVal roundRect As RoundRectangle, ByVal color As Color)
            ' The pen is centred on the outline, so a 1-pixel line lies half inside and half
            ' outside Rect; the inner variants shift the outline inward to compensate.
            DrawPathOuterBorder(g, roundRect, color, 1)
        End Sub

        ''' <summary>
        ''' 画在矩形以内的边框：线宽为 width 时整条线落在矩形里
        ''' </summary>
        Public Shared Sub DrawPathInnerBorder(ByVal g As Graphics, ByVal roundRect As RoundRectangle, ByVal color As Color, Optional ByVal width As Single = 1)
            ' The inset is floor(width / 2). Width 1 gives inset 0, the same as DrawPathBorder.
            ' Width 3 gives inset 1: a (0, 0, 10, 10) rect becomes (1, 1, 8, 8), and every radius
            ' drops by 1.
            DrawInset(g, roundRect, color, width, CInt(Math.Floor(width / 2)))
        End Sub

        ''' <summary>
        ''' 紧贴在内边框里面的第二圈边框（焦点或错误时的光晕）
        ''' </summary>
        Public Shared Sub DrawPathInnerBorderOut(ByVal g As Graphics, ByVal roundRect As RoundRectangle, ByVal color As Color, ByVal width As Single)
            ' The inset is floor(width / 2) + ceiling(width). Width 1 gives 0 + 1 = 1, one pixel
            ' inside a 1-pixel DrawPathInnerBorder at inset 0. Width 2 gives 1 + 2 = 3.
            DrawInset(g, roundRect, color, width, CInt(Math.Floor(width / 2) + Math.Ceiling(width)))
        End Sub

        ''' <summary>
        ''' 以圆角矩形的轮廓为中线画 width 宽的边框
        ''' </summary>
        Public Shared Sub DrawPathOuterBorder(ByVal g As Graphics, ByVal roundRect As RoundRectangle, ByVal color As Color, ByVal width As Single)
            ' The path and pen are disposed together after the single DrawPath call. GDI+ centres
            ' the pen on the path, so width / 2 falls on each side of the outline.
            Using path As GraphicsPath = roundRect.ToGraphicsBezierPath(), pen As New Pen(color, width)
                g.DrawPath(pen, path)
            End Using
        End Sub

        ''' <summary>
        ''' 虚线边框；dashOffset 每次加 1 时虚线沿轮廓移动，周期 5 可以整除控件里 30 的循环
        ''' </summary>
        Public Shared Sub DrawPathOuterBorderXuXian(ByVal g As Graphics, ByVal roundRect As RoundRectangle, ByVal color As Color, ByVal width As Single, ByVal dashOffset As Single)
            Using path As GraphicsPath = roundRect.ToGraphicsBezierPath(), pen As New Pen(color, width)
                ' GDI+ multiplies DashPattern entries by the pen width, so a 2-pixel pen draws
                ' 6-pixel dashes with 4-pixel gaps.
                pen.DashPattern = New Single() {3.0F, 2.0F}
                pen.DashOffset = dashOffset
                g.DrawPath(pen, path)
            End Using
        End Sub

        ''' <summary>
        ''' The rectangle and the radii both shrink by inset, which keeps the inner corners
        ''' concentric with the outer ones. A radius smaller than inset is clamped to 0, so radius 5
        ''' with inset 2 becomes 3, and radius 1 becomes a square corner.
        ''' </summary>
        Private Shared Sub DrawInset(ByVal g As Graphics, ByVal roundRect As RoundRectangle, ByVal color As Color, ByVal width As Single, ByVal inset As Integer)
            Dim rect As Rectangle = roundRect.Rect
            ' A negative Inflate moves every side inward, so width and height each lose 2 × inset.
            ' A 4-pixel-wide rect with inset 2 ends up 0 wide, and nothing is drawn.
            rect.Inflate(-inset, -inset)
            If rect.Width <= 0 OrElse rect.Height <= 0 Then Return
            Dim r As CornerRadius = roundRect.CornerRadius
            Dim inner As New CornerRadius(Math.Max(0, r.TopLeft - inset), Math.Max(0, r.TopRight - inset), Math.Max(0, r.BottomLeft - inset), Math.Max(0, r.BottomRigth - inset))
            DrawPathOuterBorder(g, New RoundRectangle(rect, inner), color, width)
        End Sub

        Public Shared Sub DrawEllipseBorder(ByVal g As Graphics, ByVal rect As Rectangle, ByVal color As Color, ByVal width As Single)
            Using pen As New Pen(color, width)
                g.DrawEllipse(pen, rect)
            End Using
        End Sub

        ''' <summary>
        ''' 复选框未选中时的方框：背景色填充加一圈边框
        ''' </summary>
        Public Shared Sub DrawCheckBox(ByVal g As Graphics, ByVal roundRect As RoundRectangle, ByVal color As Color)
            ' The fill goes first so the border is painted over its edge; the border always uses
            ' DefaultBorderColor, whatever color is passed.
            FillRectangle(g, roundRect, color)
            DrawPathBorder(g, roundRect)
        End Sub
#End Region

#Region "图片和文字"
        ''' <summary>
        ''' 在 rect 的左上角按 size 的大小画图片
        ''' </summary>
        Public Shared Sub DrawImage(ByVal g As Graphics, ByVal rect As Rectangle, ByVal img As Image, ByVal size As Size)
            ' The image is scaled to size and anchored at rect's top-left corner; nothing clips it
            ' to rect, so a size larger than rect spills past it.
            g.DrawImage(img, New Rectangle(rect.Location, size))
        End Sub

        Public Shared Sub DrawImage(ByVal g As Graphics, ByVal rect As Rectangle, ByVal img As Image)
            g.DrawImage(img, rect)
        End Sub

        Public Shared Sub DrawCheckedStateByImage(ByVal g As Graphics, ByVal rect As Rectangle, ByVal img As Image)
            ' The image is scaled to fill rect exactly, the same as DrawImage(g, rect, img).
            g.DrawImage(img, rect)
        End Sub

        ''' <summary>
        ''' 左边画图片（可以没有），右边画单行文字，两者都在 rect 里垂直居中
        ''' </summary>
        Public Shared Sub DrawImageAndString(ByVal g As Graphics, ByVal rect As Rectangle, ByVal img As Image, ByVal imgSize As Size, ByVal text As String, ByVal font As Font, ByVal color As Color)
            Dim textRect As Rectangle = rect
            If img IsNot Nothing Then
                ' Integer division centres the image vertically. For example, rect height 24 and
                ' image height 16 give an offset of 4.
                g.DrawImage(img, New Rectangle(rect.X, rect.Y + (rect.Height - imgSize.Height) \ 2, imgSize.Width, imgSize.Height))
                ' A 2-pixel gap separates the image from the text; Width shrinks by the same
                ' amount, so the text's right edge stays at rect.Right.
                textRect.X += imgSize.Width + 2
                textRect.Width -= imgSize.Width + 2
            End If
            ' With no image, the text uses the whole rect. NoClipping lets a long string run past
            ' textRect instead of being cut off.
            TextRenderer.DrawText(g, text, font, textRect, color, TextFormatFlags.Left Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine Or TextFormatFlags.NoClipping)
        End Sub
#End Region

    End Class
End Namespace
