' Shows progress for work tracked by a shared StatusReport, centred on its owner form, and keeps
' it from taking focus. The user's Close button or window close only sets report.IsClose and
' cancels, so the working side decides when to stop. The working side calls RequestClose to really
' close; only then does the form fade out and detach from the owner's Move and SizeChanged events.
Imports System.Runtime.InteropServices
Imports CyteRo.BSCGWin

Namespace ProgressUi
Partial Class ProgressDialog

    Private Const WM_MOUSEACTIVATE As Integer = &H21
    Private Const WM_NCACTIVATE As Integer = &H86
    Private Const MA_NOACTIVATE As Integer = 3
    Private Const AW_HIDE As Integer = &H10000
    Private Const AW_ACTIVATE As Integer = &H20000
    Private Const AW_BLEND As Integer = &H80000

    Private report As [Shared].StatusReport
    Private formSize As Size
    Private shows As Boolean = False

    <DllImport("user32.dll", EntryPoint:="SetActiveWindow")> _
    Private Shared Function SetActiveWindow(ByVal hWnd As IntPtr) As IntPtr
    End Function

    Public Sub New(ByRef status As [Shared].StatusReport)
        InitializeComponent()
        report = status
        ' The size captured here is used for centring, so later size changes of this form are
        ' ignored.
        formSize = Me.Size
    End Sub

    Private Sub BsButton1_Click(sender As Object, e As EventArgs) Handles BsButton1.Click
        report.IsClose = True
    End Sub

    Private Sub bsform_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' Owner must already be set when the form loads, or this throws.
        AddHandler Owner.Move, AddressOf bsform_Move
        AddHandler Owner.SizeChanged, AddressOf bsform_Move
        bsform_Move(Me, Nothing)
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        ' Answering MA_NOACTIVATE means clicks on the dialog do not activate it.
        If m.Msg = WM_MOUSEACTIVATE Then
            m.Result = New IntPtr(MA_NOACTIVATE)
            Return
        End If
        If m.Msg = WM_NCACTIVATE Then
            ' A nonzero low word means this window is being activated, so activation is handed to
            ' the window in LParam, or cleared when it is zero.
            If (m.WParam.ToInt32() And &HFFFF) <> 0 Then
                If m.LParam <> IntPtr.Zero Then
                    SetActiveWindow(m.LParam)
                Else
                    SetActiveWindow(IntPtr.Zero)
                End If
            End If
        End If
        MyBase.WndProc(m)
    End Sub

    Private Sub bsform_Move(ByVal sender As Object, ByVal e As EventArgs)
        If Not Owner Is Nothing Then
            ' Owner at (100,50) sized 800x600 with formSize 400x200 gives X=100+200=300 and
            ' Y=50+200=250.
            Me.Location = New Point(CInt(Owner.Location.X + (Owner.Width - formSize.Width) / 2), CInt(Owner.Location.Y + (Owner.Height - formSize.Height) / 2))
            ' Makes a fully transparent form visible once it has been positioned.
            If Opacity = 0 Then
                Opacity = 1
            End If
        End If
    End Sub

    Private Sub ProgressDialog_Closing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Without a prior RequestClose the close is cancelled and only signalled through the
        ' report.
        If shows = False Then
            e.Cancel = True
            report.IsClose = True
        Else
            Win32.AnimateWindow(Handle, 150, AW_BLEND Or AW_HIDE)
            RemoveHandler Owner.Move, AddressOf bsform_Move
            RemoveHandler Owner.SizeChanged, AddressOf bsform_Move
        End If
    End Sub

    Protected Overrides Sub OnVisibleChanged(e As EventArgs)
        If Me.Visible Then
            If Not DesignMode Then
                Win32.AnimateWindow(Handle, 150, AW_BLEND Or AW_ACTIVATE)
            End If

            MyBase.OnVisibleChanged(e)

            Exit Sub
        End If
        MyBase.OnVisibleChanged(e)
        Win32.AnimateWindow(Handle, 150, AW_BLEND Or AW_HIDE)
    End Sub

    Public Sub RequestClose()
        shows = True
        Me.Close()
    End Sub

    Public Sub SetStatusText(value As String)
        Label2.Text = value
    End Sub

    Public Sub SetMaximum(value As Integer)
        ' Zero or negative maximums become 1, which keeps the percentage division in SetProgress
        ' from dividing by zero.
        If value <= 0 Then value = 1
        If value < BsProgressBar1.Minimum Then
            BsProgressBar1.Maximum = BsProgressBar1.Minimum
        End If
        BsProgressBar1.Maximum = value
    End Sub

    Public Sub SetMinimum(value As Integer)
        If value > BsProgressBar1.Maximum Then
            value = BsProgressBar1.Maximum
        End If
        BsProgressBar1.Minimum = value
    End Sub

    Public Sub SetProgress(value As Integer)
        BsProgressBar1.Value = value
        ' Value 25 with Maximum 200 gives 12.5, and Fix truncates that to 12.
        Label3.Text = Localization.ResourceStrings.qjg(40020) & Fix(value / BsProgressBar1.Maximum * 100).ToString & Localization.ResourceStrings.qjg(40032)
    End Sub

    Public Sub SetTitle(value As String)
        Me.Text = value
    End Sub

End Class
End Namespace
