' Holds one ledger entry's values and a fixed set of ten lookup rows, and turns them into text.
' The constructor fills Rows with ten Hashtables that share five keys, all read from
' ResourceStrings.qjg. BuildReport and BuildSummary walk those rows and join columns with
' separators also read from ResourceStrings.qjg. FormatEntry writes the entry's properties as
' labelled lines. A separate from/to date pair is kept only in private fields, reached through
' plain get and set methods.
Imports Localization

Namespace App.Accounting
Class LedgerRecord
    Public Property ID As Long = 0
    ''' <summary>
    ''' Now is formatted with a pattern from ResourceStrings.qjg and parsed back by CDate, so only
    ''' what that pattern keeps survives. CDate uses the current culture, so the text must parse
    ''' there or construction throws InvalidCastException.
    ''' </summary>
    Public Property TianJiaRiQi As Date = CDate(Format(Now, ResourceStrings.qjg(1838)))
    Public Property ShouZhiRiQi As Date = CDate(Format(Now, ResourceStrings.qjg(1838)))
    Public Property XiangMuMingCheng As String = ""
    Public Property ShouZhiLeiXing As String = ""
    Public Property ShangQiYuE As Decimal = 0
    Public Property CurrentBalance As Decimal = 0
    Public Property ShouZhiJinE As Decimal = 0
    Public Property Remark As String = ""
    Public Property RemarkRtf As String = ""


    Public HeaderText = ResourceStrings.qjg(22256)
    Public FooterText = ResourceStrings.qjg(22316)
    Public Caption = ResourceStrings.qjg(22534)
    Public Footnote = ResourceStrings.qjg(22630)
    Public Rows As List(Of Hashtable) = New List(Of Hashtable)
    ''' <summary>
    ''' Scratch reference reused while the constructor builds each row; after construction it still
    ''' points at the last row, which is also in Rows, so changing it changes that row.
    ''' </summary>
    Dim currentRow As Hashtable

    ''' <summary>
    ''' Joins the qjg(3318) and qjg(3310) values of each row whose qjg(5098) value equals qjg(5108).
    ''' With two matching rows A/a and B/b the result is A, qjg(5246), a, qjg(5240), B, qjg(5246),
    ''' b.
    ''' </summary>
    Public Function BuildReport() As String
        Dim result As String = ""
        ' ToArray iterates a copy, so changing Rows during the loop does not throw. A row missing
        ' one of the keys gives Nothing, and ToString on it throws NullReferenceException.
        For Each row As Hashtable In Rows.ToArray()
            If row(ResourceStrings.qjg(5098)).ToString() = ResourceStrings.qjg(5108) Then
                ' The Length test decides whether a separator goes first; if the first row adds
                ' only empty text, the next row still gets no leading separator.
                If result.Length > 0 Then
                    result = result & ResourceStrings.qjg(5240) & row(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(5246) & row(ResourceStrings.qjg(3310)).ToString()
                Else
                    result = row(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(5246) & row(ResourceStrings.qjg(3310)).ToString()
                End If
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Same joining as BuildReport, but takes every row with no filter and only the qjg(3318)
    ''' column, separated by qjg(5240).
    ''' </summary>
    Public Function BuildSummary() As String
        Dim result As String = ""
        For Each row As Hashtable In Rows.ToArray()
            If result.Length > 0 Then
                result = result & ResourceStrings.qjg(5240) & row(ResourceStrings.qjg(3318)).ToString()
            Else
                result = row(ResourceStrings.qjg(3318)).ToString()
            End If
        Next
        Return result
    End Function

    ''' <summary>
    ''' Each label from qjg is followed by the value and a line break, the last one included. Dates
    ''' and decimals use the current culture's ToString, and a String property set to Nothing throws
    ''' here.
    ''' </summary>
    Public Function FormatEntry() As String
        Return ResourceStrings.qjg(5258) & ID.ToString() & Environment.NewLine & _
            ResourceStrings.qjg(8092) & TianJiaRiQi.ToString() & Environment.NewLine & _
            ResourceStrings.qjg(22004) & ShouZhiRiQi.ToString() & Environment.NewLine & _
            ResourceStrings.qjg(1702) & XiangMuMingCheng.ToString() & Environment.NewLine & _
            ResourceStrings.qjg(22018) & ShouZhiLeiXing.ToString() & Environment.NewLine & _
            ResourceStrings.qjg(22032) & ShangQiYuE.ToString() & Environment.NewLine & _
            ResourceStrings.qjg(22070) & CurrentBalance.ToString() & Environment.NewLine & _
            ResourceStrings.qjg(22108) & ShouZhiJinE.ToString() & Environment.NewLine & _
            ResourceStrings.qjg(1816) & Remark.ToString() & Environment.NewLine & _
            ResourceStrings.qjg(5278) & RemarkRtf.ToString() & Environment.NewLine
    End Function


#Region " 批量读取数据"

    ''' <summary>
    ''' Set up in the same way as the entry dates. The setters below do no checks, so dateFrom can
    ''' end up later than dateTo.
    ''' </summary>
    Private dateFrom As Date = CDate(Format(Now, ResourceStrings.qjg(1838)))
    Private dateTo As Date = CDate(Format(Now, ResourceStrings.qjg(1838)))

    Public Function GetDateFrom() As Date
        Return dateFrom
    End Function

    Public Sub SetDateFrom(ByVal value As Date)
        dateFrom = value
    End Sub

    Public Function GetDateTo() As Date
        Return dateTo
    End Function

    Public Sub SetDateTo(ByVal value As Date)
        dateTo = value
    End Sub

    ''' <summary>
    ''' Field initialisers run before this body, so Rows already exists here. Every row gets the
    ''' same five keys. Hashtable.Add throws ArgumentException if two of those qjg lookups return
    ''' equal strings.
    ''' </summary>
    Public Sub New()
        currentRow = New Hashtable
        currentRow.Add(ResourceStrings.qjg(3318), ResourceStrings.qjg(5090))
        currentRow.Add(ResourceStrings.qjg(3310), ResourceStrings.qjg(5090))
        currentRow.Add(ResourceStrings.qjg(3326), ResourceStrings.qjg(3334))
        ' The first nine rows store qjg(5108) under qjg(5098), the value BuildReport filters on.
        currentRow.Add(ResourceStrings.qjg(5098), ResourceStrings.qjg(5108))
        currentRow.Add(ResourceStrings.qjg(5114), ResourceStrings.qjg(5108))
        Rows.Add(currentRow)

        currentRow = New Hashtable
        currentRow.Add(ResourceStrings.qjg(3318), ResourceStrings.qjg(8850))
        currentRow.Add(ResourceStrings.qjg(3310), ResourceStrings.qjg(8876))
        currentRow.Add(ResourceStrings.qjg(3326), ResourceStrings.qjg(3350))
        currentRow.Add(ResourceStrings.qjg(5098), ResourceStrings.qjg(5108))
        currentRow.Add(ResourceStrings.qjg(5114), ResourceStrings.qjg(5148))
        Rows.Add(currentRow)

        currentRow = New Hashtable
        currentRow.Add(ResourceStrings.qjg(3318), ResourceStrings.qjg(23002))
        currentRow.Add(ResourceStrings.qjg(3310), ResourceStrings.qjg(22204))
        currentRow.Add(ResourceStrings.qjg(3326), ResourceStrings.qjg(3350))
        currentRow.Add(ResourceStrings.qjg(5098), ResourceStrings.qjg(5108))
        currentRow.Add(ResourceStrings.qjg(5114), ResourceStrings.qjg(5148))
        Rows.Add(currentRow)

        currentRow = New Hashtable
        currentRow.Add(ResourceStrings.qjg(3318), ResourceStrings.qjg(4414))
        currentRow.Add(ResourceStrings.qjg(3310), ResourceStrings.qjg(2744))
        currentRow.Add(ResourceStrings.qjg(3326), ResourceStrings.qjg(6520))
        currentRow.Add(ResourceStrings.qjg(5098), ResourceStrings.qjg(5108))
        currentRow.Add(ResourceStrings.qjg(5114), ResourceStrings.qjg(5148))
        Rows.Add(currentRow)

        currentRow = New Hashtable
        currentRow.Add(ResourceStrings.qjg(3318), ResourceStrings.qjg(22284))
        currentRow.Add(ResourceStrings.qjg(3310), ResourceStrings.qjg(23028))
        currentRow.Add(ResourceStrings.qjg(3326), ResourceStrings.qjg(6520))
        currentRow.Add(ResourceStrings.qjg(5098), ResourceStrings.qjg(5108))
        currentRow.Add(ResourceStrings.qjg(5114), ResourceStrings.qjg(5148))
        Rows.Add(currentRow)

        currentRow = New Hashtable
        currentRow.Add(ResourceStrings.qjg(3318), ResourceStrings.qjg(23040))
        currentRow.Add(ResourceStrings.qjg(3310), ResourceStrings.qjg(23064))
        currentRow.Add(ResourceStrings.qjg(3326), ResourceStrings.qjg(3342))
        currentRow.Add(ResourceStrings.qjg(5098), ResourceStrings.qjg(5108))
        currentRow.Add(ResourceStrings.qjg(5114), ResourceStrings.qjg(5148))
        Rows.Add(currentRow)

        currentRow = New Hashtable
        currentRow.Add(ResourceStrings.qjg(3318), ResourceStrings.qjg(23076))
        currentRow.Add(ResourceStrings.qjg(3310), ResourceStrings.qjg(23096))
        currentRow.Add(ResourceStrings.qjg(3326), ResourceStrings.qjg(3342))
        currentRow.Add(ResourceStrings.qjg(5098), ResourceStrings.qjg(5108))
        currentRow.Add(ResourceStrings.qjg(5114), ResourceStrings.qjg(5148))
        Rows.Add(currentRow)

        currentRow = New Hashtable
        currentRow.Add(ResourceStrings.qjg(3318), ResourceStrings.qjg(23108))
        currentRow.Add(ResourceStrings.qjg(3310), ResourceStrings.qjg(23134))
        currentRow.Add(ResourceStrings.qjg(3326), ResourceStrings.qjg(3342))
        currentRow.Add(ResourceStrings.qjg(5098), ResourceStrings.qjg(5108))
        currentRow.Add(ResourceStrings.qjg(5114), ResourceStrings.qjg(5148))
        Rows.Add(currentRow)

        currentRow = New Hashtable
        currentRow.Add(ResourceStrings.qjg(3318), ResourceStrings.qjg(4468))
        currentRow.Add(ResourceStrings.qjg(3310), ResourceStrings.qjg(5186))
        currentRow.Add(ResourceStrings.qjg(3326), ResourceStrings.qjg(5194))
        currentRow.Add(ResourceStrings.qjg(5098), ResourceStrings.qjg(5108))
        currentRow.Add(ResourceStrings.qjg(5114), ResourceStrings.qjg(5148))
        Rows.Add(currentRow)

        currentRow = New Hashtable
        currentRow.Add(ResourceStrings.qjg(3318), ResourceStrings.qjg(5204))
        currentRow.Add(ResourceStrings.qjg(3310), ResourceStrings.qjg(5226))
        currentRow.Add(ResourceStrings.qjg(3326), ResourceStrings.qjg(5194))
        ' Only this last row stores qjg(5148) under qjg(5098). Unless that string equals
        ' qjg(5108), BuildReport leaves this row out while BuildSummary still includes it.
        currentRow.Add(ResourceStrings.qjg(5098), ResourceStrings.qjg(5148))
        currentRow.Add(ResourceStrings.qjg(5114), ResourceStrings.qjg(5148))
        Rows.Add(currentRow)
    End Sub


#End Region
End Class
End Namespace
