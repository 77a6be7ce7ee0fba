Imports System.IO
Imports NPOI.XSSF.UserModel

''' <summary>
''' The record lists (ledger records, receivables and payables, contacts) opened as the program
''' opens them. Their queries and record classes need hidden texts, so each job is followed up to
''' the step that needs one.
''' </summary>
Public Class RecordListsTests
    Private Shared Function Rows(ParamArray cells As String()()) As DataTable
        Dim t As New DataTable
        For Each c In cells(0)
            t.Columns.Add(c)
        Next
        For Each r In cells.Skip(1)
            t.Rows.Add(r)
        Next
        Return t
    End Function

    <Fact>
    Public Sub ExportForm_Load_QueriesTodayFromMidnightToTheLastSecond()
        Using f As New App.Export.ExportForm()
            ' The query's SQL and connection are hidden: the load stops there and the grid stays empty.
            Assert.NotNull(FormDriver.ShowAndLoad(f))
            Assert.Equal(Date.Today, f.DateTimePicker1.Value)
            Assert.Equal(Date.Today.AddDays(1).AddSeconds(-1), f.DateTimePicker2.Value)
            Assert.Equal(0, f.BsDataGridView1.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ExportForm_Search_RunsBehindAProgressFormThatClosesWhenTheSearchEnds()
        Using f As New App.Export.ExportForm()
            FormDriver.ShowAndLoad(f)
            f.BsTextBox4.Text = "x"
            ' The progress form's shadow overlay stops at a hidden string and Mono hands that to
            ' Application.ThreadException; it is held here as the cyte-types test does.
            Dim drop As Threading.ThreadExceptionEventHandler = Sub(o, e) Return
            AddHandler Application.ThreadException, drop
            Try
                f.BsButton1.PerformClick()
                Assert.True(f.BackgroundWorker2.IsBusy)
                Dim progress = CType(GetType(App.Export.ExportForm).GetField("MM1", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), ProgressDialogs.ProgressForm)
                Assert.True(progress.Visible)
                Assert.Same(f, progress.Owner)
                ' The search stops at the hidden connection and shows that error.
                Assert.IsType(Of CyteRo.MsgBoxErr)(Assert.Single(FormDriver.DialogsOpenedBy(Sub() FormDriver.PumpUntil(Function() Not f.BackgroundWorker2.IsBusy AndAlso progress.IsDisposed))))
                Assert.True(progress.IsDisposed)
            Finally
                RemoveHandler Application.ThreadException, drop
            End Try
        End Using
    End Sub

    <Fact>
    Public Sub ExportForm_SelectAllAndInvert_TickAndUntickEveryRow()
        Using f As New App.Export.ExportForm()
            FormDriver.ShowAndLoad(f)
            f.BsDataGridView1.BSAddSetData(Rows({"ID", "A"}, {"1", "a"}, {"2", "b"}))
            f.BsDataGridView1.Rows(1).Cells("cb_check").Value = True
            f.全选ToolStripMenuItem.PerformClick()
            Assert.All(f.BsDataGridView1.Rows.Cast(Of DataGridViewRow)(), Sub(r) Assert.True(CBool(r.Cells("cb_check").Value)))
            f.反选ToolStripMenuItem.PerformClick()
            Assert.All(f.BsDataGridView1.Rows.Cast(Of DataGridViewRow)(), Sub(r) Assert.False(CBool(r.Cells("cb_check").Value)))
        End Using
    End Sub

    <Fact>
    Public Sub ExportForm_DeleteSelected_AsksFirst_AndDeletesNothingWhenRefused()
        Using f As New App.Export.ExportForm()
            FormDriver.ShowAndLoad(f)
            f.BsDataGridView1.BSAddSetData(Rows({"ID", "A"}, {"1", "a"}))
            f.全选ToolStripMenuItem.PerformClick()
            Dim asked = FormDriver.DialogsOpenedBy(Sub() f.删除选中项ToolStripMenuItem.PerformClick())
            Assert.IsType(Of CyteRo.MsgBoxGO)(Assert.Single(asked))
            Assert.Equal(1, f.BsDataGridView1.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub ExportForm_Export_WarnsAndOffersNoFileWhenTheGridIsEmpty()
        Using f As New App.Export.ExportForm()
            FormDriver.ShowAndLoad(f)
            Dim shown = FormDriver.DialogsOpenedBy(Sub() f.BsButton4.PerformClick())
            Assert.IsType(Of CyteRo.MsgBoxTS)(Assert.Single(shown))
        End Using
    End Sub

    <Fact>
    Public Sub ExportForm_GridRows_AreWrittenByTheExportToAnXlsxThatReadsBackWithTheSameCells()
        Dim file = Path.Combine(Path.GetTempPath(), "records-export.xlsx")
        Using f As New App.Export.ExportForm()
            FormDriver.ShowAndLoad(f)
            f.BsDataGridView1.BSAddSetData(Rows({"ID", "Item", "Amount"}, {"7", "租金", "1200.50"}, {"8", "水电", "-35"}))
            ' The two calls BsButton4 makes once the save dialog has given the file name.
            Dim err = ""
            Assert.True(AlneZo.RenroDex.NPOIExcelHelper.OutExcelToFile(AlneZo.RenroDex.NPOIExcelHelper.GetDataTable(f.BsDataGridView1), file, err), err)
            Using s As New FileStream(file, FileMode.Open, FileAccess.Read)
                Dim sheet = New XSSFWorkbook(s).GetSheetAt(0)
                Dim grid = f.BsDataGridView1
                For c = 0 To grid.Columns.Count - 1
                    Assert.Equal(grid.Columns(c).HeaderText & (c + 1).ToString(), sheet.GetRow(0).GetCell(c).StringCellValue)
                    For r = 0 To grid.Rows.Count - 1
                        Assert.Equal(If(grid.Rows(r).Cells(c).Value, "").ToString(), sheet.GetRow(r + 1).GetCell(c).StringCellValue)
                    Next
                Next
                Assert.Equal("租金", sheet.GetRow(1).GetCell(grid.Columns("Item").Index).StringCellValue)
            End Using
        End Using
        IO.File.Delete(file)
    End Sub

    <Fact>
    Public Sub PaymentRecordForm_Load_QueriesTodayFromMidnightToTheLastSecond()
        Using f As New PaymentLedger.PaymentRecordForm()
            Assert.NotNull(FormDriver.ShowAndLoad(f))
            Assert.Equal(Date.Today, f.DateTimePicker1.Value)
            Assert.Equal(Date.Today.AddDays(1).AddSeconds(-1), f.DateTimePicker2.Value)
            Assert.Equal(0, f.BsDataGridView1.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub GridForm_Load_StopsAtTheHiddenConnection_WithAnEmptyList()
        Using f As New App.Grid.GridForm()
            Assert.NotNull(FormDriver.ShowAndLoad(f))
            Assert.Equal(0, f.BsDataGridView1.Rows.Count)
        End Using
    End Sub
    ''' <summary>
    ''' The jobs on a grid row (view, receipts, edit, delete) first read the row into a record, whose
    ''' constructor stamps its dates through the hidden pattern qjg(1838); the form's own Try ends
    ''' them there, with no dialog and the row still listed. Adding a contact builds one outside a Try.
    ''' </summary>
    <Fact>
    Public Sub RowJobs_StopAtTheRecordTheyRead_OpeningNothingAndKeepingTheRow()
        Dim export As New App.Export.ExportForm(), payment As New PaymentLedger.PaymentRecordForm(), contacts As New App.Grid.GridForm()
        Dim jobs As New List(Of (Form, ToolStripMenuItem)) From {
            (export, export.查看ToolStripMenuItem), (export, export.删除ToolStripMenuItem),
            (payment, payment.查看ToolStripMenuItem), (payment, payment.收付款记录ToolStripMenuItem), (payment, payment.删除ToolStripMenuItem),
            (contacts, contacts.查看ToolStripMenuItem), (contacts, contacts.修改ToolStripMenuItem), (contacts, contacts.删除ToolStripMenuItem)}
        For Each f In New Form() {export, payment, contacts}
            FormDriver.ShowAndLoad(f)
            FormDriver.Part(Of CyteRo.BRARORIA.CustomDataGridView.BSDataGridView)(f, "BsDataGridView1").BSAddSetData(Rows({"ID", "A"}, {"1", "a"}))
        Next
        For Each job In jobs
            Dim grid = FormDriver.Part(Of DataGridView)(job.Item1, "BsDataGridView1")
            grid.CurrentCell = grid.Rows(0).Cells(2)
            Assert.Empty(FormDriver.DialogsOpenedBy(Sub() job.Item2.PerformClick()))
            Assert.Equal(1, grid.Rows.Count)
        Next
        Dim ex = Assert.Throws(Of InvalidCastException)(Sub() contacts.新增ToolStripMenuItem.PerformClick())
        Assert.Contains("AddressBook.Contact..ctor", ex.StackTrace)
        For Each f In New Form() {export, payment, contacts}
            f.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' The viewers and dialogs hold a record of their own from the start, so creating one stops at
    ''' that record's hidden date pattern before the dialog can show (their openers catch it).
    ''' </summary>
    <Fact>
    Public Sub Dialogs_StopAtTheirOwnRecordWhenCreated()
        Dim report As Expenses.ExpenseReport = Nothing, receipt As App.Receipts.Receipt = Nothing
        Dim entry As App.Accounting.LedgerRecord = Nothing, person As AddressBook.Contact = Nothing
        Dim opens As New List(Of (Func(Of Form), String)) From {
            (Function() New ExpenseEntry.ExpenseEntryForm(report), "Expenses.ExpenseReport"),
            (Function() New ExpenseEntryForms.ExpenseEntryForm(report), "Expenses.ExpenseReport"),
            (Function() New Vouchers.VoucherEditForm(report), "Expenses.ExpenseReport"),
            (Function() New ReceiptEntry.RecordEditDialog(report), "Expenses.ExpenseReport"),
            (Function() New DataGridForms.DataGridViewerForm(report), "Expenses.ExpenseReport"),
            (Function() New Ledger2.RecordEditForm(receipt), "App.Receipts.Receipt"),
            (Function() New LedgerForms.LedgerEntryForm(entry), "App.Accounting.LedgerRecord"),
            (Function() New App.Contacts.ContactEditForm(person), "AddressBook.Contact"),
            (Function() New ContactForms.ContactEditForm(person), "AddressBook.Contact"),
            (Function() New Registration.RegistrationForm(person), "AddressBook.Contact")}
        For Each open In opens
            Dim ex = Assert.Throws(Of InvalidCastException)(Function() open.Item1())
            Assert.Contains(open.Item2 & "..ctor", ex.StackTrace)
        Next
    End Sub
End Class
