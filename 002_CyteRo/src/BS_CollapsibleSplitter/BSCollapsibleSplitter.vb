Namespace BS_CollapsibleSplitter
''' <summary>
''' A splitter that, when clicked without being dragged, collapses the control docked beside it,
''' and on the next click shows it again. Dragging still resizes that control.
''' </summary>
Public Class BSCollapsibleSplitter
	Inherits Splitter

	Private mState As SplitterState = SplitterState.Expanded
	Private mHidden As Control
	Private mDownAt As Point

	''' <summary>
	''' Collapses the control beside the splitter, or shows the one it collapsed.
	''' </summary>
	Private Sub ToggleState()
		If mState = SplitterState.Expanded Then
			mHidden = FindTarget()
			If mHidden Is Nothing Then Return
			mState = SplitterState.Collapsing
			mHidden.Visible = False
			mState = SplitterState.Collapsed
		Else
			mState = SplitterState.Expanding
			mHidden.Visible = True
			mState = SplitterState.Expanded
		End If
	End Sub

	' The control that the splitter resizes: docked on the same side, touching the splitter.
	Private Function FindTarget() As Control
		If Me.Parent Is Nothing Then Return Nothing
		For Each c As Control In Me.Parent.Controls
			If c IsNot Me AndAlso c.Visible AndAlso c.Dock = Me.Dock Then
				Select Case Me.Dock
					Case DockStyle.Left : If c.Right = Me.Left Then Return c
					Case DockStyle.Right : If c.Left = Me.Right Then Return c
					Case DockStyle.Top : If c.Bottom = Me.Top Then Return c
					Case DockStyle.Bottom : If c.Top = Me.Bottom Then Return c
				End Select
			End If
		Next
		Return Nothing
	End Function

	Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
		mDownAt = e.Location
		' A collapsed control is not dragged open; the click shows it.
		If mState = SplitterState.Expanded Then MyBase.OnMouseDown(e)
	End Sub

	Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
		If mState = SplitterState.Expanded Then MyBase.OnMouseUp(e)
		If e.Button = MouseButtons.Left AndAlso Math.Abs(e.X - mDownAt.X) < 3 AndAlso Math.Abs(e.Y - mDownAt.Y) < 3 Then ToggleState()
	End Sub
End Class
End Namespace
