' Dialog that records a receipt against an expense report, showing the report's name, amount and
' original amount and collecting a date, amount and rich-text remark. Confirming builds a receipt,
' rejects non-positive amounts, checks the report still exists by id, then asks the data layer to
' set the report's amount to its current amount minus the receipt's. Only after that update
' succeeds does it reduce the in-memory report, save the receipt and close with OK.
Namespace ReceiptEntry
Friend Class RecordEditDialog
    Public Sub New(ByRef d As Expenses.ExpenseReport, Optional e As Boolean = False)

        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        db = d
        Me.若是修改 = e
    End Sub
    Private db As New Expenses.ExpenseReport
    Private 若是修改 As Boolean
    Private Sub Form_Load(d As Object, e As EventArgs) Handles Me.Load
        Dim f1 As Date
        f1 = Date.Today
        f1 = New Date(f1.Year, f1.Month, f1.Day, 00, 00, 00)
        DateTimePicker1.Value = f1
        InitFmData(db)
        Me.BsTextBox1.Focus()
    End Sub
    Private Sub InitFmData(ByVal d As Expenses.ExpenseReport)
        BsTextBox4.Text = d.XiangMuMingCheng
        BsTextBox5.Text = d.Amount.ToString
        BsTextBox2.Text = d.YuanShiJinE.ToString
    End Sub
    Private Function JiLu() As App.Receipts.Receipt
        Dim jiLu1 As New App.Receipts.Receipt
        ' Formatting to a date-only string and parsing it back drops any time of day from the
        ' picker value.
        Dim v As String = Format(DateTimePicker1.Value, "yyyy年MM月dd日")
        jiLu1.Date = CDate(v)
        jiLu1.BianHao = db.Id
        Decimal.TryParse(BsTextBox1.Text, jiLu1.Amount)
        jiLu1.Remark = RichTextBoxEx1.Text
        jiLu1.RemarkRtf = RichTextBoxEx1.Rtf
        Return jiLu1
    End Function
    Private Sub BT_Quxiao_Click(d As Object, e As EventArgs) Handles BsButton1.Click
        DialogResult = Windows.Forms.DialogResult.No
    End Sub
    Private Sub BT_Determine_Click(d As Object, e As EventArgs) Handles BsButton5.Click
        Dim jiLu1 As New App.Receipts.Receipt
        jiLu1 = JiLu()
        ' Unparsable text leaves Amount at 0 and is rejected here, as are negative values.
        Dim youJinE As Boolean = jiLu1.Amount > 0
        If youJinE = False Then
            Dim msg0 As New CyteRo.MsgBoxErr("错误", Localization.ResourceStrings.qjg(1928))
            msg0.ShowDialog()
            Return
        End If
        Dim buCunZai As Boolean = Not ExpenseTracker.ExpenseDataAccess.RecordExistsById(db.Id)
        If buCunZai Then
            Dim msg1 As New CyteRo.MsgBoxErr("错误", Localization.ResourceStrings.qjg(1888))
            msg1.ShowDialog()
            Return
        End If
        ' For a report amount of 500 and a receipt of 120, 380 is written; a false result is
        ' reported as the receipt exceeding the total.
        Dim lii As Boolean = ExpenseTracker.ExpenseDataAccess.UpdateAmountById(db.Amount - jiLu1.Amount, db.Id)
        If lii = False Then
            Dim msg As New CyteRo.MsgBoxErr("错误", "当前记录中，金额不得大于对象总金额。")
            msg.ShowDialog()
            Return
        End If
        ' The in-memory amount changes only after the stored amount did, so both stay in step.
        db.Amount = db.Amount - jiLu1.Amount
        App.Reports.ReportQueries.UpdateRecordFromMap(jiLu1)
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
End Namespace
