' Holds one project's id, name, remark, parent number, sort order and timestamps, plus four
' display texts and a list of Hashtable rows keyed by ResourceStrings.qjg strings. The constructor
' sets defaults and seeds five rows. BuildRowSummary and BuildValueList join values from whatever
' rows Rows holds at call time, and Describe prints the scalar fields one per line.
Imports Localization

Namespace App.Models
Friend Class ProjectRecord
    Public HeaderText As Object
    Public FooterText As Object
    Public StatusText As Object
    Public SummaryText As Object
    ''' <summary>
    ''' The builders call ToString on looked-up values, so a row missing a key they read yields
    ''' Nothing and throws NullReferenceException.
    ''' </summary>
    Public Rows As List(Of Hashtable)
    ''' <summary>
    ''' Scratch reference reused while seeding; afterwards it still points at the last seeded row.
    ''' </summary>
    Private _currentRow As Hashtable
    Private _projectId As Long
    Private _projectName As Object
    Private _remark As Object
    Private _parentNumber As Long
    Private _sortOrder As Long
    Private _createdTime As Date
    Private _modifiedTime As Date

    Public Sub New()
        MyBase.New()
        HeaderText = ResourceStrings.qjg(27886)
        FooterText = ResourceStrings.qjg(15102)
        StatusText = ResourceStrings.qjg(15200)
        SummaryText = ResourceStrings.qjg(15240)
        Rows = New List(Of Hashtable)
        _projectId = 0
        _projectName = ""
        _remark = ""
        _parentNumber = 0
        _sortOrder = 0
        ' Formatting Now and parsing it back with CDate keeps only what the format string
        ' preserves; unparseable text makes construction throw. The two separate Now calls may
        ' differ if the clock moves between them.
        _createdTime = CDate(Format(Now, ResourceStrings.qjg(1838)))
        _modifiedTime = CDate(Format(Now, ResourceStrings.qjg(1838)))
        ' Hashtable.Add throws on a duplicate key, so the five keys must stay distinct. Every seed
        ' row stores the same value under the key BuildRowSummary compares, so all five pass its
        ' filter.
        _currentRow = New Hashtable
        _currentRow.Add(ResourceStrings.qjg(3318), ResourceStrings.qjg(5090))
        _currentRow.Add(ResourceStrings.qjg(3310), ResourceStrings.qjg(5090))
        _currentRow.Add(ResourceStrings.qjg(3326), ResourceStrings.qjg(3334))
        _currentRow.Add(ResourceStrings.qjg(5098), ResourceStrings.qjg(5108))
        _currentRow.Add(ResourceStrings.qjg(5114), ResourceStrings.qjg(5108))
        Rows.Add(_currentRow)
        _currentRow = New Hashtable
        _currentRow.Add(ResourceStrings.qjg(3318), ResourceStrings.qjg(4414))
        _currentRow.Add(ResourceStrings.qjg(3310), ResourceStrings.qjg(2744))
        _currentRow.Add(ResourceStrings.qjg(3326), ResourceStrings.qjg(6520))
        _currentRow.Add(ResourceStrings.qjg(5098), ResourceStrings.qjg(5108))
        _currentRow.Add(ResourceStrings.qjg(5114), ResourceStrings.qjg(5148))
        Rows.Add(_currentRow)
        _currentRow = New Hashtable
        _currentRow.Add(ResourceStrings.qjg(3318), ResourceStrings.qjg(4468))
        _currentRow.Add(ResourceStrings.qjg(3310), ResourceStrings.qjg(5186))
        _currentRow.Add(ResourceStrings.qjg(3326), ResourceStrings.qjg(5194))
        _currentRow.Add(ResourceStrings.qjg(5098), ResourceStrings.qjg(5108))
        _currentRow.Add(ResourceStrings.qjg(5114), ResourceStrings.qjg(5148))
        Rows.Add(_currentRow)
        _currentRow = New Hashtable
        _currentRow.Add(ResourceStrings.qjg(3318), ResourceStrings.qjg(15406))
        _currentRow.Add(ResourceStrings.qjg(3310), ResourceStrings.qjg(15438))
        _currentRow.Add(ResourceStrings.qjg(3326), ResourceStrings.qjg(3334))
        _currentRow.Add(ResourceStrings.qjg(5098), ResourceStrings.qjg(5108))
        _currentRow.Add(ResourceStrings.qjg(5114), ResourceStrings.qjg(5148))
        Rows.Add(_currentRow)
        _currentRow = New Hashtable
        _currentRow.Add(ResourceStrings.qjg(3318), ResourceStrings.qjg(15450))
        _currentRow.Add(ResourceStrings.qjg(3310), ResourceStrings.qjg(15464))
        _currentRow.Add(ResourceStrings.qjg(3326), ResourceStrings.qjg(3334))
        _currentRow.Add(ResourceStrings.qjg(5098), ResourceStrings.qjg(5108))
        _currentRow.Add(ResourceStrings.qjg(5114), ResourceStrings.qjg(5148))
        Rows.Add(_currentRow)
    End Sub

    ''' <summary>
    ''' Keeps rows whose compared key equals a fixed string and joins their first and second values,
    ''' with one separator inside each pair and another between pairs. Example: matching (A, x) and
    ''' (C, z) around a non-matching (B, y) give A, pair separator, x, row separator, C, pair
    ''' separator, z. With no rows or no matches the result is empty.
    ''' </summary>
    Public Function BuildRowSummary() As String
        Dim result As String = ""
        ' Looping over a ToArray copy fixes the set of rows at the start of the call.
        For Each row As Hashtable In Rows.ToArray()
            If row(ResourceStrings.qjg(5098)).ToString = ResourceStrings.qjg(5108) Then
                If result.Length > 0 Then
                    result = result & ResourceStrings.qjg(5240) & row(ResourceStrings.qjg(3318)).ToString & ResourceStrings.qjg(5246) & row(ResourceStrings.qjg(3310)).ToString
                Else
                    result = row(ResourceStrings.qjg(3318)).ToString & ResourceStrings.qjg(5246) & row(ResourceStrings.qjg(3310)).ToString
                End If
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Joins the first value of every row, unfiltered. A leading empty value leaves result empty,
    ''' so the next value gets no separator before it.
    ''' </summary>
    Public Function BuildValueList() As String
        Dim result As String = ""
        For Each row As Hashtable In Rows.ToArray()
            If result.Length > 0 Then
                result = result & ResourceStrings.qjg(5240) & row(ResourceStrings.qjg(3318)).ToString
            Else
                result = row(ResourceStrings.qjg(3318)).ToString
            End If
        Next
        Return result
    End Function

    Public Property ProjectId() As Long
        Get
            Return _projectId
        End Get
        Set(ByVal value As Long)
            _projectId = value
        End Set
    End Property

    ''' <summary>
    ''' The backing field is Object and is read through CStr. Nothing set here reads back as
    ''' Nothing, and Describe then throws on its ToString; Remark behaves the same.
    ''' </summary>
    Public Property XiangMuMingCheng() As String
        Get
            Return CStr(_projectName)
        End Get
        Set(ByVal value As String)
            _projectName = value
        End Set
    End Property

    Public Property Remark() As String
        Get
            Return CStr(_remark)
        End Get
        Set(ByVal value As String)
            _remark = value
        End Set
    End Property

    Public Property ShangJiBianHao() As Long
        Get
            Return _parentNumber
        End Get
        Set(ByVal value As Long)
            _parentNumber = value
        End Set
    End Property

    Public Property SortOrder() As Long
        Get
            Return _sortOrder
        End Get
        Set(ByVal value As Long)
            _sortOrder = value
        End Set
    End Property

    ''' <summary>
    ''' Five label-value lines, each ending in Environment.NewLine, including the last.
    ''' </summary>
    Public Function Describe() As String
        Return ResourceStrings.qjg(5258) & ProjectId.ToString & Environment.NewLine & ResourceStrings.qjg(1702) & XiangMuMingCheng.ToString & Environment.NewLine & ResourceStrings.qjg(1816) & Remark.ToString & Environment.NewLine & ResourceStrings.qjg(15472) & ShangJiBianHao.ToString & Environment.NewLine & ResourceStrings.qjg(15486) & SortOrder.ToString & Environment.NewLine
    End Function

    Public Function GetCreatedTime() As Date
        Return _createdTime
    End Function

    ''' <summary>
    ''' Stores the value as given, with no check against the modified time and none of the
    ''' constructor's format truncation.
    ''' </summary>
    Public Sub SetCreatedTime(ByVal d As Date)
        _createdTime = d
    End Sub

    Public Function GetModifiedTime() As Date
        Return _modifiedTime
    End Function

    Public Sub SetModifiedTime(ByVal d As Date)
        _modifiedTime = d
    End Sub
End Class
End Namespace
