' Holds one project record: five scalar properties, two timestamps, four labels read from
' ResourceStrings, and Rows, a list of Hashtables that all use the same five keys. The constructor
' calls the shared Initialize first, sets defaults, and seeds five rows. Describe turns the scalar
' properties into multi-line text. BuildRowText and BuildDetailText walk Rows and join values from
' each row into one string. The shared helpers wrap casts, formatting and concatenation, so an
' argument of the wrong type fails with InvalidCastException at the DirectCast.
Imports Localization
Imports Bootstrap2

Namespace ProjectData
Partial Class ProjectRecord
    Public Code As Object, Title As Object, Category As Object, Manager As Object
    ''' <summary>
    ''' Every row is read by key through GetValue, so a row that lacks a key the builders ask for
    ''' gives Nothing, and the .ToString that follows throws NullReferenceException.
    ''' </summary>
    Public Rows As List(Of Hashtable)
    ''' <summary>
    ''' Used only as a scratch row while the constructor runs; a new Hashtable is made before each
    ''' row, so every Rows entry is a separate table.
    ''' </summary>
    Private currentRow As Hashtable
    Private createdAt, updatedAt As Date
    Sub New()
        ' Initialize runs before any ResourceStrings lookup or field set-up below.
        Initialize() : pvl(Me)
        Code = ResourceStrings.qjg(27898)
        Title = ResourceStrings.qjg(15102)
        Category = ResourceStrings.qjg(15200)
        Manager = ResourceStrings.qjg(15240)
        Rows = New List(Of Hashtable)
        ID = 0 : XiangMuMingCheng = "" : Remarks = "" : ShangJiBianHao = 0 : SortOrder = 0
        ' The value goes through Format and then CDate, so createdAt keeps only what the format
        ' pattern writes out, and the parse follows the current culture; text that does not parse
        ' makes CDate throw.
        createdAt = ParseDate(FormatValue(CurrentTime(), ResourceStrings.qjg(1838))) '要转换为Date对象
        ' Now() is read a second time, so updatedAt can differ slightly from createdAt.
        updatedAt = ParseDate(FormatValue(CurrentTime(), ResourceStrings.qjg(1838)))
        currentRow = New Hashtable
        ' AddEntry uses Hashtable.Add, so the five keys in one row must be distinct or it throws
        ' ArgumentException.
        AddEntry(currentRow, ResourceStrings.qjg(3318), ResourceStrings.qjg(5090)) : AddEntry(currentRow, ResourceStrings.qjg(3310), ResourceStrings.qjg(5090)) : AddEntry(currentRow, ResourceStrings.qjg(3326), ResourceStrings.qjg(3334)) : AddEntry(currentRow, ResourceStrings.qjg(5098), ResourceStrings.qjg(5108)) : AddEntry(currentRow, ResourceStrings.qjg(5114), ResourceStrings.qjg(5108))
        Rows.Add(currentRow)
        currentRow = New Hashtable
        AddEntry(currentRow, ResourceStrings.qjg(3318), ResourceStrings.qjg(4414)) : AddEntry(currentRow, ResourceStrings.qjg(3310), ResourceStrings.qjg(2744)) : AddEntry(currentRow, ResourceStrings.qjg(3326), ResourceStrings.qjg(6520)) : AddEntry(currentRow, ResourceStrings.qjg(5098), ResourceStrings.qjg(5108)) : AddEntry(currentRow, ResourceStrings.qjg(5114), ResourceStrings.qjg(5148))
        Rows.Add(currentRow)
        currentRow = New Hashtable
        AddEntry(currentRow, ResourceStrings.qjg(3318), ResourceStrings.qjg(4468)) : AddEntry(currentRow, ResourceStrings.qjg(3310), ResourceStrings.qjg(5186)) : AddEntry(currentRow, ResourceStrings.qjg(3326), ResourceStrings.qjg(5194)) : AddEntry(currentRow, ResourceStrings.qjg(5098), ResourceStrings.qjg(5108)) : AddEntry(currentRow, ResourceStrings.qjg(5114), ResourceStrings.qjg(5148))
        Rows.Add(currentRow)
        currentRow = New Hashtable
        AddEntry(currentRow, ResourceStrings.qjg(3318), ResourceStrings.qjg(15406)) : AddEntry(currentRow, ResourceStrings.qjg(3310), ResourceStrings.qjg(15438)) : AddEntry(currentRow, ResourceStrings.qjg(3326), ResourceStrings.qjg(3334)) : AddEntry(currentRow, ResourceStrings.qjg(5098), ResourceStrings.qjg(5108)) : AddEntry(currentRow, ResourceStrings.qjg(5114), ResourceStrings.qjg(5148))
        Rows.Add(currentRow)
        currentRow = New Hashtable
        AddEntry(currentRow, ResourceStrings.qjg(3318), ResourceStrings.qjg(15450)) : AddEntry(currentRow, ResourceStrings.qjg(3310), ResourceStrings.qjg(15464)) : AddEntry(currentRow, ResourceStrings.qjg(3326), ResourceStrings.qjg(3334)) : AddEntry(currentRow, ResourceStrings.qjg(5098), ResourceStrings.qjg(5108)) : AddEntry(currentRow, ResourceStrings.qjg(5114), ResourceStrings.qjg(5148))
        Rows.Add(currentRow)
    End Sub

    Public Property ID As Long
    Public Property XiangMuMingCheng As String
    Public Property Remarks As String
    Public Property ShangJiBianHao As Long
    Public Property SortOrder As Long

    ''' <summary>
    ''' The timestamps are reached only through these Get/Set methods, and the setters store any
    ''' Date without a check.
    ''' </summary>
    Public Function GetCreatedAt() As Date
        Return createdAt
    End Function
    Public Sub SetCreatedAt(ByVal d As Date)
        createdAt = d
    End Sub
    Public Function GetUpdatedAt() As Date
        Return updatedAt
    End Function
    Public Sub SetUpdatedAt(ByVal d As Date)
        updatedAt = d
    End Sub

    Friend Shared Sub Initialize()
        AppStartup.qlq()
    End Sub
    Friend Shared Function CurrentTime() As Date
        Return Now()
    End Function
    Friend Shared Function FormatValue(ByVal w As Object, ByVal w0 As Object) As Object
        Return Format(w, CStr(w0))
    End Function
    ''' <summary>
    ''' CStr then CDate: Nothing becomes an empty string, which CDate cannot parse.
    ''' </summary>
    Friend Shared Function ParseDate(ByVal w As Object) As Date
        Return CDate(CStr(w))
    End Function
    Friend Shared Sub AddEntry(ByVal w As Object, w0 As Object, w1 As Object)
        DirectCast(w, Hashtable).Add(w0, w1)
    End Sub
    Friend Shared Function AlwaysTrue() As Boolean
        Return True
    End Function
    Friend Shared Function AlwaysFalse() As Boolean
        Return False
    End Function
    ''' <summary>
    ''' ToArray copies the list, so the loops walk a snapshot of Rows taken at the start.
    ''' </summary>
    Friend Shared Function ToHashtableArray(ByVal w As Object) As Object
        Return DirectCast(w, List(Of Hashtable)).ToArray
    End Function
    Friend Shared Function GetValue(ByVal w As Object, w0 As Object) As Object
        Return DirectCast(w, Hashtable).Item(w0)
    End Function
    ''' <summary>
    ''' w1 True compares as text, ignoring case; False compares as binary, so "A" and "a" are
    ''' unequal. A result of 0 means equal.
    ''' </summary>
    Friend Shared Function CompareText(ByVal w As Object, w0 As Object, w1 As Boolean) As Integer
        Return StrComp(DirectCast(w, String), DirectCast(w0, String), If(w1, CompareMethod.Text, CompareMethod.Binary))
    End Function
    Friend Shared Function GetLength(ByVal w As Object) As Integer
        Return DirectCast(w, String).Length
    End Function
    ''' <summary>
    ''' Null elements in the array are treated as empty strings.
    ''' </summary>
    Friend Shared Function ConcatAll(ByVal w As Object) As Object
        Return String.Concat(DirectCast(w, String()))
    End Function

    Friend Shared Function ConcatThree(ByVal w As Object, w0 As Object, w1 As Object) As Object
        Return String.Concat(DirectCast(w, String), DirectCast(w0, String), DirectCast(w1, String))
    End Function

    Friend Shared Function GetNewLine() As Object
        Return Environment.NewLine
    End Function
    Friend Shared Function ToText(ByVal w As Object) As Object
        Return DirectCast(w, String).ToString
    End Function

    Public Function Describe() As String
        ' Each of the five label/value pairs ends with a newline, so the result always ends in a
        ' newline.
        Return CStr(ConcatAll(New String() {ResourceStrings.qjg(5258), ID.ToString, CStr(GetNewLine()), ResourceStrings.qjg(1702), CStr(ToText(XiangMuMingCheng)), CStr(GetNewLine()), ResourceStrings.qjg(1816), CStr(ToText(Remarks)), CStr(GetNewLine()), ResourceStrings.qjg(15472), ShangJiBianHao.ToString, CStr(GetNewLine()), ResourceStrings.qjg(15486), SortOrder.ToString, CStr(GetNewLine())}))
    End Function
    Public Function BuildRowText() As String
        Dim jl As String = "", gjz As Boolean
        For Each hs As Hashtable In DirectCast(ToHashtableArray(Rows), Hashtable())
            ' The binary compare means only an exact, case-sensitive match with the qjg(5108) text
            ' selects a row.
            gjz = CompareText(GetValue(hs, ResourceStrings.qjg(5098)).ToString, ResourceStrings.qjg(5108), False) = 0
            If gjz Then
                ' The qjg(5240) separator goes only between entries. With two matching rows
                ' (k1,v1) and (k2,v2), the result is k1 + qjg(5246) + v1 + qjg(5240) + k2 +
                ' qjg(5246) + v2.
                If GetLength(jl) > 0 Then
                    jl = CStr(ConcatAll(New String() {jl, ResourceStrings.qjg(5240), GetValue(hs, ResourceStrings.qjg(3318)).ToString, ResourceStrings.qjg(5246), GetValue(hs, ResourceStrings.qjg(3310)).ToString}))
                Else
                    jl = CStr(ConcatThree(GetValue(hs, ResourceStrings.qjg(3318)).ToString, ResourceStrings.qjg(5246), GetValue(hs, ResourceStrings.qjg(3310)).ToString))
                End If
            End If
        Next
        ' With no matching rows, the result is an empty string.
        Return jl
    End Function
    Public Function BuildDetailText() As String
        Dim jl As String = ""
        ' There is no filter here: the qjg(3318) value of every row is joined by qjg(5240), so the
        ' five seeded rows give five values and four separators.
        For Each hs As Hashtable In DirectCast(ToHashtableArray(Rows), Hashtable())
            ' The length test, not a row counter, decides whether to add the separator, so if the
            ' first value is empty, the next value is added without a leading separator.
            If GetLength(jl) > 0 Then
                jl = CStr(ConcatThree(jl, ResourceStrings.qjg(5240), GetValue(hs, ResourceStrings.qjg(3318)).ToString))
            Else
                jl = GetValue(hs, ResourceStrings.qjg(3318)).ToString
            End If
        Next
        ' An empty Rows list gives an empty string.
        Return jl
    End Function

End Class
End Namespace
