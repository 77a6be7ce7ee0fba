Imports System.Drawing.Drawing2D

Namespace BRARORIA.RotationProgress
''' <summary>
''' Busy indicator: NumberSpoke spokes between InnerCircleRadius and OuterCircleRadius around the
''' centre, in Color, the brightest one stepping on every RotationSpeed milliseconds while Active.
''' </summary>
Public Class BSRotationProgress
	Inherits Control

	Private WithEvents mTimer As New Timer()
	Private mColor As Color = Color.DarkGray
	Private mInner As Integer = 8
	Private mOuter As Integer = 10
	Private mSpokes As Integer = 12
	Private mThickness As Integer = 4
	Private mHead As Integer

	Public Sub New()
		Me.SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw Or ControlStyles.UserPaint Or ControlStyles.SupportsTransparentBackColor, True)
		mTimer.Interval = 100
	End Sub

	''' <summary>
	''' True starts the spin, False stops it.
	''' </summary>
	Public Property Active As Boolean
		Get
			Return mTimer.Enabled
		End Get
		Set(ByVal value As Boolean)
			mTimer.Enabled = value
			Invalidate()
		End Set
	End Property

	Public Property Color As Color
		Get
			Return mColor
		End Get
		Set(ByVal value As Color)
			mColor = value
			Invalidate()
		End Set
	End Property

	Public Property InnerCircleRadius As Integer
		Get
			Return mInner
		End Get
		Set(ByVal value As Integer)
			mInner = value
			Invalidate()
		End Set
	End Property

	Public Property OuterCircleRadius As Integer
		Get
			Return mOuter
		End Get
		Set(ByVal value As Integer)
			mOuter = value
			Invalidate()
		End Set
	End Property

	Public Property NumberSpoke As Integer
		Get
			Return mSpokes
		End Get
		Set(ByVal value As Integer)
			mSpokes = Math.Max(1, value)
			mHead = 0
			Invalidate()
		End Set
	End Property

	Public Property SpokeThickness As Integer
		Get
			Return mThickness
		End Get
		Set(ByVal value As Integer)
			mThickness = value
			Invalidate()
		End Set
	End Property

	''' <summary>
	''' Milliseconds between two steps of the spin.
	''' </summary>
	Public Property RotationSpeed As Integer
		Get
			Return mTimer.Interval
		End Get
		Set(ByVal value As Integer)
			mTimer.Interval = Math.Max(1, value)
		End Set
	End Property

	Private Sub mTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles mTimer.Tick
		mHead = (mHead + 1) Mod mSpokes
		Invalidate()
	End Sub

	Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
		MyBase.OnPaint(e)
		Dim g As Graphics = e.Graphics
		g.SmoothingMode = SmoothingMode.AntiAlias
		Dim centre As New PointF(Me.Width / 2.0F, Me.Height / 2.0F)
		For i As Integer = 0 To mSpokes - 1
			' The head spoke is drawn opaque; those behind it fade out, and a stopped indicator is
			' drawn evenly faint.
			Dim alpha As Integer = 60
			If Active Then alpha = 255 - ((mHead - i + mSpokes) Mod mSpokes) * 230 \ mSpokes
			Dim angle As Double = Math.PI * 2 * i / mSpokes
			Dim cos As Single = CSng(Math.Cos(angle)), sin As Single = CSng(Math.Sin(angle))
			Using pen As New Pen(Color.FromArgb(alpha, mColor), mThickness)
				pen.StartCap = LineCap.Round
				pen.EndCap = LineCap.Round
				g.DrawLine(pen, centre.X + cos * mInner, centre.Y + sin * mInner, centre.X + cos * mOuter, centre.Y + sin * mOuter)
			End Using
		Next
	End Sub

	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then mTimer.Dispose()
		MyBase.Dispose(disposing)
	End Sub
End Class
End Namespace
