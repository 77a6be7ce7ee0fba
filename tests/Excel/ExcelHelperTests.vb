Imports System.IO
Imports AlneZo.RenroDex
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel

Public Class ExcelHelperTests
    Implements IDisposable

    ''' <summary>
    ''' xUnit makes a new instance for every test, so each test writes into its own uniquely named
    ''' temp folder, which Dispose deletes with everything in it.
    ''' </summary>
    Private ReadOnly folder As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "excel-tests-" & Guid.NewGuid().ToString("N"))).FullName

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(folder, True)
    End Sub

    ''' <summary>
    ''' WorkbookFactory detects xls or xlsx from the stream content, so one reader checks both
    ''' output formats; the workbook is read in full before the stream closes, and no sheet name
    ''' means the first sheet.
    ''' </summary>
    Private Shared Function ReadSheet(file As String, Optional sheetName As String = Nothing) As ISheet
        Using stream As New FileStream(file, FileMode.Open, FileAccess.Read)
            Dim book As IWorkbook = WorkbookFactory.Create(stream)
            Return If(sheetName Is Nothing, book.GetSheetAt(0), book.GetSheet(sheetName))
        End Using
    End Function

    ''' <summary>
    ''' A missing row or cell comes back as Nothing, so this throws on it rather than returning
    ''' empty text.
    ''' </summary>
    Private Shared Function Text(sheet As ISheet, row As Integer, col As Integer) As String
        Return sheet.GetRow(row).GetCell(col).ToString()
    End Function

    ''' <summary>
    ''' Every value becomes a string cell in a new xlsx workbook, one jagged array per row;
    ''' FileMode.Create overwrites an existing file.
    ''' </summary>
    Private Shared Sub WriteTemplate(file As String, sheetName As String, ParamArray rows As String()())
        Dim book As New XSSFWorkbook
        Dim sheet As ISheet = book.CreateSheet(sheetName)
        For r As Integer = 0 To rows.Length - 1
            Dim row As IRow = sheet.CreateRow(r)
            For c As Integer = 0 To rows(r).Length - 1
                row.CreateCell(c).SetCellValue(rows(r)(c))
            Next
        Next
        Using stream As New FileStream(file, FileMode.Create)
            book.Write(stream)
        End Using
    End Sub

    <Theory>
    <InlineData(".xls")>
    <InlineData(".xlsx")>
    <InlineData(".XLSX")>
    Public Sub OutExcelToFile_WritesHeaderAndRowsAsText(extension As String)
        Dim table As New DataTable
        table.Columns.Add("名称")
        table.Columns.Add("数量", GetType(Integer))
        table.Rows.Add("苹果", 3)
        ' DBNull is expected to come out as an empty cell text.
        table.Rows.Add("梨", DBNull.Value)
        Dim file As String = Path.Combine(folder, "out" & extension)

        Dim errstr As String = ""
        Assert.True(NPOIExcelHelper.OutExcelToFile(table, file, errstr), errstr)

        Dim sheet As ISheet = ReadSheet(file)
        Assert.Equal("示例工作表", sheet.SheetName)
        Assert.Equal({"名称", "数量"}, {Text(sheet, 0, 0), Text(sheet, 0, 1)})
        ' The integer 3 is written as a string cell, not a number.
        Assert.Equal(CellType.String, sheet.GetRow(1).GetCell(1).CellType)
        Assert.Equal({"苹果", "3", "梨", ""}, {Text(sheet, 1, 0), Text(sheet, 1, 1), Text(sheet, 2, 0), Text(sheet, 2, 1)})
        ' LastRowNum is zero-based, so 2 means the header at 0 and data rows at 1 and 2.
        Assert.Equal(2, sheet.LastRowNum)
    End Sub

    <Fact>
    Public Sub OutExcelToFile_SplitsXlsFromSixtyThousandOneRows()
        Dim table As New DataTable
        table.Columns.Add("n")
        For i As Integer = 1 To 60001
            table.Rows.Add(i)
        Next
        Dim file As String = Path.Combine(folder, "big.xls")

        Assert.True(NPOIExcelHelper.OutExcelToFile(table, file, ""))

        Dim first As ISheet = ReadSheet(file & "(0).xls")
        Dim second As ISheet = ReadSheet(file & "(1).xls")
        Assert.Equal({60000, 1}, {first.LastRowNum, second.LastRowNum})
        Assert.Equal({"n", "60000", "n", "60001"}, {Text(first, 0, 0), Text(first, 60000, 0), Text(second, 0, 0), Text(second, 1, 0)})
    End Sub

    <Fact>
    Public Sub LoadingExcelFielToDataTable_ReadsSheetZeroUnderItsHeader()
        Dim file As String = Path.Combine(folder, "in.xlsx")
        ' The first sheet row becomes the column names and each later row one table row, read back
        ' as text.
        WriteTemplate(file, "first", {"名称", "数量"}, {"苹果", "3"}, {"梨", "5"})

        Dim table As New DataTable
        Assert.True(NPOIExcelHelper.LoadingExcelFielToDataTable(file, table, ""))

        Assert.Equal({"名称", "数量"}, {table.Columns(0).ColumnName, table.Columns(1).ColumnName})
        Assert.Equal(2, table.Rows.Count)
        Assert.Equal({"苹果", "3", "梨", "5"}, {table.Rows(0)(0), table.Rows(0)(1), table.Rows(1)(0), table.Rows(1)(1)})
    End Sub

    <Fact>
    Public Sub GetDataTable_CopiesTheGridWithoutItsNewRow()
        Using grid As New DataGridView
            grid.Columns.Add("a", "名称")
            grid.Columns.Add("b", "名称")
            grid.Rows.Add("苹果", "3")
            grid.Rows.Add("梨", Nothing)

            Dim table As DataTable = NPOIExcelHelper.GetDataTable(grid)

            Assert.Equal({"名称1", "名称2"}, {table.Columns(0).ColumnName, table.Columns(1).ColumnName})
            Assert.Equal(2, table.Rows.Count)
            Assert.Equal({"苹果", "3", "梨"}, {table.Rows(0)(0), table.Rows(0)(1), table.Rows(1)(0)})
            Assert.True(table.Rows(1).IsNull(1))
        End Using
    End Sub

    <Fact>
    Public Sub InputExcelDemoToExcelFile_RepeatsTheTemplateRowPerDataRow()
        Dim template As String = Path.Combine(folder, "demo.xlsx")
        ' The template has a title row with {month1}, one data row of placeholders and a footer
        ' with {month2}; the data row repeats once per table row, pushing the footer down to row
        ' 3.
        WriteTemplate(template, "table", {"{month1}月对账单"}, {"{no}", "{date}", "{number}", "{weight}", "{destination}", "{dianpuname}", "{freight}"}, {"合计", "{month2}"})
        Dim table As New DataTable
        For Each name In {"序号", "收件日期", "单号", "重量", "目的省份", "店铺名称", "金额"}
            table.Columns.Add(name)
        Next
        ' The 序号 values x and y are not copied, because the {no} cells are expected to hold the
        ' running numbers 1 and 2.
        table.Rows.Add("x", "2024-03-01", "SF1", "1.5", "广东", "一店", "12")
        table.Rows.Add("y", "2024-03-02", "SF2", "2", "浙江", "二店", "8")
        Dim output As String = Path.Combine(folder, "demo-out.xlsx")

        ' The fourth argument "3" fills both month placeholders, giving 3月对账单 and the footer's 3.
        Assert.True(New NPOIExcelHelper().InputExcelDemoToExcelFile(table, template, "客户", "3", output))

        Dim sheet As ISheet = ReadSheet(output, "table")
        Assert.Equal("3月对账单", Text(sheet, 0, 0))
        Assert.Equal({"1", "2024-03-01", "SF1", "一店", "12"}, {Text(sheet, 1, 0), Text(sheet, 1, 1), Text(sheet, 1, 2), Text(sheet, 1, 5), Text(sheet, 1, 6)})
        Assert.Equal({"2", "SF2", "浙江"}, {Text(sheet, 2, 0), Text(sheet, 2, 2), Text(sheet, 2, 4)})
        Assert.Equal({"合计", "3"}, {Text(sheet, 3, 0), Text(sheet, 3, 1)})
    End Sub

    <Fact>
    Public Sub OutExcelFile_FillsFixedParametersAndMappedColumns()
        Dim template As String = Path.Combine(folder, "moban.xlsx")
        WriteTemplate(template, "示例工作表", {"{canshu1}", "{canshu2}"}, {"{ID}", "{名}"}, {"尾"})
        Dim table As New DataTable
        table.Columns.Add("ID", GetType(Integer))
        table.Columns.Add("name")
        table.Rows.Add(7, "甲")
        table.Rows.Add(9, "乙")
        ' Each mapping entry pairs a template placeholder (列名) with a table column (注释); the fixed
        ' parameters fill {canshu1} and {canshu2} in list order.
        Dim mapping As New List(Of Hashtable) From {
            New Hashtable From {{"列名", "ID"}, {"注释", "ID"}},
            New Hashtable From {{"列名", "名"}, {"注释", "name"}}}
        Dim output As String = Path.Combine(folder, "moban-out.xlsx")

        ' An empty string means success.
        Assert.Equal("", NPOIExcelHelper.OutExcelFile(mapping, table, New List(Of String) From {"客户A", "2024"}, template, output))

        Dim sheet As ISheet = ReadSheet(output, "示例工作表")
        Assert.Equal({"客户A", "2024"}, {Text(sheet, 0, 0), Text(sheet, 0, 1)})
        ' The {ID} cells hold the row numbers 1 and 2 rather than the table's 7 and 9, the first
        ' checked as a number. {名} takes the name column, and the template's last row 尾 moves
        ' below the data.
        Assert.Equal(1.0, sheet.GetRow(1).GetCell(0).NumericCellValue)
        Assert.Equal({"甲", "2", "乙", "尾"}, {Text(sheet, 1, 1), Text(sheet, 2, 0), Text(sheet, 2, 1), Text(sheet, 3, 0)})
    End Sub

    <Fact>
    Public Sub OfficeExcelHelper_FillsACopyOfTheTemplateAndSavesIt()
        ' OfficeExcelHelper takes templates by name from the ExcelModel folder under
        ' Application.StartupPath, so the test creates the template there.
        Dim models As String = Directory.CreateDirectory(Path.Combine(Application.StartupPath, "ExcelModel")).FullName
        WriteTemplate(Path.Combine(models, "report.xlsx"), "报表", {"标题"}, {"1", "2"}, {"尾"})
        Dim output As String = Path.Combine(folder, "report-out.xlsx")

        Dim helper As New OfficeExcelHelper
        helper.load("report.xlsx", 1)
        ' Rows and columns are 1-based here, so (1,1) is A1.
        Assert.Equal("标题", helper.GetCellValue(1, 1))
        ' Two rows inserted at row 3 push the footer 尾 from row 3 to row 5 (index 4), freeing rows
        ' 3 and 4 for the fills below.
        helper.RowAdd(3, 2)
        ' "007" is stored with the text format @, so its leading zeros stay.
        helper.CellFill(3, 1, "007")
        helper.RangeFill(4, 1, 4, 2, New Integer(,) {{5, 6}})
        ' The generated SUM(A4:B4) over 5 and 6 must be saved together with its value 11.
        helper.SetRangeFormula(6, "A", helper.GenerateRowFormula("A4", "B4"))
        helper.MergeCell(1, 1, 1, 2)
        helper.SetRangeBordersLineStylede(helper.GetRange(4, "A", "B"))
        helper.SetChartData(1, 1, {1, 2})
        helper.save(output)
        helper.[Exit]()

        Dim sheet As ISheet = ReadSheet(output)
        Assert.Equal({"标题", "1", "007", "尾"}, {Text(sheet, 0, 0), Text(sheet, 1, 0), Text(sheet, 2, 0), Text(sheet, 4, 0)})
        Assert.Equal("@", sheet.GetRow(2).GetCell(0).CellStyle.GetDataFormatString())
        Assert.Equal({5.0, 6.0}, {sheet.GetRow(3).GetCell(0).NumericCellValue, sheet.GetRow(3).GetCell(1).NumericCellValue})
        Assert.Equal("SUM(A4:B4)", sheet.GetRow(5).GetCell(0).CellFormula)
        Assert.Equal(11.0, sheet.GetRow(5).GetCell(0).NumericCellValue)
        Assert.Equal("A1:B1", sheet.GetMergedRegion(0).FormatAsString())
        Assert.Equal(BorderStyle.Double, sheet.GetRow(3).GetCell(1).CellStyle.BorderBottom)
    End Sub

    <Fact>
    Public Sub Helpers_RejectAnUnknownFileTypeAndAMissingTemplate()
        Dim errstr As String = ""
        ' A .csv path is refused: the call returns False and puts the message in errstr.
        Assert.False(NPOIExcelHelper.OutExcelToFile(New DataTable, Path.Combine(folder, "out.csv"), errstr))
        Assert.Equal("请使用有效的Excel文件类型导出!", errstr)

        Dim helper As New OfficeExcelHelper
        ' A template missing from ExcelModel makes load throw a plain Exception whose message
        ' starts with 加载模板错误！.
        Dim ex As Exception = Assert.Throws(Of Exception)(Sub() helper.load("missing.xlsx", 1))
        Assert.StartsWith("加载模板错误！", ex.Message)
    End Sub
End Class
