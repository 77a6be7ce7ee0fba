' Edits one expense record in a modal dialog. The constructor stores the record and a flag, and
' Load uses the flag to pick one path. Either the record is shown at once, or it is reloaded by Id
' on BackgroundWorker1 and shown when that finishes. Saving checks the amount, copies the edits
' back into the record and updates the database, then closes with OK.
Namespace ExpenseEntry
Class ExpenseEntryForm
    Sub New(ByRef MyDaMxModel As Expenses.ExpenseReport, Optional ByVal ISa As Boolean = False)
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。

        MyDaMx = MyDaMxModel
        SxG = ISa
    End Sub

    Dim MyDaMx As New Expenses.ExpenseReport
    Dim SxG As Boolean

    Private Sub UserControl1_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        If SxG Then
            ' DoWork runs off the UI thread, so the controls are filled later in
            ' RunWorkerCompleted.
            BackgroundWorker1.RunWorkerAsync()
        Else
            BindM(MyDaMx)
        End If
    End Sub

    ''' <summary>
    ''' Fills six boxes, but CopyM writes back only the name, amount and remark.
    ''' </summary>
    Sub BindM(ByVal daMoxA As Expenses.ExpenseReport)
        BsTextBox1.Text = daMoxA.YuanShiJinE.ToString()
        BsTextBox2.Text = daMoxA.TianJiaRiQi
        BsTextBox3.Text = daMoxA.FaShengRiQi
        BsTextBox4.Text = daMoxA.XiangMuMingCheng
        BsTextBox5.Text = daMoxA.LeiXing
        BsTextBox6.Text = daMoxA.Amount.ToString()
        RichTextBoxEx1.Rtf = daMoxA.RemarkRtf
    End Sub

    Sub CopyM()
        MyDaMx.XiangMuMingCheng = BsTextBox4.Text
        ' The text is converted implicitly, so BsButton5_Click checks IsNumeric before it calls
        ' this.
        MyDaMx.Amount = BsTextBox6.Text
        MyDaMx.Remark = RichTextBoxEx1.Text
        MyDaMx.RemarkRtf = RichTextBoxEx1.Rtf
    End Sub

    Private Sub BsButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BsButton1.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub

    Private Sub BackgroundWorker1_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork
        ' Replaces the whole record with the copy from the database, found by the Id passed in.
        MyDaMx = ExpenseTracker.ExpenseDataAccess.FindRecordById(MyDaMx.Id)
    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            Dim MG3 As New CyteRo.MsgBoxErr("发生错误", e.Error.Message)
            MG3.ShowDialog()
            ' Setting DialogResult closes the modal dialog, so a failed reload never shows the
            ' editor.
            DialogResult = Windows.Forms.DialogResult.No
            Exit Sub
        End If
        BindM(MyDaMx)
    End Sub

    Private Sub BsButton5_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BsButton5.Click
        ' Saving during a reload would write back fields that have not been shown yet.
        If BackgroundWorker1.IsBusy Then Exit Sub
        If MyDaMx.Id <> 0 Then
            '修改
            If Not IsNumeric(BsTextBox6.Text) Then
                Dim MG4 As New CyteRo.MsgBoxErr("发生错误", "金额格式不正确！")
                MG4.ShowDialog()
                Exit Sub
            End If
            CopyM()
            Dim BuCunZai = Not ExpenseTracker.ExpenseDataAccess.RecordExistsById(MyDaMx.Id)
            If BuCunZai Then
                Dim MG0 As New CyteRo.MsgBoxErr("发生错误", "数据库中未找到该记录！")
                MG0.ShowDialog()
            Else
                Dim JG = ExpenseTracker.ExpenseDataAccess.UpdateRecordFromObject(MyDaMx, MyDaMx.Id)
                If JG Then
                    DialogResult = Windows.Forms.DialogResult.OK
                Else
                    Dim MG1 As New CyteRo.MsgBoxErr("发生错误", "更新数据库中的信息失败！")
                    MG1.ShowDialog()
                End If
            End If
        Else
            ' Id 0 is never saved here, so this branch only shows an error.
            Dim MG2 As New CyteRo.MsgBoxErr("发生错误", "数据插入失败！")
            MG2.ShowDialog()
        End If
    End Sub
End Class
End Namespace
