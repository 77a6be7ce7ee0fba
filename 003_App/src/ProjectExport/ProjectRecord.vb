' Holds one project record and a table of descriptive rows for export. The constructor reads every
' caption and text from ResourceStrings.qjg, stamps the creation and modification times, and seeds
' Rows with five hashtables that share the same five keys. JoinRowEntries and CollectValues both
' read that shared Rows list and flatten it into delimited strings, while ToText writes the scalar
' properties as labelled lines. Any row added to Rows later needs the keys those two methods
' index, because a missing key yields Nothing and its ToString call throws.
Imports Localization

Namespace ProjectExport
Partial Class ProjectRecord
    Public Caption As Object, Summary As Object, Delimiter As Object, Epilogue As Object
    ''' <summary>
    ''' Each entry maps lookup keys to string values; the list is public, so callers can add or
    ''' remove rows after construction.
    ''' </summary>
    Public Rows As List(Of Hashtable)
    Dim mEntry As Hashtable
    Dim mRecordId As Long, mXiangMuMingCheng As String, mRemark As String, mShangJiBianHao As Long, mSortOrder As Long
    Dim mCreatedTime As DateTime, mModifiedTime As DateTime

    Sub New()
        Bootstrap2.AppStartup.qlq()
        eoa(Me)
        Caption = ResourceStrings.qjg(14898)
        Summary = ResourceStrings.qjg(15102)
        Delimiter = ResourceStrings.qjg(15200)
        Epilogue = ResourceStrings.qjg(15240)
        Rows = New List(Of Hashtable)
        mRecordId = 0
        mXiangMuMingCheng = ""
        mRemark = ""
        mShangJiBianHao = 0
        mSortOrder = 0
        ' Formatting Now with the qjg(1838) pattern and parsing it back with CDate keeps only the
        ' parts that pattern writes; if the text can't be parsed under the current culture, CDate
        ' throws InvalidCastException and construction fails.
        mCreatedTime = CDate(Format(Now, ResourceStrings.qjg(1838)))
        mModifiedTime = CDate(Format(Now, ResourceStrings.qjg(1838)))

        ' Hashtable.Add throws ArgumentException on a repeated key, so each row relies on its five
        ' lookup keys resolving to distinct strings. Every seeded row stores qjg(5108) under
        ' qjg(5098), so all five pass the filter in JoinRowEntries.
        mEntry = New Hashtable
        mEntry.Add(ResourceStrings.qjg(3318), ResourceStrings.qjg(5090))
        mEntry.Add(ResourceStrings.qjg(3310), ResourceStrings.qjg(5090))
        mEntry.Add(ResourceStrings.qjg(3326), ResourceStrings.qjg(3334))
        mEntry.Add(ResourceStrings.qjg(5098), ResourceStrings.qjg(5108))
        mEntry.Add(ResourceStrings.qjg(5114), ResourceStrings.qjg(5108))
        Rows.Add(mEntry)

        ' Reassigning mEntry to a fresh table leaves the previous table in Rows, since only the
        ' field reference changes.
        mEntry = New Hashtable
        mEntry.Add(ResourceStrings.qjg(3318), ResourceStrings.qjg(4414))
        mEntry.Add(ResourceStrings.qjg(3310), ResourceStrings.qjg(2744))
        mEntry.Add(ResourceStrings.qjg(3326), ResourceStrings.qjg(6520))
        mEntry.Add(ResourceStrings.qjg(5098), ResourceStrings.qjg(5108))
        mEntry.Add(ResourceStrings.qjg(5114), ResourceStrings.qjg(5148))
        Rows.Add(mEntry)

        mEntry = New Hashtable
        mEntry.Add(ResourceStrings.qjg(3318), ResourceStrings.qjg(4468))
        mEntry.Add(ResourceStrings.qjg(3310), ResourceStrings.qjg(5186))
        mEntry.Add(ResourceStrings.qjg(3326), ResourceStrings.qjg(5194))
        mEntry.Add(ResourceStrings.qjg(5098), ResourceStrings.qjg(5108))
        mEntry.Add(ResourceStrings.qjg(5114), ResourceStrings.qjg(5148))
        Rows.Add(mEntry)

        mEntry = New Hashtable
        mEntry.Add(ResourceStrings.qjg(3318), ResourceStrings.qjg(15406))
        mEntry.Add(ResourceStrings.qjg(3310), ResourceStrings.qjg(15438))
        mEntry.Add(ResourceStrings.qjg(3326), ResourceStrings.qjg(3334))
        mEntry.Add(ResourceStrings.qjg(5098), ResourceStrings.qjg(5108))
        mEntry.Add(ResourceStrings.qjg(5114), ResourceStrings.qjg(5148))
        Rows.Add(mEntry)

        mEntry = New Hashtable
        mEntry.Add(ResourceStrings.qjg(3318), ResourceStrings.qjg(15450))
        mEntry.Add(ResourceStrings.qjg(3310), ResourceStrings.qjg(15464))
        mEntry.Add(ResourceStrings.qjg(3326), ResourceStrings.qjg(3334))
        mEntry.Add(ResourceStrings.qjg(5098), ResourceStrings.qjg(5108))
        mEntry.Add(ResourceStrings.qjg(5114), ResourceStrings.qjg(5148))
        Rows.Add(mEntry)
    End Sub

    ''' <summary>
    ''' Builds key-value pairs from rows whose qjg(5098) value equals qjg(5108): each pair is the
    ''' qjg(3318) value, then qjg(5246), then the qjg(3310) value, and pairs are separated by
    ''' qjg(5240). Matching rows A/a then B/b give A, qjg(5246), a, qjg(5240), B, qjg(5246), b
    ''' concatenated; no matches give an empty string.
    ''' </summary>
    Function JoinRowEntries() As String
        Dim result As String = ""
        ' Iterates over an array copy of Rows, so the loop doesn't run on the list's own
        ' enumerator.
        For Each row As Hashtable In Rows.ToArray
            If row(ResourceStrings.qjg(5098)).ToString() = ResourceStrings.qjg(5108) Then
                ' Only later matches get a leading qjg(5240), so the result never starts with the
                ' separator.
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
    ''' Unlike JoinRowEntries, takes every row without filtering and keeps only its qjg(3318) value,
    ''' joined by qjg(5240); the five seeded rows give five values.
    ''' </summary>
    Function CollectValues() As String
        Dim result As String = ""
        For Each row As Hashtable In Rows.ToArray
            If result.Length > 0 Then
                result = result & ResourceStrings.qjg(5240) & row(ResourceStrings.qjg(3318)).ToString()
            Else
                result = row(ResourceStrings.qjg(3318)).ToString()
            End If
        Next
        Return result
    End Function

    Public Property RecordId As Long
        Get
            Return mRecordId
        End Get
        Set(value As Long)
            mRecordId = value
        End Set
    End Property

    Public Property XiangMuMingCheng As String
        Get
            Return mXiangMuMingCheng
        End Get
        Set(value As String)
            mXiangMuMingCheng = value
        End Set
    End Property

    Public Property Remark As String
        Get
            Return mRemark
        End Get
        Set(value As String)
            mRemark = value
        End Set
    End Property

    Public Property ShangJiBianHao As Long
        Get
            Return mShangJiBianHao
        End Get
        Set(value As Long)
            mShangJiBianHao = value
        End Set
    End Property

    Public Property SortOrder As Long
        Get
            Return mSortOrder
        End Get
        Set(value As Long)
            mSortOrder = value
        End Set
    End Property

    Function ToText() As String
        ' Each value follows its qjg label and ends with Environment.NewLine, the last one
        ' included; a Nothing XiangMuMingCheng or Remark makes its ToString call throw
        ' NullReferenceException.
        Return ResourceStrings.qjg(5258) & RecordId.ToString & Environment.NewLine & ResourceStrings.qjg(1702) & XiangMuMingCheng.ToString & Environment.NewLine & ResourceStrings.qjg(1816) & Remark.ToString & Environment.NewLine & ResourceStrings.qjg(15472) & ShangJiBianHao.ToString & Environment.NewLine & ResourceStrings.qjg(15486) & SortOrder.ToString & Environment.NewLine
    End Function

    ''' <summary>
    ''' The timestamps use get and set methods rather than properties; nothing in this class updates
    ''' mModifiedTime when other fields change.
    ''' </summary>
    Public Function GetCreatedTime() As DateTime
        Return mCreatedTime
    End Function

    Public Sub SetCreatedTime(value As DateTime)
        mCreatedTime = value
    End Sub

    Public Function GetModifiedTime() As DateTime
        Return mModifiedTime
    End Function

    Public Sub SetModifiedTime(value As DateTime)
        mModifiedTime = value
    End Sub

End Class
End Namespace
