Imports System.Drawing.Drawing2D

Namespace BSTabPage
''' <summary>
''' A tab control whose pages are Forms. A strip of TabHeight pixels (0 hides it) holds one tab a
''' page, an optional close button on each tab and, at the right end, a button that closes the
''' current page. The "Disabled" colours are those of the tabs in the back.
''' </summary>
Public Class TabControl
	Inherits Control

	Public Enum Weight
		''' <summary>
		''' PaintTab converts this value to the tab border's pen width when TabBorderEnhanced is
		''' True.
		''' </summary>
		Weight1 = 1
	End Enum

	Public Enum BSDisplayType
		WPStyle
	End Enum

	''' <summary>
	''' The pages of a TabControl, in tab order.
	''' </summary>
	Public Class TabPageCollection
		Inherits ObjectModel.ReadOnlyCollection(Of TabPage)

		''' <summary>
		''' The owner is needed to add pages as its child controls and to update its mSelected
		''' field.
		''' </summary>
		Private ReadOnly mOwner As TabControl

		Friend Sub New(ByVal owner As TabControl)
			' Items is the wrapped list, so this class can change it while callers only see a
			' read-only view.
			MyBase.New(New List(Of TabPage))
			mOwner = owner
		End Sub

		''' <summary>
		''' Hosts the form in a new tab, brings it forward and returns the tab.
		''' </summary>
		Public Function Add(ByVal form As Form) As TabPage
			Dim page As New TabPage(form)
			Items.Add(page)
			' Adding the page to the owner's Controls puts it on screen; its position in Items
			' gives its tab order.
			mOwner.Controls.Add(page)
			' Closing the form removes its tab. The lambda captures this page, so each form
			' removes only its own tab.
			AddHandler form.FormClosed, Sub() mOwner.RemovePage(page)
			' Tab widths in TabRect depend on the measured text, so a title change repaints the
			' strip.
			AddHandler form.TextChanged, Sub() mOwner.Invalidate()
			SetToTabPackShow(page)
			Return page
		End Function

		''' <summary>
		''' Brings the tab forward and hides the others.
		''' </summary>
		Public Sub SetToTabPackShow(ByVal page As TabPage)
			' A page that is not in this collection is ignored, so mSelected always refers to one
			' of its items.
			If Not Items.Contains(page) Then Return
			For Each p As TabPage In Items
				p.Visible = p Is page
			Next
			' As a nested class, this collection can write the owner's private selection field
			' directly.
			mOwner.mSelected = page
			page.BringToFront()
			mOwner.Invalidate()
		End Sub

		Friend Sub Remove(ByVal page As TabPage)
			' This only drops the page from the list; RemovePage handles the new selection and
			' disposal.
			Items.Remove(page)
		End Sub

		''' <summary>
		''' Brings forward the tab after (step 1) or before (step -1) the current one, wrapping round.
		''' </summary>
		Private Sub SelectByStep(ByVal [step] As Integer)
			If Count = 0 Then Return
			' Adding Count keeps the index non-negative before Mod. With 3 tabs and index 0, step
			' -1 gives (0 − 1 + 3) Mod 3 = 2, the last tab. With no selection, IndexOf returns -1,
			' so step 1 picks tab 0.
			SetToTabPackShow(Items((IndexOf(mOwner.mSelected) + [step] + Count) Mod Count))
		End Sub

		Public Sub SelectNextTab()
			SelectByStep(1)
		End Sub

		Public Sub SelectPreviousTab()
			SelectByStep(-1)
		End Sub
	End Class

	Private ReadOnly mPages As TabPageCollection
	Private mSelected As TabPage
	Private mTabHeight As Integer = 25
	''' <summary>
	''' This is the index of the tab whose close button is under the pointer, or -1 if there is
	''' none; it is set only by OnMouseMove.
	''' </summary>
	Private mHotClose As Integer = -1

	Public Sub New()
		' The collection is created here because it needs a reference to Me.
		mPages = New TabPageCollection(Me)
		Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
	End Sub

	''' <summary>
	''' The page area below the strip.
	''' </summary>
	Public Overrides ReadOnly Property DisplayRectangle As Rectangle
		Get
			' Math.Max keeps the bottom at or below the top. A control 20 pixels tall with
			' TabHeight 25 gets a zero-height area at y = 25 rather than a negative one.
			Return Rectangle.FromLTRB(0, mTabHeight, Me.ClientSize.Width, Math.Max(mTabHeight, Me.ClientSize.Height))
		End Get
	End Property

	Public ReadOnly Property TabPages As TabPageCollection
		Get
			Return mPages
		End Get
	End Property

	Public Property TabHeight As Integer
		Get
			Return mTabHeight
		End Get
		Set(ByVal value As Integer)
			' Negative values become 0, which hides the strip. PerformLayout refits docked
			' children to the new DisplayRectangle.
			mTabHeight = Math.Max(0, value)
			PerformLayout()
			Invalidate()
		End Set
	End Property

	Public Property BackHighColor As Color = Color.White
	Public Property BackLowColor As Color = Color.Gainsboro
	Public Property BorderColor As Color = Color.Gray
	Public Property BorderColorDisabled As Color = Color.Silver
	Public Property ForeColorDisabled As Color = Color.DimGray
	Public Property TabBackHighColor As Color = Color.White
	Public Property TabBackLowColor As Color = Color.WhiteSmoke
	Public Property TabBackHighColorDisabled As Color = Color.Gainsboro
	Public Property TabBackLowColorDisabled As Color = Color.Silver
	Public Property TabBorderEnhanced As Boolean
	Public Property TabBorderEnhanceWeight As Weight = Weight.Weight1
	Public Property TabBSDisplayType As BSDisplayType = BSDisplayType.WPStyle
	Public Property TabGlassGradient As Boolean
	Public Property TopSeparator As Boolean
	Public Property SmoothingMode As SmoothingMode = SmoothingMode.HighQuality
	Public Property TabLeftOffset As Integer = 1
	Public Property TabOffset As Integer
	Public Property TabTop As Integer = 1
	Public Property TabPadLeft As Integer = 10
	Public Property TabMinimumWidth As Integer = 80
	Public Property TabMaximumWidth As Integer = 180
	Public Property TabIconSize As Size = New Size(16, 16)
	Public Property TabCloseButtonVisible As Boolean = True
	Public Property TabCloseButtonSize As Size = New Size(14, 14)
	Public Property TabCloseButtonBackHighColor As Color = Color.White
	Public Property TabCloseButtonBackLowColor As Color = Color.White
	Public Property TabCloseButtonBorderColor As Color = Color.Gray
	Public Property TabCloseButtonBackHighColorDisabled As Color = Color.Gainsboro
	Public Property TabCloseButtonBackLowColorDisabled As Color = Color.Gainsboro
	Public Property TabCloseButtonBorderColorDisabled As Color = Color.Silver
	Public Property TabCloseButtonBackHighColorHot As Color = Color.MistyRose
	Public Property TabCloseButtonBackLowColorHot As Color = Color.LightCoral
	Public Property TabCloseButtonBorderColorHot As Color = Color.Firebrick
	Public Property TabCloseButtonImage As Image
	Public Property TabCloseButtonImageDisabled As Image
	Public Property TabCloseButtonImageHot As Image
	Public Property CloseButtonVisible As Boolean
	Public Property DropButtonVisible As Boolean
	Public Property ControlButtonBackHighColor As Color = Color.White
	Public Property ControlButtonBackLowColor As Color = Color.Gainsboro
	Public Property ControlButtonBorderColor As Color = Color.Gray
	Public Property ControlButtonForeColor As Color = Color.Black
	Public Property MenuRenderer As ToolStripRenderer
	Public Property KeyCloseEnabled As Boolean
	Public Property KeyTabEnabled As Boolean

	''' <summary>
	''' The index is read before removal, so the tab that takes the closed one's place can be chosen
	''' next.
	''' </summary>
	Friend Sub RemovePage(ByVal page As TabPage)
		Dim index As Integer = mPages.IndexOf(page)
		If index < 0 Then Return
		mPages.Remove(page)
		If page Is mSelected Then
			mSelected = Nothing
			' Closing the selected tab at index 2 of 3 leaves Count 2, and Math.Min(2, 1) selects
			' the new last tab. Closing index 0 selects the former second tab. With no pages left,
			' mSelected stays Nothing.
			If mPages.Count > 0 Then mPages.SetToTabPackShow(mPages(Math.Min(index, mPages.Count - 1)))
		End If
		' The page is disposed only after it has left the list and the selection has moved.
		page.Dispose()
		Invalidate()
	End Sub

#Region "Strip layout"
	''' <summary>
	''' Each tab's x depends on the widths of all the tabs before it, so every call re-measures tabs
	''' 0 through index. For example, 60-pixel text plus padding 2 × 10, close 14 + 4 and icon 16 +
	''' 4 gives 138, inside the 80–180 clamp.
	''' </summary>
	Private Function TabRect(ByVal index As Integer) As Rectangle
		Dim x As Integer = TabLeftOffset
		Dim r As Rectangle
		For i As Integer = 0 To index
			Dim extra As Integer = If(TabCloseButtonVisible, TabCloseButtonSize.Width + 4, 0) + If(ShowsIcon(mPages(i)), TabIconSize.Width + 4, 0)
			Dim w As Integer = TextRenderer.MeasureText(mPages(i).Text, Me.Font).Width + TabPadLeft * 2 + extra
			r = New Rectangle(x, TabTop, Math.Max(TabMinimumWidth, Math.Min(TabMaximumWidth, w)), mTabHeight - TabTop)
			' TabOffset is the gap between tabs; a negative value makes them overlap, which is why
			' OnPaint draws the front tab last.
			x = r.Right + TabOffset
		Next
		Return r
	End Function

	Private Function ShowsIcon(ByVal page As TabPage) As Boolean
		' The icon needs a positive size and a form that both shows an icon and has one. TabRect
		' and PaintTab use the same test, so the measured width and the drawn layout agree.
		Return TabIconSize.Width > 0 AndAlso TabIconSize.Height > 0 AndAlso page.Form.ShowIcon AndAlso page.Form.Icon IsNot Nothing
	End Function

	Private Function TabCloseRect(ByVal tab As Rectangle) As Rectangle
		' The button sits 6 pixels inside the tab's right edge and is centred vertically. A
		' 24-pixel tab with a 14-pixel button puts it at tab.Y + 5.
		Return New Rectangle(tab.Right - TabCloseButtonSize.Width - 6, tab.Y + (tab.Height - TabCloseButtonSize.Height) \ 2, TabCloseButtonSize.Width, TabCloseButtonSize.Height)
	End Function

	' slot 0 is the close button at the right end of the strip.
	Private Function ControlButtonRect(ByVal slot As Integer) As Rectangle
		' The side is TabHeight − 8, but never less than 8, and each slot is side + 4 further from
		' the right edge. With TabHeight 25, side is 17 and slot 0 sits at x = Width − 21, y = 4.
		Dim side As Integer = Math.Max(8, mTabHeight - 8)
		Return New Rectangle(Me.Width - (side + 4) * (slot + 1), (mTabHeight - side) \ 2, side, side)
	End Function

#End Region

#Region "Mouse"
	Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
		MyBase.OnMouseDown(e)
		' Only left clicks inside the strip are handled; clicks below it belong to the page area.
		If e.Button <> MouseButtons.Left OrElse e.Y >= mTabHeight Then Return
		' The strip's close button is tested before the tabs, so it wins where it overlaps the
		' last tabs.
		If CloseButtonVisible AndAlso ControlButtonRect(0).Contains(e.Location) Then
			' Only the form is closed; its FormClosed handler from Add then calls RemovePage.
			If mSelected IsNot Nothing Then mSelected.Form.Close()
			Return
		End If
		' Tabs are tested in order, and the first one containing the point takes the click.
		For i As Integer = 0 To mPages.Count - 1
			Dim r As Rectangle = TabRect(i)
			If r.Contains(e.Location) Then
				If TabCloseButtonVisible AndAlso TabCloseRect(r).Contains(e.Location) Then
					' The tab itself is removed by the FormClosed handler, not here.
					mPages(i).Form.Close()
				Else
					mPages.SetToTabPackShow(mPages(i))
				End If
				Return
			End If
		Next
	End Sub

	Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
		MyBase.OnMouseMove(e)
		Dim hot As Integer = -1
		If TabCloseButtonVisible AndAlso e.Y < mTabHeight Then
			For i As Integer = 0 To mPages.Count - 1
				' If close buttons overlap, the last matching index wins.
				If TabCloseRect(TabRect(i)).Contains(e.Location) Then hot = i
			Next
		End If
		' Repainting only when the hot button changes avoids a full repaint on every mouse move.
		If hot <> mHotClose Then
			mHotClose = hot
			Invalidate()
		End If
	End Sub

#End Region

#Region "Painting"
	Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
		MyBase.OnPaint(e)
		' A zero TabHeight skips all strip painting, matching DisplayRectangle, which then starts
		' at y = 0.
		If mTabHeight <= 0 Then Return
		Dim g As Graphics = e.Graphics
		g.SmoothingMode = Me.SmoothingMode
		Dim strip As New Rectangle(0, 0, Me.Width, mTabHeight)
		Using b As New LinearGradientBrush(strip, BackHighColor, BackLowColor, LinearGradientMode.Vertical)
			g.FillRectangle(b, strip)
		End Using
		If TopSeparator Then
			Using p As New Pen(BorderColor)
				g.DrawLine(p, 0, 0, Me.Width, 0)
			End Using
		End If
		' The front tab is drawn last, over the tabs it overlaps.
		For i As Integer = 0 To mPages.Count - 1
			If mPages(i) IsNot mSelected Then PaintTab(g, i)
		Next
		' The front tab is looked up again by index because PaintTab takes a position, not a page.
		If mSelected IsNot Nothing Then PaintTab(g, mPages.IndexOf(mSelected))
		If CloseButtonVisible Then PaintControlButton(g, ControlButtonRect(0), "×")
	End Sub

	Private Sub PaintTab(ByVal g As Graphics, ByVal index As Integer)
		Dim page As TabPage = mPages(index)
		Dim front As Boolean = page Is mSelected
		Dim r As Rectangle = TabRect(index)
		If r.Width <= 0 OrElse r.Height <= 0 Then Return
		Using b As New LinearGradientBrush(r, If(front, TabBackHighColor, TabBackHighColorDisabled), If(front, TabBackLowColor, TabBackLowColorDisabled), LinearGradientMode.Vertical)
			g.FillRectangle(b, r)
		End Using
		If TabGlassGradient Then
			Using b As New SolidBrush(Color.FromArgb(60, Color.White))
				g.FillRectangle(b, r.X, r.Y, r.Width, r.Height \ 2)
			End Using
		End If
		' Enhanced borders use the Weight value as the pen width; otherwise the pen is 1 pixel.
		Using p As New Pen(If(front, BorderColor, BorderColorDisabled), If(TabBorderEnhanced, CSng(TabBorderEnhanceWeight), 1.0F))
			' Width − 1 keeps the right border inside r, but the height is not reduced, so the
			' bottom line lies on y = r.Bottom.
			g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height)
		End Using
		Dim textLeft As Integer = r.X + TabPadLeft
		If ShowsIcon(page) Then
			g.DrawIcon(page.Form.Icon, New Rectangle(textLeft, r.Y + (r.Height - TabIconSize.Height) \ 2, TabIconSize.Width, TabIconSize.Height))
			textLeft += TabIconSize.Width + 4
		End If
		' Text stops 2 pixels before the close button, or TabPadLeft from the right edge when
		' close buttons are hidden.
		Dim textRight As Integer = If(TabCloseButtonVisible, TabCloseRect(r).Left - 2, r.Right - TabPadLeft)
		' EndEllipsis shortens titles that do not fit once TabMaximumWidth has capped the tab's
		' width.
		TextRenderer.DrawText(g, page.Text, Me.Font, Rectangle.FromLTRB(textLeft, r.Y, textRight, r.Bottom), If(front, Me.ForeColor, ForeColorDisabled),
							  TextFormatFlags.VerticalCenter Or TextFormatFlags.Left Or TextFormatFlags.EndEllipsis Or TextFormatFlags.SingleLine)
		If TabCloseButtonVisible Then PaintTabClose(g, TabCloseRect(r), index = mHotClose, front)
	End Sub

	Private Sub PaintTabClose(ByVal g As Graphics, ByVal r As Rectangle, ByVal hot As Boolean, ByVal front As Boolean)
		' The hot image takes priority over the front and back images. If the chosen image is
		' Nothing, the button is drawn from the matching colours instead, even when other images
		' are set.
		Dim img As Image = If(hot, TabCloseButtonImageHot, If(front, TabCloseButtonImage, TabCloseButtonImageDisabled))
		If img IsNot Nothing Then
			g.DrawImage(img, r)
			Return
		End If
		Dim high As Color = If(hot, TabCloseButtonBackHighColorHot, If(front, TabCloseButtonBackHighColor, TabCloseButtonBackHighColorDisabled))
		Dim low As Color = If(hot, TabCloseButtonBackLowColorHot, If(front, TabCloseButtonBackLowColor, TabCloseButtonBackLowColorDisabled))
		Dim border As Color = If(hot, TabCloseButtonBorderColorHot, If(front, TabCloseButtonBorderColor, TabCloseButtonBorderColorDisabled))
		PaintButton(g, r, high, low, border, If(front, Me.ForeColor, ForeColorDisabled), "×")
	End Sub

	Private Sub PaintControlButton(ByVal g As Graphics, ByVal r As Rectangle, ByVal glyph As String)
		PaintButton(g, r, ControlButtonBackHighColor, ControlButtonBackLowColor, ControlButtonBorderColor, ControlButtonForeColor, glyph)
	End Sub

	''' <summary>
	''' Both the per-tab close buttons and the strip's close button share this routine, so they
	''' differ only in the colours passed in.
	''' </summary>
	Private Sub PaintButton(ByVal g As Graphics, ByVal r As Rectangle, ByVal high As Color, ByVal low As Color, ByVal border As Color, ByVal fore As Color, ByVal glyph As String)
		Using b As New LinearGradientBrush(r, high, low, LinearGradientMode.Vertical), p As New Pen(border)
			g.FillRectangle(b, r)
			' Width − 1 and Height − 1 keep the whole border inside r.
			g.DrawRectangle(p, r.X, r.Y, r.Width - 1, r.Height - 1)
		End Using
		' NoPadding keeps TextRenderer from adding side margins, so the glyph stays centred in a
		' box as small as 14 pixels.
		TextRenderer.DrawText(g, glyph, Me.Font, r, fore, TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPadding)
	End Sub
#End Region
End Class
End Namespace
