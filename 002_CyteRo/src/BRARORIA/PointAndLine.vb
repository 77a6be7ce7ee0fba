' Static 2D hit-testing helpers over System.Drawing points and rectangles: whether a point lies
' near a segment, whether a segment crosses or lies in a rectangle, whether two rectangles
' overlap, and the distance between two points. The segment-in-rectangle test builds each of the
' rectangle's four edges in turn and passes it with the segment to GetIntersection, accepting the
' first single crossing, then falls back to endpoint containment. GetIntersection solves the two
' lines in double precision, rounds the point to integers and checks it against both segments'
' bounding boxes.
Imports System.Drawing
Imports System.Math

Namespace BRARORIA
Class PointAndLine

  '计算一个点到一条线段的距离是否在range范围内.也就是点是否在线段上
  '垂直感应生成

  Public Shared Function GetPointIsInLine(ByVal pf As PointF, ByVal p1 As PointF, ByVal p2 As PointF, ByVal range As Double) As Boolean
    ' r is the dot product of p1→p2 and p1→pf, so r/d2 is where pf projects along the segment; r
    ' <= 0 means the projection is at or before p1.
    Dim r As Double = (p2.X - p1.X) * (pf.X - p1.X) + (p2.Y - p1.Y) * (pf.Y - p1.Y)
    If (r <= 0) Then Return False

    Dim d2 As Double = (p2.X - p1.X) * (p2.X - p1.X) + (p2.Y - p1.Y) * (p2.Y - p1.Y)
    If (r >= d2) Then Return False

    Dim t As Double = r / d2
    Dim posx As Double = p1.X + (p2.X - p1.X) * t
    Dim posy As Double = p1.Y + (p2.Y - p1.Y) * t

    ' Example: p1=(0,0), p2=(10,0), pf=(4,3) gives r=40, d2=100, t=0.4, foot (4,0) and dst=3, so a
    ' range of 3 returns True.
    Dim dst As Double = Sqrt((pf.X - posx) * (pf.X - posx) + (posy - pf.Y) * (posy - pf.Y))

    If dst <= range Then
      Return True
    Else
      Return False
    End If


  End Function

#Region "判断一条线段是否在矩形内"
  Public Shared Function GetLineIsInRectangle(ByVal p1 As Point, ByVal p2 As Point, ByVal mRectangle As Rectangle) As Boolean
    Dim a1 As Point = p1  '线段1端点
    Dim a2 As Point = p2 '线段1端点
    ' Edges are taken clockwise from the top-left corner, using Location plus Size; the
    ' intersection point written into inp is never read.
    Dim b1 As Point = New Point(mRectangle.Location.X, mRectangle.Location.Y) '矩形左上点
    Dim b2 As Point = New Point(mRectangle.Location.X + mRectangle.Size.Width, mRectangle.Location.Y) '矩形右上点
    Dim inp As Point = New Point(0, 0)

    '判断线段与矩形上边线是否相交
    If GetIntersection(a1, a2, b1, b2, inp) = 1 Then Return True

    a1 = p1
    a2 = p2
    b1 = New Point(mRectangle.Location.X + mRectangle.Size.Width, mRectangle.Location.Y) '矩形右上点
    b2 = New Point(mRectangle.Location.X + mRectangle.Size.Width, mRectangle.Location.Y + mRectangle.Size.Height) '矩形右下点
    inp = New Point(0, 0)

    '判断线段与矩形右边线是否相交
    If GetIntersection(a1, a2, b1, b2, inp) = 1 Then Return True

    a1 = p1
    a2 = p2
    b1 = New Point(mRectangle.Location.X + mRectangle.Size.Width, mRectangle.Location.Y + mRectangle.Size.Height) '矩形右下点
    b2 = New Point(mRectangle.Location.X, mRectangle.Location.Y + mRectangle.Size.Height) '矩形左下点
    inp = New Point(0, 0)

    '判断线段与矩形下边线是否相交
    If GetIntersection(a1, a2, b1, b2, inp) = 1 Then Return True


    a1 = p1
    a2 = p2
    b1 = New Point(mRectangle.Location.X, mRectangle.Location.Y + mRectangle.Size.Height) '矩形左下点
    b2 = New Point(mRectangle.Location.X, mRectangle.Location.Y) '矩形左上点
    inp = New Point(0, 0)

    '判断线段与矩形左边线是否相交
    If GetIntersection(a1, a2, b1, b2, inp) = 1 Then Return True

    '判断线段是否在矩形内
    If mRectangle.Contains(p1) Then Return True

    ' Reached when no edge crossing was reported, for example a segment entirely inside, or a
    ' zero-length segment, which GetIntersection always answers with 0.
    If mRectangle.Contains(p2) Then Return True

    Return False

  End Function
  Public Shared Function GetPointIsInRectangle(ByVal p1 As Point, ByVal mRectangle As Rectangle) As Boolean
    ' Rectangle.Contains counts the left and top edges as inside but the right and bottom edges as
    ' outside.
    Return mRectangle.Contains(p1)
  End Function
  Public Shared Function GetPointIsInRectangle(ByVal p1 As PointF, ByVal mRectangle As Rectangle) As Boolean
    ' The point is tested without rounding; left and top edges count as inside, right and bottom
    ' edges do not.
    Return CType(mRectangle, RectangleF).Contains(p1)
  End Function


  Public Shared Function GetRectangleIsInRectangle(ByVal mRectangle1 As Rectangle, ByVal mRectangle2 As Rectangle) As Boolean
    '判断矩形与矩形相交
    If mRectangle1.Contains(mRectangle2) Then Return True
    ' IntersectsWith needs a shared area, so rectangles that only touch along an edge return
    ' False.
    If mRectangle1.IntersectsWith(mRectangle2) Then Return True
    Return False
  End Function
#End Region

#Region "计算线段交点,计算两直线交点类"
  ''' <summary>
  ''' 计算线段交点,若线段不平行且不相交,返回-1
  ''' 若线段平行或重合，返回0，
  ''' 有且仅有一个交点，返回1</summary>  
  ''' <param name="a">线段1端点1</param>
  ''' <param name="b">线段1端点2</param>
  ''' <param name="c">线段2端点1</param>
  ''' <param name="d">线段2端点2</param>
  ''' <param name="intersection">交点</param>

  Public Shared Function GetIntersection(ByVal a As Point, ByVal b As Point, ByVal c As Point, ByVal d As Point, ByRef intersection As Point) As Integer

    If (Abs(b.X - a.Y) + (Abs(b.X - a.X)) + Abs(d.Y - c.Y) + Abs(d.X - c.X)) = 0 Then
      If (c.X - a.X) = 0 Then '说明：①a==c. ②a!=c 的情况下，必有c==d，则仅返回a==c的判断结果即可，因为它代表了所有的情况。
      Else  '说明：根据叉乘的原理，得：b X a = c X a = d X a = 0 
      End If
      ' Whenever a segment reduces to a single point, 0 is returned whatever the inner tests find.
      Return 0
    End If

    If Abs(b.Y - a.Y) + (Abs(b.X - a.X)) = 0 Then '说明：①a!=b=c==d,即退化为一点，此时它们要么不等，要么重合，检验三点是否不重合即可。
      If (a.X - d.X) * (c.Y - d.Y) - (a.Y - d.Y) * (c.X - d.X) = 0 Then
      Else
      End If
      Return 0
    End If

    If Abs(d.Y - c.Y) + (Abs(d.X - c.X)) = 0 Then '说明：a==b,c==d,但两者不相等（保证c d 的坐标不重合，否则按上一个if,应该返回0或1），应用第一条if的证明中b A a = b A c = d A a = 0 即可。
      If (d.X - b.X) * (a.Y - b.Y) - (d.Y - b.Y) * (a.X - b.X) = 0 Then  ' 同理，仅需判断a、b、d三点是否不重合即可。
      Else
      End If
      Return 0
    End If

    '至此，a-b和c-d都是正常的线段
    Dim tmp As Integer = (b.Y - a.Y) * (c.X - d.X) - (b.X - a.X) * (c.Y - d.Y)
    ' tmp is the determinant of the two direction vectors; zero means the lines are parallel or
    ' collinear, and intersection is left unchanged.
    If tmp = 0 Then '说明：由上面一步可知，ab、cd均不是退化的点，下面判断是否平行
      Return 0
    Else
    End If

    ' The products are computed in Double to avoid Integer overflow. Example: a=(0,0), b=(4,4),
    ' c=(0,4), d=(4,0) gives tmp=-32 and an X numerator of -64, so X=2.
    intersection.X = CInt(((CDbl(b.X - a.X) * (c.X - d.X) * (c.Y - a.Y) - CDbl(c.X) * (b.X - a.X) * (c.Y - d.Y) + CDbl(a.X) * (b.Y - a.Y) * (c.X - d.X)) / CDbl(((b.Y - a.Y) * (c.X - d.X) - (b.X - a.X) * (c.Y - d.Y)))))
    ' This denominator is -tmp; for the same example the numerator is 64 and the denominator is
    ' 32, so Y=2.
    intersection.Y = CInt(((CDbl(b.Y - a.Y) * (c.Y - d.Y) * (c.X - a.X) - CDbl(c.Y) * (b.Y - a.Y) * (c.X - d.X) + CDbl(a.Y) * (b.X - a.X) * (c.Y - d.Y)) / CDbl(((b.X - a.X) * (c.Y - d.Y) - (b.Y - a.Y) * (c.X - d.X)))))


    ' Each product is <= 0 when the rounded coordinate lies between both endpoints (inclusive);
    ' because of rounding, crossings near an end may be accepted or rejected.
    If _
     (intersection.X - a.X) * (intersection.X - b.X) <= 0 AndAlso _
     (intersection.X - c.X) * (intersection.X - d.X) <= 0 AndAlso _
     (intersection.Y - a.Y) * (intersection.Y - b.Y) <= 0 AndAlso _
     (intersection.Y - c.Y) * (intersection.Y - d.Y) <= 0 Then
      Return 1
    End If

    ' The lines cross, but outside at least one of the segments.
    Return -1

  End Function
#End Region

#Region "两点距离"
  Public Shared Function TowSpacing(ByVal p As Point, ByVal p2 As Point) As Single
    ' Euclidean distance; for example (0,0) and (3,4) give 5.
    Return CSng(Sqrt(Abs(p.X - p2.X) * Abs(p.X - p2.X) + Abs(p.Y - p2.Y) * Abs(p.Y - p2.Y)))
  End Function

#End Region

End Class
End Namespace
