Imports System.Runtime.InteropServices

Namespace BSCGWin
''' <summary>
''' The window and drawing calls of the layered and animated windows (ProgressForm, ProgressDialog,
''' LayeredOverlayForm), done with Windows Forms and GDI+ instead of user32 and gdi32, which Mono
''' does not have. Device contexts are handles of this class; a bitmap handle is one from
''' Bitmap.GetHbitmap.
''' </summary>
Public Class Win32

	Public Structure Point
		Public x As Integer
		Public y As Integer
		Public Sub New(ByVal x As Integer, ByVal y As Integer)
			Me.x = x
			Me.y = y
		End Sub
	End Structure

	Public Structure Size
		Public cx As Integer
		Public cy As Integer
		Public Sub New(ByVal cx As Integer, ByVal cy As Integer)
			Me.cx = cx
			Me.cy = cy
		End Sub
	End Structure

	Public Structure BLENDFUNCTION
		Public BlendOp As Byte
		Public BlendFlags As Byte
		Public SourceConstantAlpha As Byte
		Public AlphaFormat As Byte
	End Structure

	Private Const AW_HIDE As Integer = &H10000
	Private Const ULW_ALPHA As Integer = 2

	' GDI+ frees the bitmap behind a handle from GetHbitmap.
	<DllImport("gdiplus.dll")>
	Private Shared Function GdipDisposeImage(ByVal image As IntPtr) As Integer
	End Function

	Private Shared ReadOnly Lock As New Object
	Private Shared ReadOnly WindowLongs As New Dictionary(Of KeyValuePair(Of IntPtr, Integer), Integer)
	' Each open device context, with the object selected into it.
	Private Shared ReadOnly Selected As New Dictionary(Of IntPtr, IntPtr)
	Private Shared LastDC As Integer

	''' <summary>
	''' The value last written with SetWindowLong for this window and index, else 0.
	''' </summary>
	Public Shared Function GetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer) As Integer
		SyncLock Lock
			Dim value As Integer
			WindowLongs.TryGetValue(New KeyValuePair(Of IntPtr, Integer)(hWnd, nIndex), value)
			Return value
		End SyncLock
	End Function

	''' <summary>
	''' Stores the value and returns the one before. Windows styles have no effect here.
	''' </summary>
	Public Shared Function SetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal dwNewLong As Integer) As Integer
		SyncLock Lock
			Dim old As Integer = GetWindowLong(hWnd, nIndex)
			WindowLongs(New KeyValuePair(Of IntPtr, Integer)(hWnd, nIndex)) = dwNewLong
			Return old
		End SyncLock
	End Function

	Public Shared Function GetDC(ByVal hWnd As IntPtr) As IntPtr
		Return NewDC()
	End Function

	Public Shared Function CreateCompatibleDC(ByVal hDC As IntPtr) As IntPtr
		Return NewDC()
	End Function

	Private Shared Function NewDC() As IntPtr
		SyncLock Lock
			LastDC += 1
			Dim dc As New IntPtr(LastDC)
			Selected(dc) = IntPtr.Zero
			Return dc
		End SyncLock
	End Function

	Public Shared Function ReleaseDC(ByVal hWnd As IntPtr, ByVal hDC As IntPtr) As Integer
		Return If(DeleteDC(hDC), 1, 0)
	End Function

	Public Shared Function DeleteDC(ByVal hdc As IntPtr) As Boolean
		SyncLock Lock
			Return Selected.Remove(hdc)
		End SyncLock
	End Function

	''' <summary>
	''' Selects the object into the device context and returns the one selected before.
	''' </summary>
	Public Shared Function SelectObject(ByVal hDC As IntPtr, ByVal hObject As IntPtr) As IntPtr
		SyncLock Lock
			Dim old As IntPtr
			If Not Selected.TryGetValue(hDC, old) Then Return IntPtr.Zero
			Selected(hDC) = hObject
			Return old
		End SyncLock
	End Function

	Public Shared Function DeleteObject(ByVal hObject As IntPtr) As Boolean
		Return hObject <> IntPtr.Zero AndAlso GdipDisposeImage(hObject) = 0
	End Function

	''' <summary>
	''' Shows the window (AW_HIDE clear) or hides it (AW_HIDE set).
	''' </summary>
	Public Shared Function AnimateWindow(ByVal hwnd As IntPtr, ByVal dwTime As Integer, ByVal dwFlags As Integer) As Boolean
		Dim window As Control = Control.FromHandle(hwnd)
		If window Is Nothing Then Return False
		window.Visible = (dwFlags And AW_HIDE) = 0
		Return True
	End Function

	''' <summary>
	''' Puts the window at <paramref name="pptDst"/> with size <paramref name="psize"/> and shows the
	''' part of the bitmap selected into <paramref name="hdcSrc"/> that starts at
	''' <paramref name="pptSrc"/>. Pixels with no alpha are cut out of the window; with ULW_ALPHA
	''' the window's opacity is SourceConstantAlpha.
	''' </summary>
	Public Shared Function UpdateLayeredWindow(ByVal hwnd As IntPtr, ByVal hdcDst As IntPtr, ByRef pptDst As Point, ByRef psize As Size, ByVal hdcSrc As IntPtr, ByRef pptSrc As Point, ByVal crKey As Integer, ByRef pblend As BLENDFUNCTION, ByVal dwFlags As Integer) As Boolean
		Dim window As Control = Control.FromHandle(hwnd)
		Dim hBitmap As IntPtr
		SyncLock Lock
			Selected.TryGetValue(hdcSrc, hBitmap)
		End SyncLock
		If window Is Nothing OrElse hBitmap = IntPtr.Zero OrElse psize.cx <= 0 OrElse psize.cy <= 0 Then Return False

		Dim skin As New Bitmap(psize.cx, psize.cy)
		Using source As Image = Image.FromHbitmap(hBitmap), g As Graphics = Graphics.FromImage(skin)
			g.DrawImage(source, New Rectangle(0, 0, psize.cx, psize.cy), New Rectangle(pptSrc.x, pptSrc.y, psize.cx, psize.cy), GraphicsUnit.Pixel)
		End Using
		Dim shape As New Region(Rectangle.Empty)
		For y As Integer = 0 To skin.Height - 1
			Dim runStart As Integer = -1
			For x As Integer = 0 To skin.Width
				Dim opaque As Boolean = x < skin.Width AndAlso skin.GetPixel(x, y).A > 0
				If opaque AndAlso runStart < 0 Then runStart = x
				If Not opaque AndAlso runStart >= 0 Then
					shape.Union(New Rectangle(runStart, y, x - runStart, 1))
					runStart = -1
				End If
			Next
		Next

		window.Bounds = New Rectangle(pptDst.x, pptDst.y, psize.cx, psize.cy)
		window.BackgroundImageLayout = ImageLayout.None
		window.BackgroundImage = skin
		window.Region = shape
		If (dwFlags And ULW_ALPHA) <> 0 AndAlso TypeOf window Is Form Then CType(window, Form).Opacity = pblend.SourceConstantAlpha / 255
		Return True
	End Function
End Class
End Namespace
