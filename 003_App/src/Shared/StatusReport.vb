' Holds three fixed parameter tables and joins the enabled ones into a single query string. The
' constructor fills each Hashtable with the same five keys, all read from ResourceStrings.
' BuildQueryString walks the tables in index order and includes a table only when its flag key
' holds the expected value. Id, IsClose and Msg are plain state that these methods do not touch.
Imports Localization

Namespace [Shared]
    Friend Class StatusReport

        Public Header = ResourceStrings.qjg(40040)
        Public Footer = ResourceStrings.qjg(40040)
        Public Prefix = ResourceStrings.qjg(40072)
        ''' <summary>
        ''' This is an array of three Hashtables at indices 0 to 2, not a single Hashtable. Each
        ''' slot stays Nothing until the constructor fills it.
        ''' </summary>
        Public Tables = New Hashtable(2) {}
        Public Property Id As Long = 0
        Public Property IsClose As Boolean = False
        Public Property Msg As String = ""

        Public Sub New()
            Tables(0) = New Hashtable()
            Tables(0).Add(ResourceStrings.qjg(3318), ResourceStrings.qjg(5090))
            Tables(0).Add(ResourceStrings.qjg(3310), ResourceStrings.qjg(5090))
            Tables(0).Add(ResourceStrings.qjg(3326), ResourceStrings.qjg(3334))
            Tables(0).Add(ResourceStrings.qjg(5098), ResourceStrings.qjg(5108))
            Tables(0).Add(ResourceStrings.qjg(5114), ResourceStrings.qjg(5108))
            Tables(1) = New Hashtable()
            Tables(1).Add(ResourceStrings.qjg(3318), ResourceStrings.qjg(40152))
            Tables(1).Add(ResourceStrings.qjg(3310), ResourceStrings.qjg(40152))
            Tables(1).Add(ResourceStrings.qjg(3326), ResourceStrings.qjg(6520))
            Tables(1).Add(ResourceStrings.qjg(5098), ResourceStrings.qjg(5108))
            Tables(1).Add(ResourceStrings.qjg(5114), ResourceStrings.qjg(5148))
            Tables(2) = New Hashtable()
            Tables(2).Add(ResourceStrings.qjg(3318), ResourceStrings.qjg(40170))
            Tables(2).Add(ResourceStrings.qjg(3310), ResourceStrings.qjg(40170))
            Tables(2).Add(ResourceStrings.qjg(3326), ResourceStrings.qjg(6520))
            Tables(2).Add(ResourceStrings.qjg(5098), ResourceStrings.qjg(5108))
            Tables(2).Add(ResourceStrings.qjg(5114), ResourceStrings.qjg(5148))
        End Sub

        Public Function BuildQueryString() As String
            Dim newstr As String = ""
            For i As Integer = 0 To Tables.Length - 1
                ' Every table must contain the flag key, or the indexer returns Nothing and
                ' ToString throws. The constructor stores the matching value under this key in all
                ' three tables, so all three are included.
                If Tables(i)(ResourceStrings.qjg(5098)).ToString() = ResourceStrings.qjg(5108) Then
                    If newstr.Length > 0 Then
                        ' Each included table contributes the values under two keys, joined by one
                        ' resource string. A second resource string separates tables and is added
                        ' only after the first table, so there is no leading separator. With all
                        ' three tables included, the result is table 0, separator, table 1,
                        ' separator, table 2.
                        newstr = newstr & ResourceStrings.qjg(5240) & Tables(i)(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(5246) & Tables(i)(ResourceStrings.qjg(3310)).ToString()
                    Else
                        newstr = Tables(i)(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(5246) & Tables(i)(ResourceStrings.qjg(3310)).ToString()
                    End If
                End If
            Next
            ' If no table's flag matches, the result is an empty string.
            Return newstr
        End Function
    End Class
End Namespace
