' Shows a progress form with a rotating indicator that stays centered over its owner window
' without taking focus from it. Loading subscribes to the owner's Move and SizeChanged events,
' positions the form and starts the indicator. Becoming visible animates the form in and creates
' one layered overlay owned by it. Closing closes that overlay, animates out, stops and disposes
' the indicator and unsubscribes from the owner.
Imports System.Runtime.InteropServices
Imports CyteRo.BSCGWin


Namespace ProgressDialogs
Friend Class ProgressForm

    ' Activates the specified window.
    <DllImport("user32.dll")>
    Private Shared Function SetActiveWindow(ByVal p0 As IntPtr) As IntPtr
    End Function

    Private BSWnd As Form

    Private DoNotShowAgain As Boolean = False
    Private InitialSize As Size

    Public Sub New()
        MyBase.New()
        InitializeComponent()
        ' Captured once after designer layout, so centering uses the designed size rather than the
        ' current size.
        InitialSize = Me.Size
    End Sub

    ''' <summary>
    ''' 设置文字指示
    ''' </summary>
    ''' <param name="d"></param>
    Public Sub SetStatusText(Optional d As String = "正在加载")
        Me.Label1.Text = d
    End Sub

    Private Sub loading(d As Object, e As EventArgs) Handles Me.Load
        ' Owner is dereferenced without a check, so the form must be shown with an owner.
        AddHandler Me.Owner.Move, AddressOf Me.FrmMove
        AddHandler Me.Owner.SizeChanged, AddressOf Me.FrmMove

        Me.FrmMove(Me, Nothing)
        Me.BsRotationProgress1.Active = True
    End Sub

    Protected Overrides Sub WndProc(ByRef d As Message)
        ' 阻止正在加载窗体获得焦点，避免遮挡正在优化的窗体
#Region "阻止窗体获得或失去焦点时的激活事件"
        Select Case d.Msg
            Case &H21 ' WM_MOUSEACTIVATE
                ' The message is not passed to the base procedure, so a click does not activate
                ' this form.
                d.Result = New IntPtr(3) ' MA_NOACTIVATE
            Case &H86 ' WM_NCACTIVATE
                ' A nonzero low word means activation; the window in LParam, or none, is made
                ' active instead.
                If (d.WParam.ToInt32() And &HFFFF) <> 0 Then
                    If d.LParam <> IntPtr.Zero Then
                        SetActiveWindow(d.LParam)
                    Else
                        SetActiveWindow(IntPtr.Zero)
                    End If
                End If
                MyBase.WndProc(d)
            Case Else
                MyBase.WndProc(d)
        End Select
#End Region
    End Sub

    Private Sub FrmMove(d As Object, e As EventArgs)
        Dim hasOwner As Boolean = Me.Owner IsNot Nothing
        If hasOwner Then
            ' Example: owner X 100, width 800, form width 300 gives X = 100 + 500 / 2 = 350.
            Me.Location = New Point(CInt(Me.Owner.Location.X + (Me.Owner.Width - InitialSize.Width) / 2), _
                                    CInt(Me.Owner.Location.Y + (Me.Owner.Height - InitialSize.Height) / 2))
            ' A form starting fully transparent becomes visible only after its first positioning.
            If Me.Opacity = 0 Then
                Me.Opacity = 1
            End If
        End If
    End Sub

    Private Sub FrmClosing(d As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ''' <summary>
        ''' 对象销毁
        ''' </summary>
        Try
            If Me.BSWnd IsNot Nothing Then
                Me.BSWnd.Close()
            End If

            Win32.AnimateWindow(Me.Handle, 150, &H90000) ' win7 动画消失
            Me.BsRotationProgress1.Active = False
            Me.BsRotationProgress1.Dispose()
            RemoveHandler Me.Owner.Move, AddressOf Me.FrmMove
            RemoveHandler Me.Owner.SizeChanged, AddressOf Me.FrmMove
        Catch ex As Exception
        End Try
    End Sub

    Public Sub ForceClose()
        Me.DoNotShowAgain = True
        Me.Close()
    End Sub

    Protected Overrides Sub OnVisibleChanged(d As EventArgs)
        Dim showing As Boolean = Me.Visible
        If showing Then
            Dim isNotDesignMode As Boolean = Not Me.DesignMode
            If isNotDesignMode Then
                Win32.AnimateWindow(Me.Handle, 150, &HA0000)
            End If

            ' Creating the overlay only while BSWnd is Nothing keeps one overlay across repeated
            ' showings.
            If Not Me.DesignMode And BSWnd Is Nothing Then
                BSWnd = New LayeredOverlay.LayeredOverlayForm(Me)
                BSWnd.Show(Me)
            End If

            MyBase.OnVisibleChanged(d)
        Else
            ' Hiding runs the base handler before animating; showing animates first.
            MyBase.OnVisibleChanged(d)
            Win32.AnimateWindow(Me.Handle, 150, &H90000)
        End If
    End Sub


End Class
End Namespace
