' Keeps a project record's scalar fields next to a list of five description rows that the
' constructor builds, and turns both into text. Each row is a Hashtable keyed by strings from
' Localization.ResourceStrings.qjg. BuildDisplayPath and BuildSummary walk Rows in order and join
' chosen entries with resource-string separators, and ToDisplayString labels the scalar fields.
' The keys the constructor adds must match the keys the builders read. The two timestamps have no
' properties and are reached only through Get/Set method pairs.
Namespace Projects
Class ProjectRecord

    ''' <summary>
    ''' Four captions, set once in the constructor and typed as Object, so callers can swap in any
    ''' value.
    ''' </summary>
    Public TitleText, HeaderText, FooterText, SubtitleText As Object
    ''' <summary>
    ''' Public and mutable. Both builders expect every row to carry the keys added in the
    ''' constructor.
    ''' </summary>
    Public Rows As List(Of Hashtable)
    ''' <summary>
    ''' Scratch reference reused while rows are built. After the constructor it still points at the
    ''' last row in Rows, so changing it changes that row.
    ''' </summary>
    Private _row As Hashtable
    Private _ID As Int64
    Private _XiangMuMingCheng As String
    Private _Remark As String
    Private _ShangJiBianHao As Int64
    Private _SortOrder As Int64
    Private _CreatedTime As DateTime
    Private _ModifiedTime As DateTime

    Sub New()
        TitleText = Localization.ResourceStrings.qjg(14946)
        HeaderText = Localization.ResourceStrings.qjg(15102)
        FooterText = Localization.ResourceStrings.qjg(15200)
        SubtitleText = Localization.ResourceStrings.qjg(15240)
        Rows = New List(Of Hashtable)
        _ID = 0
        _XiangMuMingCheng = ""
        _Remark = ""
        _ShangJiBianHao = 0
        _SortOrder = 0
        ' Now is formatted with a resource pattern and parsed back by CDate under the current
        ' culture, so the stored time keeps only the precision that pattern keeps. The two fields
        ' read Now separately and may differ.
        _CreatedTime = CDate(Format(Now, Localization.ResourceStrings.qjg(1838)))
        _ModifiedTime = CDate(Format(Now, Localization.ResourceStrings.qjg(1838)))

        ' Each block adds the same five keys with different values. All five rows store qjg(5108)
        ' under qjg(5098), so every row passes BuildDisplayPath's filter until that value is
        ' changed.
        _row = New Hashtable
        _row.Add(Localization.ResourceStrings.qjg(3318), Localization.ResourceStrings.qjg(5090))
        _row.Add(Localization.ResourceStrings.qjg(3310), Localization.ResourceStrings.qjg(5090))
        _row.Add(Localization.ResourceStrings.qjg(3326), Localization.ResourceStrings.qjg(3334))
        _row.Add(Localization.ResourceStrings.qjg(5098), Localization.ResourceStrings.qjg(5108))
        _row.Add(Localization.ResourceStrings.qjg(5114), Localization.ResourceStrings.qjg(5108))
        Rows.Add(_row)

        _row = New Hashtable
        _row.Add(Localization.ResourceStrings.qjg(3318), Localization.ResourceStrings.qjg(4414))
        _row.Add(Localization.ResourceStrings.qjg(3310), Localization.ResourceStrings.qjg(2744))
        _row.Add(Localization.ResourceStrings.qjg(3326), Localization.ResourceStrings.qjg(6520))
        _row.Add(Localization.ResourceStrings.qjg(5098), Localization.ResourceStrings.qjg(5108))
        _row.Add(Localization.ResourceStrings.qjg(5114), Localization.ResourceStrings.qjg(5148))
        Rows.Add(_row)

        _row = New Hashtable
        _row.Add(Localization.ResourceStrings.qjg(3318), Localization.ResourceStrings.qjg(4468))
        _row.Add(Localization.ResourceStrings.qjg(3310), Localization.ResourceStrings.qjg(5186))
        _row.Add(Localization.ResourceStrings.qjg(3326), Localization.ResourceStrings.qjg(5194))
        _row.Add(Localization.ResourceStrings.qjg(5098), Localization.ResourceStrings.qjg(5108))
        _row.Add(Localization.ResourceStrings.qjg(5114), Localization.ResourceStrings.qjg(5148))
        Rows.Add(_row)

        _row = New Hashtable
        _row.Add(Localization.ResourceStrings.qjg(3318), Localization.ResourceStrings.qjg(15406))
        _row.Add(Localization.ResourceStrings.qjg(3310), Localization.ResourceStrings.qjg(15438))
        _row.Add(Localization.ResourceStrings.qjg(3326), Localization.ResourceStrings.qjg(3334))
        _row.Add(Localization.ResourceStrings.qjg(5098), Localization.ResourceStrings.qjg(5108))
        _row.Add(Localization.ResourceStrings.qjg(5114), Localization.ResourceStrings.qjg(5148))
        Rows.Add(_row)

        _row = New Hashtable
        _row.Add(Localization.ResourceStrings.qjg(3318), Localization.ResourceStrings.qjg(15450))
        _row.Add(Localization.ResourceStrings.qjg(3310), Localization.ResourceStrings.qjg(15464))
        _row.Add(Localization.ResourceStrings.qjg(3326), Localization.ResourceStrings.qjg(3334))
        _row.Add(Localization.ResourceStrings.qjg(5098), Localization.ResourceStrings.qjg(5108))
        _row.Add(Localization.ResourceStrings.qjg(5114), Localization.ResourceStrings.qjg(5148))
        Rows.Add(_row)

    End Sub
    ''' <summary>
    ''' Joins only the rows whose qjg(5098) entry equals qjg(5108). Each such row gives its
    ''' qjg(3318) value, then qjg(5246), then its qjg(3310) value, and entries are joined by
    ''' qjg(5240). With no matching rows it returns an empty string.
    ''' </summary>
    Public Function BuildDisplayPath() As String
        Dim s As String
        Dim a() As Hashtable
        Dim i As Integer
        Dim matched As Boolean
        Dim hasText As Boolean
        Dim pp As Hashtable
        s = ""
        a = Rows.ToArray
        For i = 0 To a.Length - 1
            pp = a(i)
            ' A row missing this key yields Nothing from Item, and ToString then throws a
            ' NullReferenceException.
            matched = (pp.Item(Localization.ResourceStrings.qjg(5098)).ToString = Localization.ResourceStrings.qjg(5108))
            If matched Then
                ' The separator goes only between entries. With three matches it appears twice,
                ' and the output never begins with it.
                hasText = s.Length > 0
                If hasText Then
                    s = s & Localization.ResourceStrings.qjg(5240) & pp.Item(Localization.ResourceStrings.qjg(3318)).ToString & Localization.ResourceStrings.qjg(5246) & pp.Item(Localization.ResourceStrings.qjg(3310)).ToString
                Else
                    s = pp.Item(Localization.ResourceStrings.qjg(3318)).ToString & Localization.ResourceStrings.qjg(5246) & pp.Item(Localization.ResourceStrings.qjg(3310)).ToString
                End If
            End If
        Next
        Return s

    End Function
    ''' <summary>
    ''' Like BuildDisplayPath, but it has no filter and takes only the qjg(3318) value of each row.
    ''' With the five default rows that gives five values and four qjg(5240) separators.
    ''' </summary>
    Public Function BuildSummary() As String
        Dim s As String
        Dim a() As Hashtable
        Dim i As Integer
        Dim hasText As Boolean
        Dim pp As Hashtable
        s = ""
        a = Rows.ToArray
        For i = 0 To a.Length - 1
            pp = a(i)
            hasText = s.Length > 0
            If hasText Then
                s = s & Localization.ResourceStrings.qjg(5240) & pp.Item(Localization.ResourceStrings.qjg(3318)).ToString
            Else
                s = pp.Item(Localization.ResourceStrings.qjg(3318)).ToString
            End If
        Next
        Return s

    End Function
    Public Property ID As Int64
        Get
            Return _ID
        End Get
        Set(value As Int64)
            _ID = value
        End Set
    End Property
    Public Property XiangMuMingCheng As String
        Get
            Return _XiangMuMingCheng
        End Get
        Set(value As String)
            _XiangMuMingCheng = value
        End Set
    End Property
    Public Property Remark As String
        Get
            Return _Remark
        End Get
        Set(value As String)
            _Remark = value
        End Set
    End Property
    Public Property ShangJiBianHao As Int64
        Get
            Return _ShangJiBianHao
        End Get
        Set(value As Int64)
            _ShangJiBianHao = value
        End Set
    End Property
    Public Property SortOrder As Int64
        Get
            Return _SortOrder
        End Get
        Set(value As Int64)
            _SortOrder = value
        End Set
    End Property
    ''' <summary>
    ''' Builds five label/value lines in a fixed order, each ending with Environment.NewLine, so the
    ''' text ends in a newline. The timestamps are left out. A string property set to Nothing makes
    ''' its ToString call throw.
    ''' </summary>
    Public Function ToDisplayString() As String
        Return Localization.ResourceStrings.qjg(5258) & ID.ToString & Environment.NewLine &
            Localization.ResourceStrings.qjg(1702) & XiangMuMingCheng.ToString & Environment.NewLine &
            Localization.ResourceStrings.qjg(1816) & Remark.ToString & Environment.NewLine &
            Localization.ResourceStrings.qjg(15472) & ShangJiBianHao.ToString & Environment.NewLine &
            Localization.ResourceStrings.qjg(15486) & SortOrder.ToString & Environment.NewLine
    End Function
    ''' <summary>
    ''' The timestamps use plain accessor methods, not properties, so they have no part in
    ''' ToDisplayString or the builders.
    ''' </summary>
    Public Function GetCreatedTime() As DateTime
        Return _CreatedTime
    End Function
    Public Sub SetCreatedTime(d As DateTime)
        _CreatedTime = d
    End Sub
    Public Function GetModifiedTime() As DateTime
        Return _ModifiedTime
    End Function
    Public Sub SetModifiedTime(d As DateTime)
        _ModifiedTime = d
    End Sub
End Class
End Namespace
