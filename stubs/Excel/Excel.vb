' Stand-in for Microsoft.Office.Interop.Excel, Excel's COM object model. Excel is a host program that
' is not here, so this assembly holds, under the same names, only the types and members that
' 001_AlneZoRenroDex/src/OfficeExcelHelper.vb calls, and hands their work on to NPOI: a workbook
' opened, filled and saved through it is a real .xls/.xlsx file, saved with its formulas' results as
' Excel saves them. Nothing is shown on screen, and chart calls have no effect.
Imports System.IO
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util

Namespace Microsoft.Office.Interop.Excel

    ''' <summary>
    ''' Maps the Excel calls onto an NPOI workbook. Workbooks.Open loads the whole file. Worksheet
    ''' hands out Range objects that hold only the sheet and a zero-based CellRangeAddress, and
    ''' every Range, Borders and Border call reads or edits the NPOI cells at once. Nothing reaches
    ''' the file until Save or SaveCopyAs writes the whole workbook.
    ''' </summary>
    Public Enum XlBordersIndex
        xlEdgeLeft = 7
        xlEdgeTop = 8
        xlEdgeBottom = 9
        xlEdgeRight = 10
        xlInsideVertical = 11
        xlInsideHorizontal = 12
    End Enum

    Public Enum XlLineStyle
        xlContinuous = 1
        xlDouble = -4119
    End Enum

    Public Enum XlBorderWeight
        xlHairline = 1
        xlThin = 2
        xlMedium = -4138
        xlThick = 4
    End Enum

    Public Enum XlHAlign
        xlHAlignGeneral = 1
        xlHAlignLeft = -4131
        xlHAlignCenter = -4108
        xlHAlignRight = -4152
    End Enum

    Public Enum XlInsertShiftDirection
        xlShiftDown = -4121
    End Enum

    Public Enum XlDeleteShiftDirection
        xlShiftUp = -4162
    End Enum

    ''' <summary>The program. Workbooks live in this process, so Quit has no process to end.</summary>
    Public Class Application
        Public Property Visible As Boolean
        Public Property DisplayAlerts As Boolean
        Public ReadOnly Property Workbooks As New Workbooks

        Public Sub Quit()
        End Sub
    End Class

    Public Class Workbooks
        Public Function Open(fileName As String) As Workbook
            Return New Workbook(fileName)
        End Function
    End Class

    ''' <summary>A workbook read into memory from its file; Save writes it back there.</summary>
    Public Class Workbook
        Private ReadOnly fileName As String
        Private ReadOnly book As IWorkbook

        Friend Sub New(fileName As String)
            Me.fileName = fileName
            Using stream As New FileStream(fileName, FileMode.Open, FileAccess.Read)
                book = WorkbookFactory.Create(stream)
            End Using
        End Sub

        ''' <summary>The sheet at a 1-based index.</summary>
        Public ReadOnly Property Worksheets(index As Integer) As Worksheet
            Get
                Return New Worksheet(book.GetSheetAt(index - 1))
            End Get
        End Property

        Public Sub Save()
            SaveCopyAs(fileName)
        End Sub

        Public Sub SaveCopyAs(fileName As String)
            book.GetCreationHelper().CreateFormulaEvaluator().EvaluateAll()
            Using stream As New MemoryStream
                book.Write(stream, True)
                File.WriteAllBytes(fileName, stream.ToArray())
            End Using
        End Sub
    End Class

    Public Class Worksheet
        Private ReadOnly sheet As ISheet

        Friend Sub New(sheet As ISheet)
            Me.sheet = sheet
        End Sub

        Private ReadOnly Property LastRow As Integer
            Get
                Return sheet.Workbook.SpreadsheetVersion.LastRowIndex
            End Get
        End Property

        Private ReadOnly Property LastColumn As Integer
            Get
                Return sheet.Workbook.SpreadsheetVersion.LastColumnIndex
            End Get
        End Property

        ''' <summary>All cells; Cells(row, column) is one cell, 1-based.</summary>
        Public ReadOnly Property Cells As Range
            Get
                Return New Range(sheet, 0, 0, LastRow, LastColumn)
            End Get
        End Property

        ''' <summary>All rows, or the whole 1-based row given.</summary>
        Public ReadOnly Property Rows(Optional row As Integer = 0) As Range
            Get
                If row = 0 Then Return Cells
                Return New Range(sheet, row - 1, 0, row - 1, LastColumn)
            End Get
        End Property

        Public ReadOnly Property Columns As Range
            Get
                Return New Range(sheet, 0, 0, LastRow, LastColumn, True)
            End Get
        End Property

        ''' <summary>
        ''' The range an address ("B3", "A1:C4") or a Range names, or, given two, the smallest range
        ''' that holds both.
        ''' </summary>
        Public Function Range(cell1 As Object, Optional cell2 As Object = Nothing) As Range
            Dim first As CellRangeAddress = ToAddress(cell1)
            Dim last As CellRangeAddress = If(cell2 Is Nothing, first, ToAddress(cell2))
            Return New Range(sheet, Math.Min(first.FirstRow, last.FirstRow), Math.Min(first.FirstColumn, last.FirstColumn),
                             Math.Max(first.LastRow, last.LastRow), Math.Max(first.LastColumn, last.LastColumn))
        End Function

        Private Shared Function ToAddress(cell As Object) As CellRangeAddress
            If TypeOf cell Is Range Then Return DirectCast(cell, Range).Address
            Return CellRangeAddress.ValueOf(CStr(cell))
        End Function

        Public Function ChartObjects() As ChartObjects
            Return New ChartObjects
        End Function
    End Class

    ''' <summary>
    ''' A block of cells of one sheet. Insert and Delete work on the whole rows the range covers.
    ''' </summary>
    Public Class Range
        Private ReadOnly sheet As ISheet
        Friend ReadOnly Address As CellRangeAddress
        Private ReadOnly isColumns As Boolean

        Friend Sub New(sheet As ISheet, firstRow As Integer, firstColumn As Integer, lastRow As Integer, lastColumn As Integer, Optional isColumns As Boolean = False)
            Me.sheet = sheet
            Address = New CellRangeAddress(firstRow, lastRow, firstColumn, lastColumn)
            Me.isColumns = isColumns
        End Sub

        ''' <summary>The cell at a 1-based row and column of this range; setting it sets its value.</summary>
        Default Public Property Item(row As Integer, column As Integer) As Object
            Get
                Dim r As Integer = Address.FirstRow + row - 1
                Dim c As Integer = Address.FirstColumn + column - 1
                Return New Range(sheet, r, c, r, c)
            End Get
            Set(value As Object)
                DirectCast(Item(row, column), Range).Value2 = value
            End Set
        End Property

        Public ReadOnly Property Cells As Range
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Rows As Range
            Get
                Return Me
            End Get
        End Property

        Public ReadOnly Property Areas As New Areas

        Public ReadOnly Property Borders As Borders
            Get
                Return New Borders(Me)
            End Get
        End Property

        Private Function GetCell(row As Integer, column As Integer) As ICell
            Dim sheetRow As IRow = If(sheet.GetRow(row), sheet.CreateRow(row))
            Return If(sheetRow.GetCell(column), sheetRow.CreateCell(column))
        End Function

        Private Iterator Function AllCells() As IEnumerable(Of ICell)
            For r As Integer = Address.FirstRow To Address.LastRow
                For c As Integer = Address.FirstColumn To Address.LastColumn
                    Yield GetCell(r, c)
                Next
            Next
        End Function

        Public WriteOnly Property NumberFormat As String
            Set(value As String)
                Dim format As Short = sheet.Workbook.CreateDataFormat().GetFormat(value)
                For Each cell In AllCells()
                    CellUtil.SetCellStyleProperty(cell, CellUtil.DATA_FORMAT, format)
                Next
            End Set
        End Property

        Public WriteOnly Property HorizontalAlignment As XlHAlign
            Set(value As XlHAlign)
                Dim alignment As HorizontalAlignment
                Select Case value
                    Case XlHAlign.xlHAlignLeft : alignment = NPOI.SS.UserModel.HorizontalAlignment.Left
                    Case XlHAlign.xlHAlignCenter : alignment = NPOI.SS.UserModel.HorizontalAlignment.Center
                    Case XlHAlign.xlHAlignRight : alignment = NPOI.SS.UserModel.HorizontalAlignment.Right
                    Case Else : alignment = NPOI.SS.UserModel.HorizontalAlignment.General
                End Select
                For Each cell In AllCells()
                    CellUtil.SetCellStyleProperty(cell, CellUtil.ALIGNMENT, alignment)
                Next
            End Set
        End Property

        Public WriteOnly Property MergeCells As Boolean
            Set(value As Boolean)
                ' False is ignored here, so an existing merge stays, whereas setting MergeCells to
                ' False in Excel unmerges the range.
                If value Then sheet.AddMergedRegion(Address)
            End Set
        End Property

        ''' <summary>A text starting with "=" becomes each cell's formula; any other text its value.</summary>
        Public WriteOnly Property Formula As String
            Set(value As String)
                If Not value.StartsWith("=") Then
                    Value2 = value
                    Return
                End If
                For Each cell In AllCells()
                    ' Every cell gets the same formula text. Excel shifts relative references for
                    ' each cell when one formula is set on several cells, so =B1 set on A1:A2
                    ' gives =B2 in A2 there but =B1 in both cells here.
                    cell.SetCellFormula(value.Substring(1))
                Next
            End Set
        End Property

        ''' <summary>
        ''' One cell's value, or for several cells a 2-D array indexed from (1, 1). Setting a 2-D array
        ''' fills the cells from the top left; any other value goes into every cell.
        ''' </summary>
        Public Property Value2 As Object
            Get
                If Address.NumberOfCells = 1 Then Return ValueOf(Address.FirstRow, Address.FirstColumn)
                Dim values As Array = Array.CreateInstance(GetType(Object), {Address.LastRow - Address.FirstRow + 1, Address.LastColumn - Address.FirstColumn + 1}, {1, 1})
                For r As Integer = Address.FirstRow To Address.LastRow
                    For c As Integer = Address.FirstColumn To Address.LastColumn
                        values.SetValue(ValueOf(r, c), r - Address.FirstRow + 1, c - Address.FirstColumn + 1)
                    Next
                Next
                Return values
            End Get
            Set(value As Object)
                Dim values As Array = TryCast(value, Array)
                ' A one-dimensional array also takes this branch, and each cell gets the array's
                ' ToString text. Excel spreads a 1-D array along a row instead.
                If values Is Nothing OrElse values.Rank <> 2 Then
                    For Each cell In AllCells()
                        SetValue(cell, value)
                    Next
                    Return
                End If
                ' When the array is smaller than the range, the cells beyond it keep their old
                ' values here, whereas Excel fills them with #N/A.
                For i As Integer = 0 To Math.Min(values.GetLength(0), Address.LastRow - Address.FirstRow + 1) - 1
                    For j As Integer = 0 To Math.Min(values.GetLength(1), Address.LastColumn - Address.FirstColumn + 1) - 1
                        SetValue(GetCell(Address.FirstRow + i, Address.FirstColumn + j), values.GetValue(values.GetLowerBound(0) + i, values.GetLowerBound(1) + j))
                    Next
                Next
            End Set
        End Property

        Private Shared Sub SetValue(cell As ICell, value As Object)
            If value Is Nothing OrElse TypeOf value Is DBNull Then
                cell.SetBlank()
            ElseIf TypeOf value Is Boolean Then
                cell.SetCellValue(CBool(value))
            ElseIf TypeOf value IsNot String AndAlso IsNumeric(value) Then
                cell.SetCellValue(CDbl(value))
            Else
                cell.SetCellValue(value.ToString())
            End If
        End Sub

        Private Function ValueOf(row As Integer, column As Integer) As Object
            Dim cell As ICell = sheet.GetRow(row)?.GetCell(column)
            If cell Is Nothing Then Return Nothing
            Dim type As CellType = cell.CellType
            If type = CellType.Formula Then
                Dim value As CellValue = sheet.Workbook.GetCreationHelper().CreateFormulaEvaluator().Evaluate(cell)
                Select Case value.CellType
                    Case CellType.Numeric : Return value.NumberValue
                    Case CellType.Boolean : Return value.BooleanValue
                    Case Else : Return value.StringValue
                End Select
            End If
            Select Case type
                Case CellType.Numeric : Return cell.NumericCellValue
                Case CellType.String : Return cell.StringCellValue
                Case CellType.Boolean : Return cell.BooleanCellValue
                Case Else : Return Nothing
            End Select
        End Function

        ''' <summary>The top left cell's value as its number format shows it.</summary>
        Public ReadOnly Property Text As String
            Get
                Dim cell As ICell = sheet.GetRow(Address.FirstRow)?.GetCell(Address.FirstColumn)
                If cell Is Nothing Then Return ""
                Return New DataFormatter().FormatCellValue(cell, sheet.Workbook.GetCreationHelper().CreateFormulaEvaluator())
            End Get
        End Property

        ''' <summary>Inserts as many blank rows as the range has, above its first row.</summary>
        Public Sub Insert(shift As XlInsertShiftDirection)
            If Address.FirstRow <= sheet.LastRowNum Then sheet.ShiftRows(Address.FirstRow, sheet.LastRowNum, Address.LastRow - Address.FirstRow + 1)
        End Sub

        ''' <summary>Removes the range's rows; the rows below move up.</summary>
        Public Sub Delete(shift As XlDeleteShiftDirection)
            Dim count As Integer = Address.LastRow - Address.FirstRow + 1
            For r As Integer = Address.FirstRow To Math.Min(Address.LastRow, sheet.LastRowNum)
                If sheet.GetRow(r) IsNot Nothing Then sheet.RemoveRow(sheet.GetRow(r))
            Next
            If Address.LastRow < sheet.LastRowNum Then sheet.ShiftRows(Address.LastRow + 1, sheet.LastRowNum, -count)
        End Sub

        ''' <summary>Copies the cells' values, formulas and styles to the block that starts at destination.</summary>
        Public Sub Copy(destination As Range)
            For r As Integer = Address.FirstRow To Address.LastRow
                For c As Integer = Address.FirstColumn To Address.LastColumn
                    Dim source As ICell = sheet.GetRow(r)?.GetCell(c)
                    ' Empty source cells are skipped, so the matching destination cells keep their
                    ' contents, whereas Excel's Copy clears them.
                    If source Is Nothing Then Continue For
                    Dim target As ICell = destination.GetCell(destination.Address.FirstRow + r - Address.FirstRow, destination.Address.FirstColumn + c - Address.FirstColumn)
                    target.CellStyle = source.CellStyle
                    Select Case source.CellType
                        ' The formula text is copied unchanged, whereas Excel shifts its relative
                        ' references by the distance copied.
                        Case CellType.Formula : target.SetCellFormula(source.CellFormula)
                        Case CellType.Numeric : target.SetCellValue(source.NumericCellValue)
                        Case CellType.String : target.SetCellValue(source.StringCellValue)
                        Case CellType.Boolean : target.SetCellValue(source.BooleanCellValue)
                        Case Else : target.SetBlank()
                    End Select
                Next
            Next
        End Sub

        ''' <summary>Fits the widths of the used columns, or the heights of the rows, to their contents.</summary>
        Public Sub AutoFit()
            For r As Integer = Address.FirstRow To Math.Min(Address.LastRow, sheet.LastRowNum)
                Dim row As IRow = sheet.GetRow(r)
                If row Is Nothing Then Continue For
                If isColumns Then
                    For c As Integer = 0 To row.LastCellNum - 1
                        sheet.AutoSizeColumn(c)
                    Next
                Else
                    row.Height = -1
                End If
            Next
        End Sub

        Friend Sub SetBorder(index As XlBordersIndex, style As BorderStyle)
            For r As Integer = Address.FirstRow To Address.LastRow
                For c As Integer = Address.FirstColumn To Address.LastColumn
                    Dim side As String = Nothing
                    Select Case index
                        Case XlBordersIndex.xlEdgeTop : If r = Address.FirstRow Then side = CellUtil.BORDER_TOP
                        Case XlBordersIndex.xlEdgeBottom : If r = Address.LastRow Then side = CellUtil.BORDER_BOTTOM
                        Case XlBordersIndex.xlEdgeLeft : If c = Address.FirstColumn Then side = CellUtil.BORDER_LEFT
                        Case XlBordersIndex.xlEdgeRight : If c = Address.LastColumn Then side = CellUtil.BORDER_RIGHT
                        Case XlBordersIndex.xlInsideHorizontal : If r < Address.LastRow Then side = CellUtil.BORDER_BOTTOM
                        Case XlBordersIndex.xlInsideVertical : If c < Address.LastColumn Then side = CellUtil.BORDER_RIGHT
                    End Select
                    If side IsNot Nothing Then CellUtil.SetCellStyleProperty(GetCell(r, c), side, style)
                Next
            Next
        End Sub
    End Class

    ''' <summary>A range is always one block here.</summary>
    Public Class Areas
        Public ReadOnly Property Count As Integer = 1
    End Class

    Public Class Borders
        Private ReadOnly range As Range

        Friend Sub New(range As Range)
            Me.range = range
        End Sub

        Default Public ReadOnly Property Item(index As XlBordersIndex) As Border
            Get
                Return New Border(range, index)
            End Get
        End Property
    End Class

    ''' <summary>One edge (or the inner lines) of a range, drawn as cell borders.</summary>
    Public Class Border
        Private ReadOnly range As Range
        Private ReadOnly index As XlBordersIndex

        Friend Sub New(range As Range, index As XlBordersIndex)
            Me.range = range
            Me.index = index
        End Sub

        Public WriteOnly Property LineStyle As XlLineStyle
            Set(value As XlLineStyle)
                range.SetBorder(index, If(value = XlLineStyle.xlDouble, BorderStyle.Double, BorderStyle.Thin))
            End Set
        End Property

        Public WriteOnly Property Weight As XlBorderWeight
            Set(value As XlBorderWeight)
                Select Case value
                    Case XlBorderWeight.xlHairline : range.SetBorder(index, BorderStyle.Hair)
                    Case XlBorderWeight.xlMedium : range.SetBorder(index, BorderStyle.Medium)
                    Case XlBorderWeight.xlThick : range.SetBorder(index, BorderStyle.Thick)
                    Case Else : range.SetBorder(index, BorderStyle.Thin)
                End Select
            End Set
        End Property
    End Class

    ''' <summary>The sheet's charts. They are not drawn here, and what is set on them has no effect.</summary>
    Public Class ChartObjects
        Public Function Item(index As Integer) As ChartObject
            Return New ChartObject
        End Function
    End Class

    Public Class ChartObject
        Public ReadOnly Property Chart As New Chart
    End Class

    Public Class Chart
        Public Function SeriesCollection(index As Integer) As Series
            Return New Series
        End Function
    End Class

    Public Class Series
        Public Property Values As Object
    End Class

End Namespace
