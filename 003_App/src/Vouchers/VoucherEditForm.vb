' Lets the user deduct an entered amount from an expense report that the caller passes in. The
' load handler shows the report's fields. The confirm handler builds a receipt from the inputs
' with Getinf. It checks that the report's record still exists, writes the reduced amount by the
' report's Id, and then passes the receipt on to the report queries. The cancel button closes the
' dialog with No.
Imports CyteRo

Namespace Vouchers
Friend Class VoucherEditForm
    Public Sub New(ByRef PixelChartDatas As Expenses.ExpenseReport, Optional ByVal e As Boolean = False)
        Me.InitializeComponent()
        PixelDatas = PixelChartDatas
        Me.Isguanbi = e
    End Sub
    ''' <summary>
    ''' The field initializer runs before the constructor body, so this new report is replaced by
    ''' the caller's report straight away.
    ''' </summary>
    Dim PixelDatas As Expenses.ExpenseReport = New Expenses.ExpenseReport

    Dim Isguanbi As Boolean
    Private Sub VoucherEditForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim s As DateTime = DateTime.Today
        ' The date picker starts at midnight today.
        Dim kstime As New DateTime(s.Year, s.Month, s.Day, 0, 0, 0)
        Dim guanb As New DateTime(s.Year, s.Month, s.Day, 23, 59, 59)
        DateTimePicker1.Value = kstime
        ShowObjInfo(PixelDatas)
        BsTextBox1.Focus()
    End Sub
    Private Sub ShowObjInfo(Obj As Expenses.ExpenseReport)
        BsTextBox4.Text = Obj.XiangMuMingCheng
        BsTextBox5.Text = Obj.Amount.ToString
        BsTextBox2.Text = Obj.YuanShiJinE.ToString
    End Sub
    Private Function Getinf() As App.Receipts.Receipt
        Dim Obj As New App.Receipts.Receipt
        ' Formatting to a date-only string and converting back drops the time of day.
        Obj.Date = CDate(Format(DateTimePicker1.Value, "yyyy-MM-dd"))
        Obj.BianHao = PixelDatas.Id

        Dim JE As Decimal
        Dim dj2 As Object = BsTextBox1.Text()
        ' If parsing fails, JE stays 0, so the positive-amount check in the confirm handler
        ' rejects non-numeric input.
        Decimal.TryParse(dj2, JE)

        Obj.Amount = JE
        Obj.Remark = Me.RichTextBoxEx1.Text()
        Obj.RemarkRtf = Me.RichTextBoxEx1.Rtf()

        Return Obj
    End Function


    Private Sub BsButton1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BsButton1.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub


    Private Sub BsButton5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BsButton5.Click
        Dim Exists As Boolean, Obj As App.Receipts.Receipt

        Obj = New App.Receipts.Receipt
        Obj = Getinf()

        ' Zero or negative amounts never reach storage; they only show an error.
        If Obj.Amount > 0 Then

            Exists = ExpenseTracker.ExpenseDataAccess.RecordExistsById(PixelDatas.Id)

            If Not Exists Then

                Dim MsgErrInfo As New MsgBoxErr("出错了", "404-004:" & "……这边应该没出错呀！")
                MsgErrInfo.ShowDialog() '出错了

            Else

                ' The new amount comes from the amount loaded with this form, not re-read from
                ' storage. Example: 500 stored, 120 entered, 380 written. Only a positive entry
                ' reaches this point, so the amount can only go down.
                If ExpenseTracker.ExpenseDataAccess.UpdateAmountById(PixelDatas.Amount - Obj.Amount, PixelDatas.Id) Then
                    ' The in-memory amount changes only after the stored update succeeds, so both
                    ' stay in step.
                    PixelDatas.Amount = PixelDatas.Amount - Obj.Amount
                    App.Reports.ReportQueries.UpdateRecordFromMap(Obj)

                    ' Setting DialogResult on a modal form closes it and returns OK to the caller.
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                Else
                    Dim msgs As New MsgBoxErr("出错了", "404-005:" & "怎就什么没有呢？")
                    msgs.ShowDialog()
                End If
            End If
        Else

            Dim msgs As New MsgBoxErr("出错了", "错误1301:" & "记原名支出则金额不能为0！")
            msgs.ShowDialog()
        End If

    End Sub

End Class
End Namespace
