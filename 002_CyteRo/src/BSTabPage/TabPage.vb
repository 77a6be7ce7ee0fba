Namespace BSTabPage
''' <summary>
''' One tab of a BSTabPage.TabControl: it fills the control's page area and hosts one Form, shown
''' without its border. Closing the form closes the tab, which is then disposed.
''' </summary>
Public Class TabPage
	Inherits Panel

	Private ReadOnly mForm As Form

	Friend Sub New(ByVal form As Form)
		mForm = form
		form.TopLevel = False
		form.FormBorderStyle = FormBorderStyle.None
		form.Dock = DockStyle.Fill
		Me.Dock = DockStyle.Fill
		Me.Controls.Add(form)
		form.Show()
	End Sub

	Public ReadOnly Property Form As Form
		Get
			Return mForm
		End Get
	End Property

	''' <summary>
	''' The caption of the tab: the hosted form's Text.
	''' </summary>
	Public Overrides Property Text As String
		Get
			Return mForm.Text
		End Get
		Set(ByVal value As String)
			mForm.Text = value
		End Set
	End Property
End Class
End Namespace
