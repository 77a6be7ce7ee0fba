' Stand-in for the ExcelReport template library (SheetFormatterContainer, PartFormatterBuilder,
' TableFormatterBuilder(Of T), Export), which no package registry here serves. It holds only what
' 001_AlneZoRenroDex/src/NPOIExcelHelper.vb calls and does the work with NPOI. A template cell names a
' parameter as {name}: a part parameter is filled where it stands, and the row that holds a table's
' operation parameter is repeated once per data row, each copy filled from that row's formatters.
Imports System.IO
Imports NPOI.SS.UserModel

Namespace ExcelReport

    ''' <summary>A set of parameters that fills the cells of a template sheet.</summary>
    Public MustInherit Class FormatterBuilder
        Friend MustOverride Sub Format(sheet As ISheet)

        ''' <summary>
        ''' Replaces each {name} of values in the row's text cells. A cell that holds nothing but one
        ''' parameter takes the value itself, so numbers stay numbers.
        ''' </summary>
        Friend Shared Sub FillRow(row As IRow, values As Dictionary(Of String, Object))
            If row Is Nothing Then Return
            For Each cell As ICell In row.Cells
                If cell.CellType <> CellType.String Then Continue For
                Dim text As String = cell.StringCellValue
                For Each value In values
                    Dim token As String = "{" & value.Key & "}"
                    If text = token Then
                        SetValue(cell, value.Value)
                        text = Nothing
                        Exit For
                    End If
                    text = text.Replace(token, Convert.ToString(value.Value))
                Next
                If text IsNot Nothing AndAlso text <> cell.StringCellValue Then cell.SetCellValue(text)
            Next
        End Sub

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

        Friend Shared Function HasParameter(row As IRow, name As String) As Boolean
            Return row IsNot Nothing AndAlso row.Cells.Any(Function(c) c.CellType = CellType.String AndAlso c.StringCellValue.Contains("{" & name & "}"))
        End Function
    End Class

    ''' <summary>Single parameters, each filled where it stands in the sheet.</summary>
    Public Class PartFormatterBuilder
        Inherits FormatterBuilder

        Private ReadOnly values As New Dictionary(Of String, Object)

        Public Sub AddFormatter(parameterName As String, value As Object)
            values(parameterName) = value
        End Sub

        Friend Overrides Sub Format(sheet As ISheet)
            For r As Integer = sheet.FirstRowNum To sheet.LastRowNum
                FillRow(sheet.GetRow(r), values)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' A table: the template row is the first row that holds {operationParameterName}. It is copied
    ''' once per item of the data source (the rows below move down), and each parameter of a copy takes
    ''' its formatter's result for that item. An empty source removes the template row.
    ''' </summary>
    Public Class TableFormatterBuilder(Of T)
        Inherits FormatterBuilder

        Private ReadOnly dataSource As IEnumerable(Of T)
        Private ReadOnly operationParameterName As String
        Private ReadOnly formatters As New Dictionary(Of String, Func(Of T, Object))

        Public Sub New(dataSource As IEnumerable(Of T), operationParameterName As String)
            Me.dataSource = dataSource
            Me.operationParameterName = operationParameterName
        End Sub

        Public Sub AddFormatters(formatters As Dictionary(Of String, Func(Of T, Object)))
            For Each formatter In formatters
                Me.formatters(formatter.Key) = formatter.Value
            Next
        End Sub

        Friend Overrides Sub Format(sheet As ISheet)
            Dim templateRow As Integer = -1
            For r As Integer = sheet.FirstRowNum To sheet.LastRowNum
                If HasParameter(sheet.GetRow(r), operationParameterName) Then
                    templateRow = r
                    Exit For
                End If
            Next
            If templateRow < 0 Then Throw New InvalidDataException("The template sheet has no row with {" & operationParameterName & "}.")

            Dim items As List(Of T) = dataSource.ToList()
            If items.Count = 0 Then
                sheet.RemoveRow(sheet.GetRow(templateRow))
                If templateRow < sheet.LastRowNum Then sheet.ShiftRows(templateRow + 1, sheet.LastRowNum, -1)
                Return
            End If
            ' CopyRow moves the rows at and below its target down to make room.
            For i As Integer = 1 To items.Count - 1
                sheet.CopyRow(templateRow, templateRow + i)
            Next
            For i As Integer = 0 To items.Count - 1
                Dim values As New Dictionary(Of String, Object)
                For Each formatter In formatters
                    values(formatter.Key) = formatter.Value(items(i))
                Next
                FillRow(sheet.GetRow(templateRow + i), values)
            Next
        End Sub
    End Class

    ''' <summary>The formatters for one sheet, applied in the order they were appended.</summary>
    Public Class SheetFormatterContainer
        Private ReadOnly builders As New List(Of FormatterBuilder)

        Public Sub AppendFormatterBuilder(builder As FormatterBuilder)
            builders.Add(builder)
        End Sub

        Friend Sub Format(sheet As ISheet)
            For Each builder In builders
                builder.Format(sheet)
            Next
        End Sub
    End Class

    Public Class Export
        ''' <summary>
        ''' Fills the sheet sheetName of the template workbook (.xls or .xlsx) and writes the result to
        ''' outputFile, which is returned. The template file itself is not changed.
        ''' </summary>
        Public Shared Function ToExcelWithTemplate(templateFile As String, sheetName As String, container As SheetFormatterContainer, outputFile As String) As String
            Dim workbook As IWorkbook
            Using stream As New FileStream(templateFile, FileMode.Open, FileAccess.Read)
                workbook = WorkbookFactory.Create(stream)
            End Using
            Dim sheet As ISheet = workbook.GetSheet(sheetName)
            If sheet Is Nothing Then Throw New InvalidDataException("The template has no sheet named " & sheetName & ".")
            container.Format(sheet)
            Using stream As New FileStream(outputFile, FileMode.Create, FileAccess.Write)
                workbook.Write(stream)
            End Using
            Return outputFile
        End Function
    End Class

End Namespace
