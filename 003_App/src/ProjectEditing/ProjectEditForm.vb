' Edits a project record's name and remark in a dialog. The record comes either from the caller's
' object or, when the constructor flag is set, from SQLite via a background worker. The worker's
' completion handler shows the loaded record, or closes the dialog with No on error. Saving copies
' the text boxes into editItem and checks that the id still exists. If the name changed, it also
' checks that no record uses the new name before updating and closing with OK.
Imports CyteRo



Namespace ProjectEditing
Partial Class ProjectEditForm

    ''' <summary>
    ''' Until the worker replaces it, this is the caller's own object, so ReadFields writes straight
    ''' into the caller's record.
    ''' </summary>
    Dim editItem As New ProjectExport.ProjectRecord

    Dim loadFromDatabase As Boolean

    ''' <summary>
    ''' Captured at construction so saving can skip the duplicate-name lookup when the name is
    ''' unchanged.
    ''' </summary>
    Dim originalName As String


    ''' <summary>
    ''' 修改
    ''' </summary>
    ''' <param name="item"></param>
    ''' <remarks></remarks>
    Sub New(ByRef item As ProjectExport.ProjectRecord, Optional ByVal tf1 As Boolean = False)
        MyBase.New()
        InitializeComponent() 'This call is required by the Designer.
        editItem = item
        loadFromDatabase = tf1
        originalName = item.XiangMuMingCheng
    End Sub

    Private Sub ProjectEditForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If loadFromDatabase Then
            BackgroundWorker1.RunWorkerAsync()
        Else
            ShowItem(editItem)
        End If
    End Sub

    Private Sub ShowItem(ByVal item As ProjectExport.ProjectRecord)
        BsTextBox2.Text = item.XiangMuMingCheng
        BsTextBox3.Text = item.Remark
    End Sub

    Private Sub ReadFields()
        editItem.XiangMuMingCheng = BsTextBox2.Text
        editItem.Remark = BsTextBox3.Text
    End Sub

    Private Sub BsButton1_Click(sender As Object, e As EventArgs) Handles BsButton1.Click
        DialogResult = Windows.Forms.DialogResult.No
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Runs off the UI thread, so it only swaps editItem; the text boxes are filled later in
        ' RunWorkerCompleted.
        editItem = App.Data2.SqliteDataAccess.ReadProject(CInt(editItem.RecordId))
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            Dim er As New CyteRo.MsgBoxErr("提示", e.Error.Message)
            er.ShowDialog()
            DialogResult = Windows.Forms.DialogResult.No
            Exit Sub
        End If
        ShowItem(editItem)
    End Sub

    Private Sub BsButton5_Click(sender As Object, e As EventArgs) Handles BsButton5.Click
        ' A blank or whitespace-only name saves nothing.
        If (CStr(Me.BsTextBox2.Text).Trim <> "") Then
            ReadFields()
            If Not App.Data2.SqliteDataAccess.ExistsById(editItem.RecordId) Then
                Dim tr As New CyteRo.MsgBoxErr("提示", "请确保内容为空时候保存,添加默认文件属性成功")
                tr.ShowDialog()
                Exit Sub
            End If
            If originalName <> editItem.XiangMuMingCheng Then
                ' Only a changed name is looked up, so a record renamed from "A" to "A" is never
                ' blocked by itself.
                If App.Data2.SqliteDataAccess.ExistsByCode(editItem.XiangMuMingCheng) Then
                    Dim er1 As New CyteRo.MsgBoxErr("提示", "未做任何修改,点击X关闭窗口...")
                    er1.ShowDialog()
                    Exit Sub
                End If
            End If
            ' Setting DialogResult closes the modal dialog; on failure it stays open for another
            ' try.
            If App.Data2.SqliteDataAccess.UpdateWithMappedFields(editItem, CInt(editItem.RecordId)) Then
                DialogResult = Windows.Forms.DialogResult.OK
            Else
                Dim msg As New CyteRo.MsgBoxErr("提示", "修改失败...")
                msg.ShowDialog()
            End If
        Else
            Dim msg As New CyteRo.MsgBoxErr("提示", "账户添加失败")
            msg.ShowDialog()
        End If
    End Sub
End Class
End Namespace
