' Draws a bitmap frame as a per-pixel-alpha layered window that tracks a target form, sitting 5
' pixels outside it on every side. The constructor copies the target's position, size, title and
' icon and subscribes to its move, resize and visibility events, which keep the overlay aligned.
' Each redraw renders a resource bitmap into an off-screen bitmap and pushes it to the window with
' UpdateLayeredWindow. WndProc keeps clicks from activating the overlay.
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices

Namespace LayeredOverlay
Partial Friend Class LayeredOverlayForm
    Inherits Form

    <DllImport("user32.dll", EntryPoint:="SetActiveWindow")>
    Private Shared Function SetActiveWindow(ByVal hWnd As IntPtr) As IntPtr
    End Function

    ''' <summary>
    ''' Adds WS_EX_LAYERED (&amp;H80000) when the handle is created, which UpdateLayeredWindow
    ''' requires.
    ''' </summary>
    Protected Overrides ReadOnly Property CreateParams() As CreateParams
        Get
            Dim mm As CreateParams = MyBase.CreateParams
            mm.ExStyle = mm.ExStyle Or &H80000
            Return mm
        End Get
    End Property

    Private Sub InitializeMyStyles()
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.DoubleBuffer Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint, True)
        Me.UpdateStyles()
        Me.AutoScaleMode = AutoScaleMode.None
    End Sub

    Public Sub New(ByVal targetForm As Form)
        MyBase.New()
        InitializeComponent()
        TBW = targetForm
        InitializeComponent()
        Me.TopMost = targetForm.TopMost
        Me.TBW.BringToFront()
        Me.ShowInTaskbar = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        ' A target at (100, 200) sized 300x400 gives an overlay at (95, 195) sized 310x410.
        Me.Location = New Point(targetForm.Location.X - 5, targetForm.Location.Y - 5)
        Me.Icon = targetForm.Icon
        Me.ShowIcon = targetForm.ShowIcon
        Me.Width = targetForm.Width + 10
        Me.Height = targetForm.Height + 10
        Me.Text = targetForm.Text
        AddHandler targetForm.LocationChanged, AddressOf TargetForm_LocationChanged
        AddHandler targetForm.SizeChanged, AddressOf TargetForm_SizeChanged
        AddHandler targetForm.VisibleChanged, AddressOf TargetForm_VisibleChanged
        UpdateLayeredBitmap()
        SetWorkerWindow()
    End Sub

    ''' <summary>
    ''' Repeats the constructor's setup against the stored target, including subscribing to its
    ''' events.
    ''' </summary>
    Private Sub SyncWithTarget()
        Me.TopMost = Me.TBW.TopMost
        Me.TBW.BringToFront()
        Me.ShowInTaskbar = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Location = New Point(Me.TBW.Location.X - 5, Me.TBW.Location.Y - 5)
        Me.Icon = Me.TBW.Icon
        Me.ShowIcon = Me.TBW.ShowIcon
        Me.Width = Me.TBW.Width + 10
        Me.Height = Me.TBW.Height + 10
        Me.Text = Me.TBW.Text
        AddHandler Me.TBW.LocationChanged, AddressOf TargetForm_LocationChanged
        AddHandler Me.TBW.SizeChanged, AddressOf TargetForm_SizeChanged
        AddHandler Me.TBW.VisibleChanged, AddressOf TargetForm_VisibleChanged
        UpdateLayeredBitmap()
        SetWorkerWindow()
    End Sub

    ''' <summary>
    ''' Writes to GWL_EXSTYLE (-20), replacing the whole extended style with WS_EX_LAYERED plus
    ''' WS_EX_TRANSPARENT, so mouse input passes through the overlay.
    ''' </summary>
    Private Sub SetWorkerWindow()
        Dim nIndex As Integer = CyteRo.BSCGWin.Win32.GetWindowLong(Handle, -20)
        Dim new_style = CyteRo.BSCGWin.Win32.SetWindowLong(Handle, -20, &H80000 Or &H20)
    End Sub

    Protected Overrides Sub WndProc(ByRef e As Message)
        Select Case e.Msg
            Case &H21 'WM_MOUSEACTIVATE
                ' MA_NOACTIVATE: a click on the overlay does not activate it.
                e.Result = New IntPtr(3)
                Return
            Case &H86 'WM_NCACTIVATE
                ' A nonzero low word means the non-client area is being drawn active. The handle
                ' in LParam, or zero, is passed to SetActiveWindow.
                If (e.WParam.ToInt32() And &HFFFF) <> 0 Then
                    If e.LParam <> IntPtr.Zero Then
                        SetActiveWindow(e.LParam)
                    Else
                        SetActiveWindow(IntPtr.Zero)
                    End If
                End If
        End Select
        MyBase.WndProc(e)
    End Sub

#Region "无边窗体"
    ''' <summary>
    ''' The target form. It is set once in the constructor and read by every handler and redraw.
    ''' </summary>
    Private TBW As Form

    Private Sub TargetForm_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Location = New Point(Me.TBW.Left - 5, Me.TBW.Top - 5)
    End Sub
    ''' <summary>
    ''' Size is set before the redraw because UpdateLayeredWindow takes its size from this form's
    ''' Width and Height.
    ''' </summary>
    Private Sub TargetForm_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.Width = Me.TBW.Width + 10
        Me.Height = Me.TBW.Height + 10
        UpdateLayeredBitmap()
    End Sub
    Private Sub TargetForm_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Visible = Me.TBW.Visible
    End Sub

    Public Sub UpdateLayeredBitmap()
        ' Matches this form's size, since the form is always the target plus 10 in each dimension.
        Dim bitmap As New System.Drawing.Bitmap(Me.TBW.Width + 10, Me.TBW.Height + 10)
        Dim srcRect As New Rectangle(20, 20, 20, 20)

        Dim graphic As Graphics = Graphics.FromImage(bitmap)
        graphic.SmoothingMode = Drawing2D.SmoothingMode.HighQuality
        graphic.PixelOffsetMode = Drawing2D.PixelOffsetMode.HighQuality
        CyteRo.BSCGWin.ImageDrawRect.DrawRect(graphic, CType(Global.Resources.LocalizedResources.GetBitmap166(), Bitmap), Me.ClientRectangle, Rectangle.FromLTRB(srcRect.X, srcRect.Y, srcRect.Width, srcRect.Height), 1, 1)
        graphic.Dispose()

        ' A Bitmap built from a width and height alone is 32bpp ARGB, which is canonical and has
        ' alpha, so this check passes for the bitmap above.
        Dim needToBreakdown As Boolean = Not Image.IsCanonicalPixelFormat(bitmap.PixelFormat) Or Not Image.IsAlphaPixelFormat(bitmap.PixelFormat)
        If needToBreakdown Then
            Throw New ApplicationException("You must specify a valid source rectangle (non-empty) when using a bitmap with an Alpha channel.")
        End If

        Dim oldBit As IntPtr = IntPtr.Zero
        Dim screenDC As IntPtr = CyteRo.BSCGWin.Win32.GetDC(IntPtr.Zero)
        Dim hBitmap As IntPtr = IntPtr.Zero
        Dim memDc As IntPtr = CyteRo.BSCGWin.Win32.CreateCompatibleDC(screenDC)

        Try

            Dim topLoc As New CyteRo.BSCGWin.Win32.Point(Me.Left, Me.Top)
            Dim bitSize As New CyteRo.BSCGWin.Win32.Size(Me.Width, Me.Height)
            Dim blendFunc As New CyteRo.BSCGWin.Win32.BLENDFUNCTION()
            Dim srcLoc As New CyteRo.BSCGWin.Win32.Point(0, 0)

            ' A fully transparent background color keeps transparent pixels transparent in the GDI
            ' bitmap.
            hBitmap = bitmap.GetHbitmap(Color.FromArgb(0))
            oldBit = CyteRo.BSCGWin.Win32.SelectObject(memDc, hBitmap)

            blendFunc.BlendOp = 0
            ' Byte.Parse throws unless the resource text is a whole number from 0 to 255.
            blendFunc.SourceConstantAlpha = Byte.Parse(Global.Localization.ResourceStrings.qjg(38948))
            ' AC_SRC_ALPHA: use the bitmap's own per-pixel alpha, together with ULW_ALPHA (2) in
            ' the call below.
            blendFunc.AlphaFormat = 1
            blendFunc.BlendFlags = 0

            CyteRo.BSCGWin.Win32.UpdateLayeredWindow(Me.Handle, screenDC, topLoc, bitSize, memDc, srcLoc, 0, blendFunc, 2)

        Finally
            ' The old bitmap is selected back first because GDI cannot delete a bitmap that is
            ' still selected into a DC.
            If hBitmap <> IntPtr.Zero Then
                CyteRo.BSCGWin.Win32.SelectObject(memDc, oldBit)
                CyteRo.BSCGWin.Win32.DeleteObject(hBitmap)
            End If

            ' Runs even when UpdateLayeredWindow or parsing fails, so the screen DC, memory DC and
            ' managed bitmap are released on every redraw.
            CyteRo.BSCGWin.Win32.ReleaseDC(IntPtr.Zero, screenDC)
            CyteRo.BSCGWin.Win32.DeleteDC(memDc)
            bitmap.Dispose()
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Adds WS_SYSMENU and WS_MINIMIZEBOX to a window's normal style.
    ''' </summary>
    Friend Class LayeredWindowStyle

        Public Shared Sub ApplyLayeredStyle(ByVal target As Object)
            ' The target must be a Control; any other object makes the cast throw. -16 is
            ' GWL_STYLE.
            Dim style As Integer = CyteRo.BSCGWin.Win32.GetWindowLong(CType(New HandleRef(target, CType(target, Control).Handle), IntPtr), -16)
            'WS_SYSMENU Or WS_MINIMIZEBOX
            CyteRo.BSCGWin.Win32.SetWindowLong(CType(New HandleRef(target, CType(target, Control).Handle), IntPtr), -16, style Or &H80000 Or &H20000)
        End Sub

    End Class
End Class
End Namespace
