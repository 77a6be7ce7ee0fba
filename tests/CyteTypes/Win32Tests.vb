Imports CyteRo.BSCGWin

Public Class Win32Tests
    <Fact>
    Public Sub AnimateWindow_HidesAndShowsTheWindow()
        Using form As New Form()
            form.Show()
            ' AnimateWindow returns True on success; &H90000 is expected to hide the form and
            ' &HA0000 to show it again, as the Visible checks confirm.
            Assert.True(Win32.AnimateWindow(form.Handle, 150, &H90000))
            Assert.False(form.Visible)
            Win32.AnimateWindow(form.Handle, 150, &HA0000)
            Assert.True(form.Visible)
        End Using
    End Sub

    <Fact>
    Public Sub UpdateLayeredWindow_ShowsTheSelectedBitmap_WithoutItsTransparentPixels()
        Using form As New Form() With {.FormBorderStyle = FormBorderStyle.None}, skin As New Bitmap(40, 30)
            form.Show()
            Using g As Graphics = Graphics.FromImage(skin)
                g.Clear(Color.Red)
                ' SourceCopy writes the fully transparent colour as it is instead of blending it
                ' over red, leaving a transparent block from (10,10) to (30,20).
                g.CompositingMode = Drawing2D.CompositingMode.SourceCopy
                g.FillRectangle(New SolidBrush(Color.FromArgb(0, 0, 0, 0)), 10, 10, 20, 10)
            End Using
            Dim screenDC As IntPtr = Win32.GetDC(IntPtr.Zero)
            Dim memDC As IntPtr = Win32.CreateCompatibleDC(screenDC)
            Dim hBitmap As IntPtr = skin.GetHbitmap(Color.FromArgb(0))
            ' The bitmap is selected into a memory DC compatible with the screen, which is the
            ' source UpdateLayeredWindow reads; the old object is kept for restoring.
            Dim old As IntPtr = Win32.SelectObject(memDC, hBitmap)
            Dim blend As New Win32.BLENDFUNCTION() With {.SourceConstantAlpha = 255, .AlphaFormat = 1}

            Assert.True(Win32.UpdateLayeredWindow(form.Handle, screenDC, New Win32.Point(50, 60), New Win32.Size(40, 30), memDC, New Win32.Point(0, 0), 0, blend, 2))

            ' The original object is selected back first, because GDI cannot delete a bitmap still
            ' selected into a DC.
            Win32.SelectObject(memDC, old)
            Assert.True(Win32.DeleteObject(hBitmap))
            Win32.ReleaseDC(IntPtr.Zero, screenDC)
            Win32.DeleteDC(memDC)
            ' The call is expected to place the form at (50,60) at 40×30, show the bitmap as its
            ' background and cut its region, so (5,5) in the red part stays inside and (15,15) in
            ' the transparent block falls outside.
            Assert.Equal(New Rectangle(50, 60, 40, 30), form.Bounds)
            Assert.Equal(Color.Red.ToArgb(), CType(form.BackgroundImage, Bitmap).GetPixel(5, 5).ToArgb())
            Using g As Graphics = form.CreateGraphics()
                Assert.True(form.Region.IsVisible(5, 5, g))
                Assert.False(form.Region.IsVisible(15, 15, g))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub DrawRect_KeepsTheCornersOfTheFrameAndStretchesTheMiddle()
        Using skin As New Bitmap(120, 60), target As New Bitmap(200, 100)
            Using g As Graphics = Graphics.FromImage(skin)
                g.Clear(Color.Black)
                ' Frame 2 of 2: blue corners of 20 pixels around a green centre.
                g.FillRectangle(Brushes.Blue, 60, 0, 60, 60)
                g.FillRectangle(Brushes.Lime, 80, 20, 20, 20)
            End Using
            Using g As Graphics = Graphics.FromImage(target)
                ' Margins of 20 keep the corners 20 by 20 in the 200×100 target, so (2,2) and
                ' (185,90) stay blue, and the centre is stretched over 20 to 180 by 20 to 80, so
                ' (25,25) and (100,50) turn lime.
                ImageDrawRect.DrawRect(g, skin, New Rectangle(0, 0, 200, 100), Rectangle.FromLTRB(20, 20, 20, 20), 2, 2)
            End Using
            Assert.Equal(Color.Blue.ToArgb(), target.GetPixel(2, 2).ToArgb())
            Assert.Equal(Color.Blue.ToArgb(), target.GetPixel(185, 90).ToArgb())
            Assert.Equal(Color.Lime.ToArgb(), target.GetPixel(100, 50).ToArgb())
            Assert.Equal(Color.Lime.ToArgb(), target.GetPixel(25, 25).ToArgb())
        End Using
    End Sub
End Class
