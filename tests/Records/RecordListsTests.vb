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
                FormDriver.PumpUntil(Function() Not f.BackgroundWorker2.IsBusy AndAlso progress.IsDisposed)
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
End Class
