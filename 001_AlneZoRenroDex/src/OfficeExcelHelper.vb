' Drives a hidden Excel instance through COM interop to fill report templates. The constructor
' starts Excel. load copies a template from the ExcelModel folder under the application's startup
' path to a timestamped file and opens one of its sheets, and the cell, range, row, chart, border
' and formula methods then edit that sheet through the shared thisWorksheet field. Cells are
' addressed either by row and column numbers or by A1-style text, and GetCellName and
' GetColumnName turn column numbers into letters. save or Quit closes Excel and clears the fields,
' after which Exit releases whatever COM objects are still held.
Imports Microsoft.Office.Interop
Imports System.Runtime.InteropServices

Public Class OfficeExcelHelper

    ''' <summary>
    ''' Shared by every method: set in New, cleared by save and Quit, and released by Exit if still
    ''' set.
    ''' </summary>
    Private thisExcel As Excel.Application '过Excel类创建Excel对象   定义EXCEL

    Private thisWorkbook As Excel.Workbook '获取工作簿集合   
    Private thisWorksheet As Excel.Worksheet '获取工作表集合    
    ''' <summary>
    ''' Scratch range overwritten by several methods; no method reads it before setting it, so it
    ''' carries nothing between calls.
    ''' </summary>
    Private thisRange As Excel.Range '获取工作表得单元
    ''' <summary>
    ''' Folder holding both templates and working copies; it ends with a backslash, so load joins it
    ''' directly to a file name.
    ''' </summary>
    Private sPath As String = ""
    ''' <summary>
    ''' Name of the current working copy, in the form yyyyMMddHHmmss.xlsx, set by load.
    ''' </summary>
    Private _fileName As String

    ''' <summary>
    ''' Excel starts out of view with its prompts turned off, so later saves and closes run without
    ''' waiting on a dialog.
    ''' </summary>
    Public Sub New()
        sPath = Application.StartupPath + "\ExcelModel\"
        thisExcel = New Excel.Application '过Excel类创建Excel对象   定义EXCEL
        thisExcel.Visible = False '设置EXCEL文件可见
        thisExcel.DisplayAlerts = False
    End Sub

    ''' <summary>
    ''' Returns True only when the registry key opens for writing and holds a Path value. A missing
    ''' key leaves regKey as Nothing, and that, or any access failure, is caught by the inner Try
    ''' and yields False, so the outer handler gets no exception from this code.
    ''' </summary>
    Private Function ExcelCondition() As Boolean
        Dim tExcelCondition As Boolean = False
        Try
            Try
                Dim regKey As Microsoft.Win32.RegistryKey
                '检测注册表的Excel路径
                regKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\office\11.0\Excel\InstallRoot", True)
                Dim valueName As String = regKey.GetValue("Path").ToString
                tExcelCondition = True
            Catch
                tExcelCondition = False
            End Try
            Return tExcelCondition
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    '设置Excel文件可见
    ''' <summary>
    ''' EXCEL 可见
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Show()
        thisExcel.Visible = True
    End Sub

    ''' <summary>
    ''' 自动调整列宽
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AutoColWidth()
        thisWorksheet.Columns.AutoFit()
    End Sub
    ''' <summary>
    ''' 自动调整行高
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub AutoRowHeight()
        thisWorksheet.Rows.AutoFit()
    End Sub

    ''' <summary>
    ''' 获取指定单元格的值
    ''' </summary>
    ''' <param name="row"></param>
    ''' <param name="col"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetCellValue(ByVal row As Integer, ByVal col As Integer) As String
        ' Value2 gives the raw value without formatting; an empty cell returns Nothing, which
        ' Convert.ToString turns into an empty string.
        Return Convert.ToString(thisWorksheet.Cells(row, col).Value2)
    End Function
    ''' <summary>
    ''' Must run before any sheet method, because it sets thisWorkbook and thisWorksheet. The
    ''' template itself is never opened: a copy named after the current time to the second is opened
    ''' instead, and because the copy overwrites any file of that name, two loads within one second
    ''' share one working file. sheet is Excel's one-based sheet index.
    ''' </summary>
    Public Sub load(ByVal fileName As String, sheet As Integer)
        Dim szString As String
        Dim dt As System.DateTime
        dt = System.DateTime.Now
        szString = dt.ToString("yyyyMMddHHmmss")
        Me._fileName = szString & ".xlsx"
        Try
            System.IO.File.Copy(sPath + fileName, sPath + Me._fileName, True)
            thisWorkbook = thisExcel.Workbooks.Open(Me.sPath + Me._fileName)
            thisWorksheet = thisWorkbook.Worksheets(sheet)
        Catch ex As Exception
            Throw New Exception("加载模板错误！" + ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' 填充单元格
    ''' </summary>
    ''' <param name="row">行</param>
    ''' <param name="col">列</param>
    ''' <param name="value">填充值</param>
    ''' <remarks></remarks>
    Public Sub CellFill(ByVal row As Integer, ByVal col As Integer, ByVal value As String)
        Try
            ' The text number format is set first so Excel keeps the string as typed; for example
            ' "007" stays "007" instead of becoming 7.
            Me.GetRange(row, col).NumberFormat = "@"
            thisWorksheet.Cells(row, col) = value
        Catch
            Throw New Exception("数据写入错误！")
        End Try
    End Sub

    ''' <summary>
    ''' 填充矩阵数据
    ''' </summary>
    ''' <param name="sRow">起始行</param>
    ''' <param name="sCol">起始列</param>
    ''' <param name="eRow">终止行</param>
    ''' <param name="eCol">终止列</param>
    ''' <param name="array">填充数组</param>
    ''' <remarks></remarks>
    Public Sub RangeFill(ByVal sRow As Integer, ByVal sCol As Integer, ByVal eRow As Integer, ByVal eCol As Integer, ByVal array(,) As Integer)
        Try
            ' The whole array goes in with one assignment; its dimensions are meant to match the
            ' rows and columns between the two corners.
            thisRange = thisWorksheet.Range(thisWorksheet.Cells(sRow, sCol), thisWorksheet.Cells(eRow, eCol))
            thisRange.Value2 = array
        Catch
            Throw New Exception("数据写入错误！")
        End Try
    End Sub
    ''' <summary>
    ''' 添加行
    ''' </summary>
    ''' <param name="row"></param>
    ''' <param name="number"></param>
    ''' <remarks></remarks>
    Public Sub RowAdd(ByVal row As Integer, ByVal number As Integer)
        Try
            ' The row's Range moves down with its cells as rows are inserted, so each pass adds
            ' another empty row above the original content. number 3 at row 5 leaves rows 5 to 7
            ' empty and moves the old row 5 to row 8. A number of zero or less inserts nothing.
            thisRange = thisWorksheet.Rows(row)
            For i As Integer = 0 To number - 1
                thisRange.Rows.Insert(Excel.XlInsertShiftDirection.xlShiftDown)
            Next
        Catch
            Throw New Exception("添加行错误！")
        End Try
    End Sub
    ''' <summary>
    ''' 删除行
    ''' </summary>
    ''' <param name="row"></param>
    ''' <param name="number"></param>
    ''' <remarks></remarks>
    Public Sub RowDel(ByVal row As Integer, ByVal number As Integer)
        Try
            For i As Integer = 0 To number - 1
                ' The row is looked up again on each pass because the rows below move up after a
                ' delete, so row 5 with number 3 removes the original rows 5, 6 and 7.
                thisRange = thisWorksheet.Rows(row)
                thisRange.Rows.Delete(Excel.XlDeleteShiftDirection.xlShiftUp)
            Next
        Catch
            Throw New Exception("删除行错误！")
        End Try
    End Sub
    ''' <summary>
    ''' chart and series are Excel's one-based collection indexes. The array replaces that series'
    ''' values, so the chart is drawn from these numbers rather than from sheet cells.
    ''' </summary>
    Public Sub SetChartData(Of T)(chart As Integer, series As Integer, value() As T)
        Try
            Dim charts As Excel.ChartObjects = thisWorksheet.ChartObjects()
            Dim sheetChart As Excel.ChartObject = charts.Item(chart)
            Dim seriesCollection As Excel.Series = sheetChart.Chart.SeriesCollection(series)
            seriesCollection.Values = value
        Catch ex As Exception
            Throw New Exception("图表添加数据源错误！")
        End Try
    End Sub

    ''' <summary>
    ''' 合并单元格
    ''' </summary>
    ''' <param name="sRow">起始行</param>
    ''' <param name="sCol">起始列</param>
    ''' <param name="eRow">终止行</param>
    ''' <param name="eCol">终止列</param>
    ''' <remarks></remarks>
    Public Sub MergeCell(ByVal sRow As Integer, ByVal sCol As Integer, ByVal eRow As Integer, ByVal eCol As Integer)
        Try
            thisRange = thisWorksheet.Range(thisWorksheet.Cells(sRow, sCol), thisWorksheet.Cells(eRow, eCol))
            thisRange.MergeCells = True
        Catch
            Throw New Exception("合并单元格错误！")
        End Try
    End Sub

    ''' <summary>
    ''' 保存指定文件
    ''' </summary>
    ''' <param name="fileName">文件名</param>
    ''' <remarks></remarks>
    Public Sub save(ByVal fileName As String)
        Try
            ' Saves the working copy in place and then writes a second copy to fileName; the
            ' working copy stays in the template folder. Excel is closed afterwards, so only Exit
            ' may follow.
            thisWorkbook.Save()
            thisWorkbook.SaveCopyAs(fileName)
            thisWorksheet = Nothing '回收资源
            thisWorkbook = Nothing '回收资源
            thisExcel.Quit() '关闭EXCEL
            thisExcel = Nothing '回收资源
        Catch
            Throw New Exception("保存错误！")
        End Try
    End Sub

    Public Sub save()
        Try
            ' Saves only the timestamped working copy, then closes Excel.
            thisWorkbook.Save()
            thisWorksheet = Nothing '回收资源
            thisWorkbook = Nothing '回收资源
            thisExcel.Quit() '关闭EXCEL
            thisExcel = Nothing '回收资源
        Catch
            Throw New Exception("保存错误！")
        End Try
    End Sub

    Public Sub Quit()
        Try
            ' Closes Excel without saving; with DisplayAlerts off, unsaved changes are dropped
            ' without a prompt.
            thisWorksheet = Nothing '回收资源
            thisWorkbook = Nothing '回收资源
            thisExcel.Quit() '关闭EXCEL
            thisExcel = Nothing '回收资源
        Catch ex As Exception
            Throw New Exception("退出错误！")
        End Try
    End Sub


    ''' <summary>  
    ''' 获取一个区域  
    ''' </summary>  
    ''' <param name="rowFlag">第一个单元格（如：A1）</param>  
    ''' <param name="colFlag">第二个单元格（如：B3）</param>  
    Public Function Range(ByVal rowFlag As String, ByVal colFlag As String) As Excel.Range
        Try
            ' Both arguments are A1-style cell addresses, such as "A1" and "B3", and the result is
            ' the rectangle between them.
            Return thisWorksheet.Range(rowFlag, colFlag)
        Catch
            Throw New Exception("获取一区域错误！")
        End Try
    End Function

    ''' <summary>
    ''' 区域边框粗线设置函数
    ''' </summary>
    ''' <param name="sRow"></param>
    ''' <param name="sCol"></param>
    ''' <param name="eRow"></param>
    ''' <param name="eCol"></param>
    ''' <param name="weight"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RangeBorderFormat(ByVal sRow As Integer, ByVal sCol As Integer, ByVal eRow As Integer, ByVal eCol As Integer, ByVal weight As Integer) As Boolean
        Try
            thisRange = thisWorksheet.Range(thisWorksheet.Cells(sRow, sCol), thisWorksheet.Cells(eRow, eCol))
            ' Only the bottom edge changes. weight is cast to Excel's border-weight enum, so it
            ' must be one of that enum's values. The function returns True or throws, never False.
            thisRange.Borders(Excel.XlBordersIndex.xlEdgeBottom).Weight = CType(weight, Excel.XlBorderWeight)
            Return True
        Catch
            Throw New Exception("加粗区域的下边框错误！")
        End Try
    End Function

    ''' <summary>
    ''' 获取指定单元格的文本
    ''' </summary>
    ''' <param name="row"></param>
    ''' <param name="col"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function CellText(ByVal row As Integer, ByVal col As Integer) As String
        Dim text As String
        Try
            ' Text is the value as Excel displays it, with number formatting applied, unlike
            ' GetCellValue, which returns the raw value.
            text = thisWorksheet.Rows.Cells(row, col).Text.ToString()
            Return text
        Catch
            Throw New Exception("获取单元格文本错误！")
        End Try
    End Function

    ''' <summary>
    ''' 获去指定区域的文本
    ''' </summary>
    ''' <param name="sRow"></param>
    ''' <param name="sCol"></param>
    ''' <param name="eRow"></param>
    ''' <param name="eCol"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RangeText(ByVal sRow As Integer, ByVal sCol As Integer, ByVal eRow As Integer, ByVal eCol As Integer) As Object(,)
        Dim rowNum As Integer = eRow - sRow + 1
        Dim colNum As Integer = eCol - sCol + 1
        Dim array(rowNum - 1, colNum - 1) As Object
        Try
            thisRange = thisWorksheet.Range(thisWorksheet.Cells(sRow, sCol), thisWorksheet.Cells(eRow, eCol))
            ' The preallocated array is replaced by what Value2 returns. For a multi-cell range
            ' Excel gives a two-dimensional array indexed from 1, so callers start at (1, 1).
            array = thisRange.Value2
            Return array

        Catch
            Throw New Exception("获取区域文本错误！")
        End Try
    End Function

    ''' <summary>
    ''' Runs after save or Quit, which set thisWorkbook and thisExcel to Nothing; only what is still
    ''' held is released. GC.Collect lets the released wrappers be finalized so the Excel process
    ''' can end.
    ''' </summary>
    Public Sub [Exit]()
        Try
            If thisWorkbook IsNot Nothing Then Runtime.InteropServices.Marshal.ReleaseComObject(thisWorkbook)
            If thisExcel IsNot Nothing Then Runtime.InteropServices.Marshal.ReleaseComObject(thisExcel)
            GC.Collect()
        Catch
            Throw New Exception("Excel进程结束错误！")
        End Try
    End Sub
    Public Sub SetCellAlignment(ByVal row As Integer, ByVal col As Integer, ByVal alignment As Excel.XlHAlign)
        Try
            ' Aligns only the single cell at row and col.
            thisWorksheet.Rows.Cells(row, col).HorizontalAlignment = alignment
        Catch
            Throw New Exception("设置指定区域的对齐方式出错！")
        End Try
    End Sub

    ''' <summary>
    ''' 合并单元格指定区域
    ''' </summary>
    ''' <param name="destRange">指定的excel单元格区域</param>
    ''' <remarks></remarks>
    Public Sub MergeCell(ByVal destRange As Excel.Range)
        Try
            destRange.MergeCells = True

        Catch ex As Exception
            Throw New Exception("合并出错")
        End Try
    End Sub

    ''' <summary>
    ''' 累加行
    ''' </summary>
    ''' <param name="firstCell"></param>
    ''' <param name="endCell"></param>
    ''' <remarks></remarks>
    Public Function GenerateRowFormula(ByVal firstCell As String, ByVal endCell As String) As String
        Try
            ' Builds the text only: "A1" and "A9" give "=SUM(A1:A9)". Pass the result to
            ' SetRangeFormula to place it.
            Return "=SUM(" + firstCell + ":" + endCell + ")"
        Catch ex As Exception
            Throw New Exception("合并出错")
        End Try
    End Function

    Public Sub SetRangeBordersLineStyle(ByVal destRange As Excel.Range, ByVal lineSyle As Excel.XlLineStyle)
        Try
            ' An empty Areas collection raises the same error as a failure while setting borders.
            ' This overload sets the bottom, left and right edges, not the top.
            If destRange.Areas.Count > 0 Then
                destRange.Borders.Item(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = lineSyle
                destRange.Borders.Item(Excel.XlBordersIndex.xlEdgeLeft).LineStyle = lineSyle
                destRange.Borders.Item(Excel.XlBordersIndex.xlEdgeRight).LineStyle = lineSyle

            Else
                Throw New Exception()
            End If
        Catch ex As Exception
            Throw New Exception("设置出错")
        End Try
    End Sub

    Public Sub SetRangeBordersLineStyle(ByVal destRange As Excel.Range)
        Try
            If destRange.Areas.Count > 0 Then
                ' Sets all four outer edges and both inside directions to a continuous line, which
                ' gives a full grid.
                destRange.Borders.Item(Excel.XlBordersIndex.xlEdgeBottom).LineStyle = Excel.XlLineStyle.xlContinuous
                destRange.Borders.Item(Excel.XlBordersIndex.xlEdgeLeft).LineStyle = Excel.XlLineStyle.xlContinuous
                destRange.Borders.Item(Excel.XlBordersIndex.xlEdgeRight).LineStyle = Excel.XlLineStyle.xlContinuous
                destRange.Borders.Item(Excel.XlBordersIndex.xlEdgeTop).LineStyle = Excel.XlLineStyle.xlContinuous
                destRange.Borders.Item(Excel.XlBordersIndex.xlInsideHorizontal).LineStyle = Excel.XlLineStyle.xlContinuous
                destRange.Borders.Item(Excel.XlBordersIndex.xlInsideVertical).LineStyle = Excel.XlLineStyle.xlContinuous

            Else
                Throw New Exception()
            End If
        Catch ex As Exception
            Throw New Exception("设置出错")
        End Try
    End Sub

    Public Sub SetRangeBordersLineStyle(ByVal destRange As Excel.Range, ByVal borderIndex As Excel.XlBordersIndex, ByVal lineStyle As Excel.XlLineStyle)
        Try
            ' Sets one border only, so callers combine calls to cover other edges.
            destRange.Borders.Item(borderIndex).LineStyle = lineStyle
        Catch ex As Exception
            Throw New Exception("设置出错")
        End Try
    End Sub

    Public Sub SetRangeBordersLineStylede(ByVal destRange As Excel.Range)
        ' Fixed choice: a double line along the bottom of the range.
        Dim tBorder As Excel.XlBordersIndex = Excel.XlBordersIndex.xlEdgeBottom
        Dim tLineStyle As Excel.XlLineStyle = Excel.XlLineStyle.xlDouble
        Try

            destRange.Borders.Item(tBorder).LineStyle = tLineStyle

        Catch ex As Exception
            Throw New Exception("设置出错")
        End Try
    End Sub

    Public Sub SetRangeFormula(ByVal destRange As Excel.Range, ByVal formula As String)
        Try
            destRange.Formula = formula
        Catch ex As Exception
            Throw New Exception("设置出错")
        End Try
    End Sub

    Public Sub SetRangeFormula(ByVal rowNum As Integer, ByVal colName As String, ByVal formula As String)
        Try
            ' colName is column letters, so row 5 with "C" addresses "C5". Errors from the inner
            ' overload are replaced with the same message.
            SetRangeFormula(thisWorksheet.Range(colName + rowNum.ToString()), formula)
        Catch ex As Exception
            Throw New Exception("设置出错")
        End Try
    End Sub

    Public Function GetRange(ByVal firstRowNum As Integer, ByVal endRowNum As Integer, ByVal ColName As String) As Excel.Range
        Try
            ' Single-column span: rows 2 to 9 of "B" give B2:B9.
            Dim tfirstName As String = GetCellName(firstRowNum, ColName)
            Dim tEndName As String = GetCellName(endRowNum, ColName)
            Return thisWorksheet.Range(tfirstName, tEndName)
        Catch ex As Exception
            Throw New Exception("设置出错")
        End Try
    End Function

    Public Function GetRange(ByVal rowNum As Integer, ByVal colNum As Integer) As Excel.Range
        ' Returns one cell with no error wrapping; the String overload of CellFill uses it to set
        ' a text format.
        Return thisWorksheet.Cells(rowNum, colNum)
    End Function

    Public Function GetCellName(ByVal rowNum As Integer, ByVal colName As String) As String
        Try
            Return (colName & rowNum.ToString)
        Catch ex As Exception
            Throw New Exception("设置出错")
        End Try
    End Function

    Public Function GetRange(ByVal RowNum As Integer, ByVal firstColName As String, ByVal endColName As String) As Excel.Range
        Try
            ' Single-row span: row 4 from "A" to "F" gives A4:F4.
            Dim tfirstName As String = GetCellName(RowNum, firstColName)
            Dim tEndName As String = GetCellName(RowNum, endColName)
            Return thisWorksheet.Range(tfirstName, tEndName)
        Catch ex As Exception
            Throw New Exception("获取失败")
        End Try
    End Function

    Public Function GetRange(ByVal firstRowNum As Integer, ByVal firstColName As String, ByVal endRowNum As Integer, ByVal endColName As String) As Excel.Range
        Try
            ' Goes through the public Range method, so that method's error message is replaced by
            ' this one.
            Dim myRange As Excel.Range = Range(firstColName & firstRowNum.ToString(), endColName & endRowNum.ToString())
            Return myRange
        Catch ex As Exception
            Throw New Exception("获取失败")
        End Try
    End Function

    Public Function GetRange(ByVal firstRowNum As Integer, ByVal firstColNum As Integer, ByVal endRowNum As Integer, ByVal endColNum As Integer) As Excel.Range
        Try
            ' Numeric columns go through the letter conversion in GetCellName, so (2, 1, 10, 28)
            ' gives A2:AB10.
            Dim tfirstName As String = GetCellName(firstRowNum, firstColNum)
            Dim tEndName As String = GetCellName(endRowNum, endColNum)
            Return thisWorksheet.Range(tfirstName, tEndName)
        Catch ex As Exception
            Throw New Exception("获取失败")
        End Try
    End Function


    Public Sub RangeCopy(ByVal sourceRange As Excel.Range, ByVal destinationRange As Excel.Range)
        Try
            ' Copies contents and formatting; a single-cell destination serves as the top-left
            ' corner of the pasted block.
            sourceRange.Copy(destinationRange)
        Catch
            Throw New Exception("拷贝失败")
        End Try

    End Sub

    Public Sub CellFill(ByVal row As Integer, ByVal col As String, ByVal value As Object)
        Try
            ' Writes Value2 without setting a text format, unlike the String overload addressed by
            ' numbers, so Excel may convert text that looks like a number.
            Dim tRange As Excel.Range = thisWorksheet.Range(col + row.ToString())
            tRange.Value2 = value
        Catch
            Throw New Exception("填充失败")
        End Try
    End Sub

    Public Sub CellFill(ByVal cellName As String, ByVal value As Object)
        Try
            Dim tRange As Excel.Range = thisWorksheet.Range(cellName)
            tRange.Value2 = value
        Catch
            Throw New Exception("填充失败")
        End Try
    End Sub

    Public Sub CellFill(ByVal row As Integer, ByVal col As Integer, ByVal value As System.Text.StringBuilder)
        Try
            ' Writes through Cells with no text format, so Excel may parse the text as a number or
            ' date.
            thisWorksheet.Cells(row, col) = value.ToString
        Catch
            Throw New Exception("填充失败")
        End Try
    End Sub

    ''' <summary>
    ''' 填充单元格
    ''' </summary>
    ''' <param name="row">行</param>
    ''' <param name="col">列</param>
    ''' <param name="value">填充值</param>
    ''' <remarks></remarks>
    Public Sub CellFill(ByVal row As Integer, ByVal col As Integer, ByVal value As Object)
        Try
            ' Converts col to letters first. No text format is applied here, unlike the String
            ' overload.
            Dim tRange As Excel.Range = thisWorksheet.Range(GetCellName(row, col))
            tRange.Value2 = value
        Catch
            Throw New Exception("填充失败")
        End Try
    End Sub


    ''' <summary>
    ''' Splits colNum minus 1 into a prefix count tStep and a final letter. colNum 3 gives tStep 0
    ''' and "C". colNum 28 gives tStep 1, so the prefix is character 64+1, "A", and the final letter
    ''' is 65+28-27, "B", giving "AB". Character 64 comes just before "A", so a tStep of 0 adds no
    ''' prefix. Columns 1 to 702 map to A through ZZ.
    ''' </summary>
    Public Function GetCellName(ByVal rowNum As Integer, ByVal colNum As Integer) As String
        Try
            Dim tRowUpper As Char = Convert.ToChar(64)
            Dim tColLower As Char = "A"

            Dim tColUpper As Char
            Dim tStep As Integer = (colNum - 1) \ 26
            Dim sb As New System.Text.StringBuilder("")
            tColUpper = Convert.ToChar(Convert.ToInt32(tColLower) + colNum - (tStep * 26 + 1))
            tRowUpper = Convert.ToChar(Convert.ToInt32(tRowUpper) + tStep)
            If Convert.ToInt32(tRowUpper) > 64 Then
                sb.Append(tRowUpper)
            End If
            sb.Append(tColUpper)
            sb.Append(rowNum.ToString)
            Return Convert.ToString(sb)
        Catch ex As Exception
            Throw New Exception("设置出错")
        End Try
    End Function

    ''' <summary>
    ''' Same conversion as GetCellName without the row: 27 gives "AA" and 702 gives "ZZ".
    ''' </summary>
    Public Function GetColumnName(ByVal colNum As Integer) As String
        Try
            Dim tRowUpper As Char = Convert.ToChar(64)
            Dim tColLower As Char = "A"
            Dim tColUpper As Char
            Dim tStep As Integer = (colNum - 1) \ 26
            Dim sb As New System.Text.StringBuilder("")
            tColUpper = Convert.ToChar(Convert.ToInt32(tColLower) + colNum - (tStep * 26 + 1))
            tRowUpper = Convert.ToChar(Convert.ToInt32(tRowUpper) + tStep)
            If Convert.ToInt32(tRowUpper) > 64 Then
                sb.Append(tRowUpper)
            End If
            sb.Append(tColUpper)
            Return Convert.ToString(sb)
        Catch ex As Exception
            Throw New Exception("设置出错")
        End Try
    End Function
End Class
