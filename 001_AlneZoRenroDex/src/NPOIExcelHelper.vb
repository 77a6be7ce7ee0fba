' Moves data between Excel workbooks and DataTables with NPOI, and fills template workbooks
' through ExcelReport formatters. The lowercased file extension chooses XSSF for .xlsx and HSSF
' for .xls. Reading treats row 0 of the first sheet as column names and drops it from the data.
' Writing puts a header row of column names, then one text cell per value, into a workbook that is
' serialized into a MemoryStream and passed to SaveToFile. Large .xls exports are split across
' several files by OutExcelToFile_6W, while the instance members work on a workbook created with
' the object.
Imports System.IO
Imports System.Data
Imports ExcelUtility
Imports ExcelUtility.Base
Imports ExcelReport
Imports NPOI.SS.Util
Imports NPOI.HSSF.UserModel
Imports NPOI.XSSF.UserModel


Public Class NPOIExcelHelper

    ''' <summary>
    ''' GetCellValue, CellFill and their formula twins work on this workbook; only row 0 is created
    ''' at construction, with no cells in it.
    ''' </summary>
    Private thisWorkbook As XSSFWorkbook = New XSSFWorkbook
    Private thisWorksheet As XSSFSheet = thisWorkbook.CreateSheet("示例工作表")
    Private thisWorkrow As XSSFRow = thisWorksheet.CreateRow(0)
    Private thisWorkRange As XSSFCell

    Private sPath As String = ""
    Private _fileName As String

    Sub New()
        ' sPath is set to an ExcelModel folder under the application's start-up folder.
        sPath = System.Windows.Forms.Application.StartupPath & "\ExcelModel\"

    End Sub

    '-----------------------------------------------------------------------
    '名称：AutoColWidth
    '功能：第一列的列宽自动调整
    '参数：无
    '-----------------------------------------------------------------------
    Public Sub AutoColWidth()

        ' AutoSizeColumn measures the content of column index 0 and sizes that column to fit.
        thisWorksheet.AutoSizeColumn(0)

    End Sub

    Public Function GetCellValue(ByVal row As Integer, ByVal col As Integer) As String
        ' Row and column indices are zero-based; the value is read as the cell's string value.
        Return thisWorksheet.GetRow(row).GetCell(col).StringCellValue
    End Function
    Public Sub CellFill(ByVal row As Integer, ByVal col As Integer, ByVal value As String)
        Try
            ' Any failure here, such as a row or cell that does not exist yet, is rethrown as one
            ' generic write error without the original detail.
            thisWorksheet.GetRow(row).GetCell(col).SetCellValue(value)
        Catch ex As Exception
            Throw New Exception("数据写入错误！")
        End Try
    End Sub
    Public Function GetCellFormula(ByVal row As Integer, ByVal col As Integer) As String
        ' Returns the formula text stored in the cell, not its calculated result.
        Return thisWorksheet.GetRow(row).GetCell(col).CellFormula
    End Function
    Public Sub CellFillFormula(ByVal row As Integer, ByVal col As Integer, ByVal value As String)
        Try
            ' SetCellFormula stores the formula text; the result is not calculated here.
            thisWorksheet.GetRow(row).GetCell(col).SetCellFormula(value)
        Catch ex As Exception
            Throw New Exception("数据写入错误！")
        End Try
    End Sub


    ''' <summary>
    ''' dt must already exist; columns are appended to it. errstr is not written, because failures
    ''' are thrown with the inner exception text added. The method either returns True or throws.
    ''' </summary>
    Public Shared Function LoadingExcelFielToDataTable(ByVal lofile As String, ByRef dt As DataTable, ByRef errstr As String) As Boolean
        Dim srModel_Type As String = lofile
        Dim modelExt As String = LCase(Path.GetExtension(lofile))
        Try

            Dim sExcelFile As String = Guid.NewGuid.ToString
            Dim sExcelPath As String = lofile

            srModel_Type = sExcelPath
            ' The extension test ignores case, so ".XLSX" or ".XLS" is accepted as well.
            If modelExt = ".xlsx" Then
                Try

                    Dim mExcelBook As XSSFWorkbook
                    ' The Using block closes the file once the workbook has been read into memory,
                    ' so the sheet is read after the file is released.
                    Using fs As New FileStream(srModel_Type, FileMode.Open, FileAccess.Read)
                        mExcelBook = New XSSFWorkbook(fs)
                    End Using
                    Dim mExcelSheet As XSSFSheet = mExcelBook.GetSheetAt(0)
                    Dim rowEnumerator As System.Collections.IEnumerator = mExcelSheet.GetRowEnumerator

                    Dim i As Integer = 0
                    ' The header row comes from physical row 0, and each header cell must hold
                    ' text. Example: header cells A, B, C give LastCellNum 3, so i runs 0 to 2 and
                    ' three columns are added.
                    For i = 0 To mExcelSheet.GetRow(0).LastCellNum - 1
                        dt.Columns.Add(mExcelSheet.GetRow(0).GetCell(i).StringCellValue)
                    Next

                    ' The enumerator yields only rows that exist, header included. Blank rows
                    ' absent from the sheet are skipped rather than added as empty DataRows.
                    While rowEnumerator.MoveNext

                        Dim current As XSSFRow = DirectCast(rowEnumerator.Current, XSSFRow)

                        Dim dr As DataRow = dt.NewRow
                        ' LastCellNum is one past the last cell index. A data row wider than the
                        ' header would index past dt's columns.
                        For k As Integer = 0 To current.LastCellNum - 1
                            Dim cell As XSSFCell = DirectCast(current.GetCell(k), XSSFCell)
                            If cell Is Nothing Then
                                dr(k) = Nothing
                            Else

                                ' Every non-empty cell is stored as its ToString text, so dt holds
                                ' no typed numbers or dates.
                                dr(k) = cell.ToString
                            End If
                        Next
                        dt.Rows.Add(dr)
                    End While

                    ' The header row was enumerated and added like the data rows; removing index 0
                    ' leaves only data.
                    dt.Rows.RemoveAt(0)

                    'dt 就是返回的数据

                    Return True
                Catch ex As Exception
                    ' The outer Catch wraps this again and adds the invalid-file message in front.
                    Throw New Exception(ex.ToString())
                End Try
            ElseIf modelExt = ".xls" Then
                Try
                    ' This branch repeats the .xlsx path with HSSF types for the older binary
                    ' format.
                    Dim mExcelBook As HSSFWorkbook
                    Using fs1 As New FileStream(srModel_Type, FileMode.Open, FileAccess.Read)
                        mExcelBook = New HSSFWorkbook(fs1)
                    End Using
                    Dim mExcelSheet As HSSFSheet = mExcelBook.GetSheetAt(0)
                    Dim rowEnumerator As System.Collections.IEnumerator = mExcelSheet.GetRowEnumerator

                    Dim i As Integer = 0
                    For i = 0 To mExcelSheet.GetRow(0).LastCellNum - 1
                        dt.Columns.Add(mExcelSheet.GetRow(0).GetCell(i).StringCellValue)
                    Next

                    While rowEnumerator.MoveNext

                        Dim current As HSSFRow = DirectCast(rowEnumerator.Current, HSSFRow)

                        Dim dr As DataRow = dt.NewRow
                        For k As Integer = 0 To current.LastCellNum - 1
                            Dim cell As HSSFCell = DirectCast(current.GetCell(k), HSSFCell)
                            If cell Is Nothing Then
                                dr(k) = Nothing
                            Else
                                dr(k) = cell.ToString
                            End If
                        Next
                        dt.Rows.Add(dr)
                    End While

                    dt.Rows.RemoveAt(0)
                    'dt 就是返回的数据

                    Return True
                Catch ex As Exception
                    Throw New Exception(ex.ToString())
                End Try
            Else
                ' Any other extension ends here. The outer Catch turns it into the same message
                ' followed by the exception text.
                Throw New Exception("请选择有效的office excel文件!")
            End If
        Catch ex As Exception
            Throw New Exception("请选择有效的office excel文件!" & ex.ToString)
        Finally

        End Try

        Return False

    End Function

    ''' <summary>
    ''' Unlike the loader, this method reports failure by returning False with the exception text in
    ''' errstr, instead of throwing.
    ''' </summary>
    Public Shared Function OutExcelToFile(dt As System.Data.DataTable, fileName As String, ByRef errstr As String) As Boolean


        Dim modelExt As String = LCase(Path.GetExtension(fileName))
        If modelExt = ".xlsx" Then
            Try
                Dim mWorkBook As New XSSFWorkbook
                Dim mWorkSheet As XSSFSheet = mWorkBook.CreateSheet("示例工作表")
                Dim mWorkRow As XSSFRow = mWorkSheet.CreateRow(0)

                Dim i As Integer = 0
                For i = 0 To dt.Columns.Count - 1
                    mWorkRow.CreateCell(i).SetCellValue((dt.Columns(i).ColumnName))
                Next

                For row As Integer = 0 To dt.Rows.Count - 1

                    ' DataTable row r goes to sheet row r + 1, below the header. For example, dt
                    ' row 0 lands on sheet row 1.
                    Dim xlNewSheetRow As XSSFRow = mWorkSheet.CreateRow(row + 1)

                    For Col As Integer = 0 To dt.Columns.Count - 1
                        ' Values are written as text through ToString, so numbers become text
                        ' cells and DBNull becomes an empty string.
                        xlNewSheetRow.CreateCell(Col).SetCellValue((dt.Rows(row)(Col).ToString))
                    Next

                Next


                ' The whole workbook is built in memory before anything touches the disk, so a
                ' failure while building leaves no partial file.
                Dim ms As New MemoryStream

                mWorkBook.Write(ms)
                SaveToFile(ms, fileName)

                mWorkBook = Nothing

                ms.Close()
                ms.Dispose()

                Return True
            Catch ex As Exception
                errstr = ex.ToString
                Return False
            End Try
        ElseIf modelExt = ".xls" Then
            Try

                ' Rows.Count - 1 < 60000 means up to 60000 data rows fit one file under the
                ' header. For example, 60000 rows give 59999 and one file, while 60001 rows give
                ' 60000 and go to the splitter.
                If dt.Rows.Count - 1 < 60000 Then
                    Dim mWorkBook As New HSSFWorkbook
                    Dim mWorkSheet As HSSFSheet = mWorkBook.CreateSheet("示例工作表")
                    Dim mWorkRow As HSSFRow = mWorkSheet.CreateRow(0)

                    Dim i As Integer = 0
                    For i = 0 To dt.Columns.Count - 1
                        mWorkRow.CreateCell(i).SetCellValue((dt.Columns(i).ColumnName))
                    Next

                    For row As Integer = 0 To dt.Rows.Count - 1

                        Dim xlNewSheetRow As HSSFRow = mWorkSheet.CreateRow(row + 1)

                        For Col As Integer = 0 To dt.Columns.Count - 1
                            xlNewSheetRow.CreateCell(Col).SetCellValue((dt.Rows(row)(Col).ToString))
                        Next

                    Next


                    Dim ms As New MemoryStream

                    mWorkBook.Write(ms)
                    SaveToFile(ms, fileName)

                    mWorkBook = Nothing

                    ms.Close()
                    ms.Dispose()
                    Return True
                Else
                    ' The split export reports no error text, so errstr stays unchanged on this
                    ' path.
                    Return OutExcelToFile_6W(dt, fileName)

                End If


            Catch ex As Exception
                errstr = ex.ToString
                Return False

            End Try
        Else
            errstr = "请使用有效的Excel文件类型导出!"
            Return False

        End If


    End Function

    ''' <summary>
    ''' Every column is typed String. The header text gets a running 1-based count, so two columns
    ''' headed Name become Name1 and Name2 and cannot collide.
    ''' </summary>
    Public Shared Function GetDataTable(ByVal mDataGridView As System.Windows.Forms.DataGridView) As DataTable
        ' ======================================================
        '导出到DataTable
        ' ======================================================

        Dim dt As DataTable = New DataTable
        Dim count As Integer = 0
        Dim i As Integer
        For Each dc As System.Windows.Forms.DataGridViewColumn In mDataGridView.Columns

            count += 1
            dt.Columns.Add(dc.HeaderText + count.ToString, Type.GetType("System.String"))

        Next


        For Each dr As System.Windows.Forms.DataGridViewRow In mDataGridView.Rows

            ' The grid's placeholder row for new entries holds no data and is left out.
            If dr.IsNewRow Then

                Continue For

            End If

            Dim drNew As DataRow = dt.NewRow()

            For i = 0 To dr.Cells.Count - 1
                ' Cells are copied by position, and the String columns convert each value as it is
                ' stored.
                drNew(i) = dr.Cells(i).Value
            Next

            dt.Rows.Add(drNew)

        Next

        Return dt
    End Function

    ''' <summary>
    ''' Writes one .xls file per block of 60000 data rows, each with its own header. sSize is the
    ''' last block index. Example: 130000 rows give 129999 \ 60000 = 2, so blocks 0, 1 and 2 hold
    ''' rows 0–59999, 60000–119999 and 120000–129999.
    ''' </summary>
    Public Shared Function OutExcelToFile_6W(dt As System.Data.DataTable, fileName As String) As Boolean
        Dim sXlsTotal As Long = 0
        Dim sSize As Long = 0

        sSize = (dt.Rows.Count - 1) \ 60000

        sXlsTotal = dt.Rows.Count
        For sIncreate As Long = 0 To sSize

            Dim mWorkBook As New HSSFWorkbook
            Dim mWorkSheet As HSSFSheet = mWorkBook.CreateSheet("示例工作表")
            Dim mWorkRow As HSSFRow = mWorkSheet.CreateRow(0)

            Dim i As Integer = 0
            For i = 0 To dt.Columns.Count - 1
                mWorkRow.CreateCell(i).SetCellValue((dt.Columns(i).ColumnName))
            Next

            ' sMaxExist counts the rows written to the current sheet, so each file starts its data
            ' at sheet row 1.
            Dim sMaxExist As Long = 0
            For row As Long = ((sIncreate - 0) * 60000) To ((sIncreate - 0) * 60000) + 60000 - 1
                ' Only the last block can run out of table rows before reaching 60000.
                If row + 1 > sXlsTotal Then
                    Exit For
                End If
                Dim xlNewSheetRow As HSSFRow = mWorkSheet.CreateRow(CInt(sMaxExist + 1))

                Dim Col As Integer = 0
                For Col = 0 To dt.Columns.Count - 1
                    xlNewSheetRow.CreateCell(Col).SetCellValue((dt.Rows(CInt(row))(Col).ToString))
                Next

                sMaxExist = sMaxExist + 1
            Next


            Dim ms As New MemoryStream

            mWorkBook.Write(ms)
            ' The block number and .xls are appended to the full fileName, extension included. For
            ' example, out.xls becomes out.xls(0).xls.
            SaveToFile(ms, fileName & "(" & sIncreate & ").xls")

            mWorkBook = Nothing

            ms.Close()
            ms.Dispose()
        Next


        Return True

    End Function

    ''' <summary>
    ''' FileMode.Create overwrites an existing file. ToArray copies the whole buffer whatever the
    ''' stream position is, and Finally closes the file even if the write fails.
    ''' </summary>
    Public Shared Function SaveToFile(ms As MemoryStream, fileName As String) As Boolean

        Dim fs As New FileStream(fileName, FileMode.Create, FileAccess.Write)
        Dim data As Byte() = ms.ToArray
        Try
            fs.Write(data, 0, data.Length)
            fs.Flush()
        Finally
            fs.Close()
            fs.Dispose()
        End Try


        data = Nothing
        Return True

    End Function

    ''' <summary>
    ''' Renumbers the first column, sets the month1 and month2 placeholders to yuefen, and maps
    ''' template fields to fixed source column names. The table must contain every column named in
    ''' the lambdas. It returns True only when the exported file exists afterwards.
    ''' </summary>
    Public Function InputExcelDemoToExcelFile(ByVal Mytable As DataTable, ByVal demofile As String, kehu As String, yuefen As String, outopath As String) As Boolean

        Dim i As Integer = 0
        With Mytable

            For i = 0 To Mytable.Rows.Count - 1
                ' Column 0 is overwritten with 1, 2, 3… in current row order, so it must accept
                ' integer values.
                Mytable.Rows(i)(0) = i + 1
            Next

            Dim DemoModelFile As String = demofile
            Dim formatContainer As New SheetFormatterContainer()
            Dim partFormatBuilder = New PartFormatterBuilder()

            partFormatBuilder.AddFormatter("month1", yuefen)
            partFormatBuilder.AddFormatter("month2", yuefen)

            formatContainer.AppendFormatterBuilder(partFormatBuilder)

            ' The rows are bound through the "no" field, which is also mapped to the sequence
            ' column below.
            Dim tableFormatterBuilder As New TableFormatterBuilder(Of DataRow)(Mytable.Select(), "no")

            tableFormatterBuilder.AddFormatters(New Dictionary(Of String, Func(Of DataRow, Object)) _
                        From {
                            {"no", Function(r) r("序号")},
                            {"date", Function(r) r("收件日期")},
                            {"number", Function(r) r("单号")},
                            {"weight", Function(r) r("重量")},
                            {"destination", Function(r) r("目的省份")},
                            {"dianpuname", Function(r) r("店铺名称")},
                            {"freight", Function(r) r("金额")}
                            })

            formatContainer.AppendFormatterBuilder(tableFormatterBuilder)


            Dim outfile As String = ""
            Try
                ' Any exception from the template export is swallowed and reported only as False.
                outfile = Export.ToExcelWithTemplate(DemoModelFile, "table", formatContainer, outopath)
            Catch ex As Exception
                Return False
            End Try

            If File.Exists(outfile) Then
                Return True
            Else
                Return False
            End If

        End With


    End Function
    ''' <summary>
    ''' Returns an empty string on success, or the exception text. Fixed parameters become canshu1,
    ''' canshu2… in list order, and each hashtable maps one template field to a source column.
    ''' </summary>
    Public Shared Function OutExcelFile(mObject As List(Of System.Collections.Hashtable), Mytable As DataTable, GudingCanShu As List(Of String), MoBanPath As String, OutPath As String) As String
        Dim errstr As String = ""
        Try
            With Mytable

                ' Renumbering happens only when the first column is named ID. DoEvents keeps the
                ' form responsive during long loops.
                If Mytable.Columns(0).ColumnName = "ID" Then
                    For i = 0 To Mytable.Rows.Count - 1
                        Mytable.Rows(i)(0) = i + 1
                        System.Windows.Forms.Application.DoEvents()
                    Next
                End If

                Dim DemoModelFile As String = MoBanPath
                Dim formatContainer As New SheetFormatterContainer()
                Dim partFormatBuilder = New PartFormatterBuilder()

                If GudingCanShu IsNot Nothing Then
                    Dim i As Integer
                    For i = 0 To GudingCanShu.Count - 1
                        partFormatBuilder.AddFormatter("canshu" & (i + 1).ToString, GudingCanShu.Item(i).ToString)
                    Next
                    formatContainer.AppendFormatterBuilder(partFormatBuilder)
                End If


                ' ID is the field through which the template's table rows are bound.
                Dim tableFormatterBuilder As New TableFormatterBuilder(Of DataRow)(Mytable.Select(), "ID")

                For Each g In mObject.ToArray
                    Try
                        System.Windows.Forms.Application.DoEvents()
                        ' Each entry must supply both keys. An entry missing either one throws,
                        ' and the empty Catch below skips just that mapping.
                        Dim mycolname As String = g("列名").ToString
                        Dim mycolinfo As String = g("注释").ToString

                        ' mycolinfo is declared inside the loop, so each lambda captures its own
                        ' column name rather than the last one.
                        tableFormatterBuilder.AddFormatters((New Dictionary(Of String, Func(Of DataRow, Object)) From {{mycolname, Function(r) r(mycolinfo)}}))

                    Catch ex As Exception

                    End Try
                Next

                formatContainer.AppendFormatterBuilder(tableFormatterBuilder)

                Dim outfile As String = ""
                Try
                    ' The template's table is expected on a sheet with this name, the same name
                    ' the exporters above give their sheets.
                    outfile = Export.ToExcelWithTemplate(DemoModelFile, "示例工作表", formatContainer, OutPath)
                    errstr = ""
                Catch ex As Exception
                    errstr = ex.ToString
                End Try
            End With
        Catch ex As Exception
            errstr = ex.ToString
        End Try

        Return errstr

    End Function
End Class
