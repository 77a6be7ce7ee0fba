' Lets the user edit the name and remark of one project record and save them through
' ProjectRepository. The constructor keeps the record, a mode flag and the starting name. On load,
' the flag decides whether the record is first reloaded by ID on a background worker. Saving
' validates the input, copies the text boxes into the record and reports the outcome through
' DialogResult.
Imports CyteRo
Imports Persistence
Imports Projects

Namespace ProjectUi
Class ProjectEditForm
    Dim dw As New ProjectRecord '单位信息
    Dim isAdd As Boolean
    ''' <summary>
    ''' Name as passed to the constructor; saving looks for duplicate names only when the edited
    ''' name differs from it.
    ''' </summary>
    Dim DT As String

    Sub New(ByRef infomd As ProjectRecord, Optional ByVal issert As Boolean = False)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        dw = infomd
        isAdd = issert
        DT = infomd.XiangMuMingCheng
    End Sub
    ''' <summary>
    ''' 更新界面显示
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>

    Private Sub ProjectEditForm_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' When set, the record is reloaded off the UI thread and the text boxes are filled in
        ' RunWorkerCompleted; otherwise the passed record is shown directly.
        If isAdd Then
            BackgroundWorker1.RunWorkerAsync()
        Else
            shujuduqu(dw)
        End If
    End Sub

    ''' <summary>
    ''' 数据录入
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ShujuLuru()
        dw.XiangMuMingCheng = BsTextBox2.Text
        dw.Remark = BsTextBox3.Text

    End Sub
    ''' <summary>
    ''' 数据读取
    ''' </summary>
    Private Sub shujuduqu(info As ProjectRecord)

        BsTextBox2.Text = info.XiangMuMingCheng
        BsTextBox3.Text = info.Remark

    End Sub

    Private Sub BsButton1_Click(sender As Object, e As EventArgs) Handles BsButton1.Click
        DialogResult = Windows.Forms.DialogResult.No
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Replaces the field, so later edits and the save act on the object returned here.
        dw = ProjectRepository.GetById(CInt(dw.ID))
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        ' A failed reload shows the error and closes the form with No instead of showing values.
        If e.Error IsNot Nothing Then
            Dim errBox As New MsgBoxErr("提示", e.Error.Message)
            errBox.ShowDialog()
            DialogResult = Windows.Forms.DialogResult.No
            Exit Sub
        End If
        shujuduqu(dw)
    End Sub

    Private Sub BsButton5_Click(sender As Object, e As EventArgs) Handles BsButton5.Click
        '  分析数据合法性
        Dim msgbox As MsgBoxErr
        Dim saveflat As Boolean
        If BsTextBox2.Text.Trim = "" Then
            msgbox = New MsgBoxErr("提示", "单位名称不能为空")
            msgbox.ShowDialog()
            Exit Sub
        End If

        '保存数据合法，则录入
        ShujuLuru()
        Dim c As Boolean
        c = ProjectRepository.ExistsById(dw.ID)

        If c = False Then
            msgbox = New MsgBoxErr("提示", "新增单位名字不可以重复！")
            msgbox.ShowDialog()
            Exit Sub

        End If
        ' An unchanged name skips the lookup, so a record saved under its own name is not treated
        ' as a duplicate.
        If DT <> dw.XiangMuMingCheng Then
            c = ProjectRepository.HasRecordsByName(dw.XiangMuMingCheng)

            If c = True Then
                '提示不能重名
                msgbox = New MsgBoxErr("提示", "新增单位  不可以重名")
                msgbox.ShowDialog()
                Exit Sub

            End If
        End If

        ' Only a true result closes the form with OK; on false the form stays open so the user can
        ' save again.
        saveflat = ProjectRepository.UpdateEntity(dw, CInt(dw.ID))
        If saveflat Then
            DialogResult = Windows.Forms.DialogResult.OK
        Else
            msgbox = New MsgBoxErr("提示", "数据保存失败请重新保存")
            msgbox.ShowDialog()
        End If

    End Sub


End Class
End Namespace
