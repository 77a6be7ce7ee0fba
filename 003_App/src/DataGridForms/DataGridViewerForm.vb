' Lists one expense report's records in a grid and opens a selected record for editing. On load a
' background worker queries the records by the report's Id and hands the table to the UI thread,
' which binds it to the grid; a failure is shown after the worker completes. The details menu
' rebuilds a receipt from the current row, reloads it by ID and opens the edit form.
Imports App.Receipts
Imports App.Reports
Imports Expenses
Imports Ledger2
Imports Localization

Namespace DataGridForms
Class DataGridViewerForm
    ''' <summary>
    ''' Held as Object and cast back to ExpenseReport in DoWork; the constructor replaces this
    ''' default with the caller's report.
    ''' </summary>
    Dim _report As Object = New ExpenseReport()
    Dim _flag As Boolean
    Dim _table As Object = New DataTable()
    Public Sub New(ByRef report As ExpenseReport, Optional ByVal flag As Boolean = False)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        _report = report
        _flag = flag
        ' 在 InitializeComponent() 调用之后添加任何初始化。
    End Sub

    Private Sub DataGridViewerForm_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        BackgroundWorker1.RunWorkerAsync()
    End Sub

    Private Sub ShowData(ByVal table As DataTable, ByVal e As EventArgs)
        ' Reached through Invoke from DoWork, so the grid is filled on the form's own thread.
        _table = table
        BsDataGridView1.BSAddSetData(_table)
    End Sub

    Private Sub BackgroundWorker1_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles BackgroundWorker1.DoWork

        ' Invoke blocks the worker until ShowData returns, and the array's single element becomes
        ' ShowData's table argument. An exception from the query or from ShowData reaches
        ' RunWorkerCompleted as e.Error.
        Invoke(New EventHandler(AddressOf ShowData), New Object() {ReportQueries.QueryRecordsByNumber(CType(_report, ExpenseReport).Id, "")})

    End Sub

    Private Sub BackgroundWorker1_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles BackgroundWorker1.RunWorkerCompleted
        If e.Error IsNot Nothing Then
            Dim err As New CyteRo.MsgBoxErr("错误", e.Error.Message)
            err.ShowDialog()
        End If
    End Sub

    Private Sub BsButton1_Click(ByVal sender As Object, ByVal e As EventArgs) Handles BsButton1.Click
        ' Setting DialogResult closes the form when it was opened with ShowDialog.
        DialogResult = DialogResult.No
    End Sub

    Private Sub 详细信息ToolStripMenuItem_Click(ByVal sender As Object, ByVal e As EventArgs) Handles 详细信息ToolStripMenuItem.Click
        Try
            Dim receipt As New Receipt
            receipt = GetReceipt(BsDataGridView1.CurrentCell.RowIndex)
            receipt = ReportQueries.ReadRecord(receipt.ID)

            ' Only a positive ID opens the edit dialog. Any exception, including having no current
            ' cell, leaves the dialog unopened and is shown.
            Dim found As Boolean = receipt.ID > 0
            If found = True Then
                Dim editForm As New RecordEditForm(receipt, False)
                editForm.ShowDialog()
            End If
        Catch ex As Exception
            Dim err As New CyteRo.MsgBoxErr("错误", ex.Message)
            err.ShowDialog()
        End Try


    End Sub

    Private Function GetReceipt(ByVal rowIndex As Integer) As Receipt
        Dim receipt As New Receipt

        Try
            Dim lastColumn As Integer = BsDataGridView1.Columns.Count - 1
            Dim headerText As String
            Dim fields As Hashtable()
            Dim field As Hashtable
            Dim matches As Boolean
            Dim receiptType As Type
            Dim fieldType As String
            For columnIndex As Integer = 0 To lastColumn
                headerText = BsDataGridView1.Columns(columnIndex).HeaderText
                ' Field descriptions are read afresh for each column. Each Hashtable supplies two
                ' names compared with the header, the property name to set, and a type tag.
                fields = receipt.Rows.ToArray()
                For Each field In fields
                    matches = field(ResourceStrings.qjg(3310)).ToString() = headerText Or field(ResourceStrings.qjg(3318)).ToString() = headerText
                    If matches Then
                        receiptType = GetType(Receipt)
                        fieldType = field(ResourceStrings.qjg(3326)).ToString()
                        If fieldType = ResourceStrings.qjg(3334) Then
                            ' The type tag picks the conversion: integer, decimal, a date sent
                            ' through a format round trip, or the raw cell value. Cells are looked
                            ' up by header text, so a column's Name must match its HeaderText.
                            receiptType.GetProperty(field(ResourceStrings.qjg(3318)).ToString()).SetValue(receipt, CInt(BsDataGridView1.Rows(rowIndex).Cells(headerText).Value), Nothing)
                        ElseIf fieldType = ResourceStrings.qjg(3342) Then
                            receiptType.GetProperty(field(ResourceStrings.qjg(3318)).ToString()).SetValue(receipt, CDec(BsDataGridView1.Rows(rowIndex).Cells(headerText).Value), Nothing)
                        ElseIf fieldType = ResourceStrings.qjg(3350) Then
                            receiptType.GetProperty(field(ResourceStrings.qjg(3318)).ToString()).SetValue(receipt, Convert.ToDateTime(Format(Convert.ToDateTime(BsDataGridView1.Rows(rowIndex).Cells(headerText).Value), ResourceStrings.qjg(1838))), Nothing)
                        Else
                            receiptType.GetProperty(field(ResourceStrings.qjg(3318)).ToString()).SetValue(receipt, BsDataGridView1.Rows(rowIndex).Cells(headerText).Value, Nothing)
                        End If
                    End If
                Next
            Next

        Catch ex As Exception
            ' A failed lookup, conversion or property set stops the loop and returns the receipt
            ' with only the properties set so far.
            Return receipt
        End Try


        Return receipt

    End Function
End Class
End Namespace
