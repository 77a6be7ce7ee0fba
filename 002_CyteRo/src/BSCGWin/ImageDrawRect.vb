Namespace BSCGWin
''' <summary>
''' Draws a skin image into a rectangle of any size without stretching its frame ("九宫格").
''' </summary>
Public Class ImageDrawRect

	''' <summary>
	''' Draws frame <paramref name="index"/> (1 to <paramref name="total"/>, side by side in
	''' <paramref name="img"/>) into <paramref name="destRect"/>. <paramref name="margins"/> holds
	''' the left, top, right and bottom border widths in X, Y, Width and Height: the corners keep
	''' their size, the edges stretch along one side and the centre both ways.
	''' </summary>
	Public Shared Sub DrawRect(ByVal g As Graphics, ByVal img As Bitmap, ByVal destRect As Rectangle, ByVal margins As Rectangle, ByVal index As Integer, ByVal total As Integer)
		If img Is Nothing OrElse total < 1 Then Return
		Dim frameWidth As Integer = img.Width \ total
		Dim src As New Rectangle((index - 1) * frameWidth, 0, frameWidth, img.Height)
		Dim l As Integer = margins.X, t As Integer = margins.Y, r As Integer = margins.Width, b As Integer = margins.Height
		Dim srcXs() As Integer = {src.Left, src.Left + l, src.Right - r, src.Right}
		Dim srcYs() As Integer = {src.Top, src.Top + t, src.Bottom - b, src.Bottom}
		Dim dstXs() As Integer = {destRect.Left, destRect.Left + l, destRect.Right - r, destRect.Right}
		Dim dstYs() As Integer = {destRect.Top, destRect.Top + t, destRect.Bottom - b, destRect.Bottom}
		For row As Integer = 0 To 2
			For col As Integer = 0 To 2
				Dim d As Rectangle = Rectangle.FromLTRB(dstXs(col), dstYs(row), dstXs(col + 1), dstYs(row + 1))
				Dim s As Rectangle = Rectangle.FromLTRB(srcXs(col), srcYs(row), srcXs(col + 1), srcYs(row + 1))
				If d.Width > 0 AndAlso d.Height > 0 AndAlso s.Width > 0 AndAlso s.Height > 0 Then
					g.DrawImage(img, d, s, GraphicsUnit.Pixel)
				End If
			Next
		Next
	End Sub
End Class
End Namespace
