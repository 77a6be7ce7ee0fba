' Dialog form for editing a project record's name and remarks. In edit mode it reloads the record
' by ID on a background worker before filling the text boxes; otherwise it fills them straight
' from the passed record. Saving copies the text boxes back into the record and runs several
' checks before closing with OK; each failure shows an error box and leaves the form open.
Imports Localization.ResourceStrings
Imports CyteRo.BRARORIA
Imports CyteRo
Imports DataAccess2.SqlQueryHelper
Imports ProjectData

Namespace ProjectEditing2
Partial Class ProjectEditForm

    Dim S As New ProjectRecord
    Dim IsEdit As Boolean
    Dim OldName As String

    Sub New(ByRef WosOb As ProjectRecord, Optional ByVal SEDi As Boolean = False)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        S = WosOb
        IsEdit = SEDi
        ' The name captured here is compared at save time, so the duplicate-name check runs only
        ' when the name was changed.
        OldName = WosOb.XiangMuMingCheng
    End Sub

    ''' <summary>
    ''' 窗体载入时
    ''' </summary>
    Private Sub ProjectEditForm_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Edit mode loads fresh data asynchronously, so the text boxes stay empty until the worker
        ' completes.
        If IsEdit Then
            BackgroundWorker1.RunWorkerAsync()
        Else
            M0载入(S)
        End If

    End Sub

    ''' <summary>
    ''' 从数据模型载入
    ''' </summary>
    Private Sub M0载入(ByVal M0_M As ProjectRecord)

        BsTextBox2.Text = M0_M.XiangMuMingCheng
        BsTextBox3.Text = M0_M.Remarks

    End Sub

    ''' <summary>
    ''' 载入到数据模型
    ''' </summary>
    Private Sub M1载入到模型()

        S.XiangMuMingCheng = BsTextBox2.Text
        S.Remarks = BsTextBox3.Text

    End Sub

    Private Sub BsButton1_Click(sender As Object, e As EventArgs) Handles BsButton1.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub

    Private Sub BsButton5_Click(sender As Object, e As EventArgs) Handles BsButton5.Click
        ' A name of only spaces, such as "   ", trims to "" and is rejected.
        If BsTextBox2.Text.Trim() <> "" Then
            M1载入到模型()
            If Not ItemExists(S.ID) Then
                Dim Msg As New MsgBoxErr(GetJ(1880), GetJ(1888))
                Msg.ShowDialog()
                Return
            End If
            If OldName <> S.XiangMuMingCheng Then
                If NameExists(S.XiangMuMingCheng) Then
                    Dim Msg As New MsgBoxErr(GetJ(1880), GetJ(27942))
                    Msg.ShowDialog()
                    Return
                End If
            End If
            ' OK is set only if this call returns True; False shows an error and keeps the dialog
            ' open.
            If FillFilterParameters(S, CInt(S.ID)) Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                Dim Msg As New MsgBoxErr(GetJ(1880), GetJ(1914))
                Msg.ShowDialog()
            End If
        Else
            Dim Msg As New MsgBoxErr(GetJ(1880), GetJ(8150))
            Msg.ShowDialog()
        End If
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' This runs off the UI thread, so it only replaces S; the controls are filled later in the
        ' completion handler.
        S = LoadItemByNumber(CInt(S.ID))
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' A load failure shows the exception message and closes the dialog with No instead of
        ' showing empty fields.
        If e.Error IsNot Nothing Then
            Dim Msg As New MsgBoxErr(GetJ(1880), e.Error.Message)
            Msg.ShowDialog()
            Me.DialogResult = Windows.Forms.DialogResult.No
            Return
        End If
        M0载入(S)
    End Sub

End Class
End Namespace
