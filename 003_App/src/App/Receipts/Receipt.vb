' A receipt record whose captions, row keys and row values are all texts looked up by number
' through ResourceStrings.GetText. The constructor fills Rows with six hashtables that share the
' same five keys. FormatRows and JoinRowValues each turn those rows into one string, and
' BuildReceiptText lists the scalar properties one per line. The stamp and modified dates are
' reached only through their Get and Set methods.
Imports Localization

Namespace App.Receipts
    Class Receipt
        Public Heading = ResourceStrings.GetText(4798)
        Public Subheading = ResourceStrings.GetText(4812)
        Public Notes = ResourceStrings.GetText(4890)
        Public Footer = ResourceStrings.GetText(4934)
        ''' <summary>
        ''' Each row is read by key with ToString, so a row added later without key 3318 (or without
        ''' 3310 or 5098 for FormatRows) makes those methods throw NullReferenceException, because a
        ''' missing Hashtable key yields Nothing.
        ''' </summary>
        Public Rows As List(Of Hashtable) = New List(Of Hashtable)
        ''' <summary>
        ''' This is scratch storage for the constructor. A new table is made before each row so that
        ''' rows never share an instance, and after construction it still points at the sixth row.
        ''' </summary>
        Private _hashtable As Hashtable
        Public Property ID As Long = 0
        Public Property BianHao As Long = 0
        ''' <summary>
        ''' Now is printed with the pattern from text 1838 and parsed back with CDate, so only what
        ''' that pattern prints survives. If CDate cannot read the result, construction throws
        ''' InvalidCastException.
        ''' </summary>
        Public Property [Date] As Date = CDate(Format(Now(), ResourceStrings.GetText(1838)))
        Public Property Amount As Decimal = 0
        Public Property Remark As String = ""
        Public Property RemarkRtf As String = ""
        Private _stampDate As Date = CDate(Format(Now(), ResourceStrings.GetText(1838)))
        Private _modifiedDate As Date = CDate(Format(Now(), ResourceStrings.GetText(1838)))

        ''' <summary>
        ''' Hashtable.Add throws ArgumentException on a duplicate key, so the five key texts must
        ''' resolve to distinct strings. Rows 1, 3, 4 and 5 store text 5108 under key 5098, which is
        ''' the value FormatRows tests for.
        ''' </summary>
        Sub New()
            _hashtable = New Hashtable
            _hashtable.Add(ResourceStrings.GetText(3318), ResourceStrings.GetText(5090))
            _hashtable.Add(ResourceStrings.GetText(3310), ResourceStrings.GetText(5090))
            _hashtable.Add(ResourceStrings.GetText(3326), ResourceStrings.GetText(3334))
            _hashtable.Add(ResourceStrings.GetText(5098), ResourceStrings.GetText(5108))
            _hashtable.Add(ResourceStrings.GetText(5114), ResourceStrings.GetText(5108))
            Rows.Add(_hashtable)
            _hashtable = New Hashtable
            _hashtable.Add(ResourceStrings.GetText(3318), ResourceStrings.GetText(5122))
            _hashtable.Add(ResourceStrings.GetText(3310), ResourceStrings.GetText(5140))
            _hashtable.Add(ResourceStrings.GetText(3326), ResourceStrings.GetText(3334))
            _hashtable.Add(ResourceStrings.GetText(5098), ResourceStrings.GetText(5148))
            _hashtable.Add(ResourceStrings.GetText(5114), ResourceStrings.GetText(5148))
            Rows.Add(_hashtable)
            _hashtable = New Hashtable
            _hashtable.Add(ResourceStrings.GetText(3318), ResourceStrings.GetText(5154))
            _hashtable.Add(ResourceStrings.GetText(3310), ResourceStrings.GetText(3350))
            _hashtable.Add(ResourceStrings.GetText(3326), ResourceStrings.GetText(3350))
            _hashtable.Add(ResourceStrings.GetText(5098), ResourceStrings.GetText(5108))
            _hashtable.Add(ResourceStrings.GetText(5114), ResourceStrings.GetText(5148))
            Rows.Add(_hashtable)
            _hashtable = New Hashtable
            _hashtable.Add(ResourceStrings.GetText(3318), ResourceStrings.GetText(5166))
            _hashtable.Add(ResourceStrings.GetText(3310), ResourceStrings.GetText(5178))
            _hashtable.Add(ResourceStrings.GetText(3326), ResourceStrings.GetText(3342))
            _hashtable.Add(ResourceStrings.GetText(5098), ResourceStrings.GetText(5108))
            _hashtable.Add(ResourceStrings.GetText(5114), ResourceStrings.GetText(5148))
            Rows.Add(_hashtable)
            _hashtable = New Hashtable
            _hashtable.Add(ResourceStrings.GetText(3318), ResourceStrings.GetText(4468))
            _hashtable.Add(ResourceStrings.GetText(3310), ResourceStrings.GetText(5186))
            _hashtable.Add(ResourceStrings.GetText(3326), ResourceStrings.GetText(5194))
            _hashtable.Add(ResourceStrings.GetText(5098), ResourceStrings.GetText(5108))
            _hashtable.Add(ResourceStrings.GetText(5114), ResourceStrings.GetText(5148))
            Rows.Add(_hashtable)
            _hashtable = New Hashtable
            _hashtable.Add(ResourceStrings.GetText(3318), ResourceStrings.GetText(5204))
            _hashtable.Add(ResourceStrings.GetText(3310), ResourceStrings.GetText(5226))
            _hashtable.Add(ResourceStrings.GetText(3326), ResourceStrings.GetText(5194))
            _hashtable.Add(ResourceStrings.GetText(5098), ResourceStrings.GetText(5148))
            _hashtable.Add(ResourceStrings.GetText(5114), ResourceStrings.GetText(5148))
            Rows.Add(_hashtable)
        End Sub

        ''' <summary>
        ''' Only rows whose key-5098 value equals text 5108 are kept. For passing rows A and B, the
        ''' result is A.3318, text 5246, A.3310, text 5240, B.3318, text 5246, B.3310. It returns an
        ''' empty string when no row passes.
        ''' </summary>
        Public Function FormatRows() As String
            Dim _text As String = ""
            Dim list() As Hashtable = Rows.ToArray
            For index As Integer = 0 To list.Length - 1
                Dim _row As Hashtable = list(index)
                Dim isUsed As Boolean = _row(ResourceStrings.GetText(5098)).ToString = ResourceStrings.GetText(5108)
                If isUsed Then
                    ' The separator test looks at the built text rather than the loop index,
                    ' because skipped rows mean the first kept row need not be index 0.
                    Dim hasText As Boolean = _text.Length > 0
                    If hasText Then
                        _text = _text & ResourceStrings.GetText(5240) & _row(ResourceStrings.GetText(3318)).ToString & ResourceStrings.GetText(5246) & _row(ResourceStrings.GetText(3310)).ToString
                    Else
                        _text = _row(ResourceStrings.GetText(3318)).ToString & ResourceStrings.GetText(5246) & _row(ResourceStrings.GetText(3310)).ToString
                    End If
                End If
            Next
            Return _text
        End Function

        ''' <summary>
        ''' Every row is included with no filter, joined by text 5240, so the six constructed rows
        ''' give five separators. If the leading values are empty, the text is still empty when the
        ''' next row arrives, and that row gets no separator before it.
        ''' </summary>
        Public Function JoinRowValues() As String
            Dim _text As String = ""
            Dim list() As Hashtable = Rows.ToArray
            For index As Integer = 0 To list.Length - 1
                Dim _row As Hashtable = list(index)
                Dim hasText As Boolean = _text.Length > 0
                If hasText Then
                    _text = _text & ResourceStrings.GetText(5240) & _row(ResourceStrings.GetText(3318)).ToString
                Else
                    _text = _row(ResourceStrings.GetText(3318)).ToString
                End If
            Next
            Return _text
        End Function

        ''' <summary>
        ''' This produces six label-and-value lines, and the last one also ends in a newline. Date
        ''' and Amount are formatted by their default ToString under the current culture. If Remark
        ''' or RemarkRtf has been set to Nothing, the call throws NullReferenceException.
        ''' </summary>
        Public Function BuildReceiptText() As String
            Return _
                ResourceStrings.GetText(5258) & ID.ToString & Environment.NewLine &
                ResourceStrings.GetText(5268) & BianHao.ToString & Environment.NewLine &
                ResourceStrings.GetText(4760) & [Date].ToString & Environment.NewLine &
                ResourceStrings.GetText(4770) & Amount.ToString & Environment.NewLine &
                ResourceStrings.GetText(1816) & Remark.ToString & Environment.NewLine &
                ResourceStrings.GetText(5278) & RemarkRtf.ToString & Environment.NewLine
        End Function

        Public Function GetStampDate() As Date
            Return _stampDate
        End Function

        ''' <summary>
        ''' The value is stored as given, with no check against the modified date.
        ''' </summary>
        Public Sub SetStampDate(value As Date)
            _stampDate = value
        End Sub

        Public Function GetModifiedDate() As Date
            Return _modifiedDate
        End Function

        ''' <summary>
        ''' Nothing in this class calls this setter, so changing other properties leaves the
        ''' modified date unchanged.
        ''' </summary>
        Public Sub SetModifiedDate(value As Date)
            _modifiedDate = value
        End Sub

    End Class
End Namespace
