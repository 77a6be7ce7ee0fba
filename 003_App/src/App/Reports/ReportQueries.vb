' Runs the SQL for receipt records: date-range totals and counts, filtered and keyed lookups,
' reads that fill a Receipt, and insert, update and delete. Every method is Shared, opens its own
' SqliteDatabase and keeps no state between calls, so the methods can be called in any order. SQL
' text comes from My.Resources entries or ResourceStrings.qjg, and values are bound as
' SQLiteParameter objects whose names must match the placeholders in that text. Column lists are
' taken from a caller string, from Receipt.FormatRows or JoinRowValues, or from the Hashtables in
' Receipt.Rows. The Hashtable-driven methods use reflection to read and write Receipt properties
' named by each row.
Imports System.Data.SQLite
Imports DataAccess
Imports App.Receipts
Imports Pairing
Imports Localization

Namespace App.Reports
''' <summary>
''' All methods use one pattern: pick the SQL, fill a parameter array, run it once on a new
''' SqliteDatabase, then convert the result.
''' </summary>
Friend Class ReportQueries
    Shared Function SumAmountBetween(ByVal startDate As Date, ByVal endDate As Date) As Decimal
        Dim sql As String = My.Resources.语句14
        Dim jd(1) As SQLiteParameter
        jd(0) = New SQLiteParameter("@dd", DbType.DateTime)
        jd(0).Value = startDate
        jd(1) = New SQLiteParameter("@de", DbType.DateTime)
        jd(1).Value = endDate
        ' Convert.ToDecimal turns a Nothing result into 0 but throws on DBNull, so the stored SQL
        ' decides whether an empty range gives zero or an error.
        Return Convert.ToDecimal(New SqliteDatabase().ExecuteScalar2(sql, jd))
    End Function
    Shared Function CountBetween(ByVal startDate As Date, ByVal endDate As Date) As Long
        Dim sql As String = My.Resources.语句15
        Dim jd(1) As SQLiteParameter
        jd(0) = New SQLiteParameter("@dd", DbType.DateTime)
        jd(0).Value = startDate
        jd(1) = New SQLiteParameter("@de", DbType.DateTime)
        jd(1).Value = endDate
        Return Convert.ToInt64(New SqliteDatabase().ExecuteScalar2(sql, jd))
    End Function
    Shared Function GetFirstColumnValues(ByVal value As Object) As List(Of String)
        Dim sql As String = My.Resources.语句17
        Dim jd(0) As SQLiteParameter
        jd(0) = New SQLiteParameter("@dh", DbType.String)
        jd(0).Value = value
        Dim myt As New DataTable
        Dim myb As New SqliteDatabase
        ' Only the first table of the returned DataSet is read; any other result sets are ignored.
        myt = myb.ExecuteDataSetWithParameters(sql, jd).Tables(0)
        Dim bl As New List(Of String)
        ' If an exception is thrown while reading rows, the values collected so far are returned.
        ' An empty result gives an empty list, not Nothing.
        Try
            For i As Integer = 0 To myt.Rows.Count - 1

                bl.Add(myt.Rows(i).Item(0).ToString)
            Next
            Return bl
        Catch ex As Exception
            Return bl
        End Try
    End Function
    ''' <summary>
    ''' Builds 语句1 + column list + 语句10 with no parameters and returns the first result table.
    ''' </summary>
    Shared Function QueryRecords(Optional ByVal columns As String = "") As DataTable
        Dim sql As String
        Dim leibie As New Receipt
        Dim mty As DataTable
        ' An empty columns argument falls back to the list from Receipt.FormatRows. Any other
        ' value is inserted as raw SQL text, so it must be a valid column list.
        If columns = "" Then
            sql = My.Resources.语句1 + leibie.FormatRows() + My.Resources.语句10
        Else
            sql = My.Resources.语句1 + columns + My.Resources.语句10
        End If
        mty = New SqliteDatabase().ExecuteDataSet(sql).Tables(0)
        Return mty

    End Function
    Shared Function QueryByDateRange(ByVal startDate As Date, ByVal endDate As Date, Optional ByVal columns As String = "") As DataTable
        Dim sql2 As String
        Dim leibie As New Receipt
        If columns <> "" Then
            sql2 = My.Resources.语句1 + columns + My.Resources.语句33
        Else
            sql2 = My.Resources.语句1 + leibie.FormatRows() + My.Resources.语句33

        End If
        Dim myt As DataTable
        Dim jd(1) As SQLiteParameter
        jd(0) = New SQLiteParameter("@dd", DbType.DateTime)
        jd(1) = New SQLiteParameter("@de", DbType.DateTime)
        ' The dates are sent as strings formatted with 格式0, even though the parameters are
        ' declared DateTime. SumAmountBetween and CountBetween pass Date values instead.
        jd(0).Value = Format(startDate, My.Resources.格式0)
        jd(1).Value = Format(endDate, My.Resources.格式0)
        myt = New SqliteDatabase().ExecuteDataSetWithParameters(sql2, jd).Tables(0)
        Return myt
    End Function
    Shared Function QueryByDateRangeAndNumber(ByVal startDate As Date, ByVal endDate As Date, ByVal number As Object, Optional ByVal columns As String = "") As DataTable
        Dim sql As String
        Dim leibie As New Receipt
        Dim mty As DataTable
        If columns = "" Then
            sql = My.Resources.语句1 + leibie.FormatRows() + My.Resources.语句35
        Else
            sql = My.Resources.语句1 + columns + My.Resources.语句35
        End If
        Dim jd(2) As SQLiteParameter
        jd(0) = New SQLiteParameter("@dd", DbType.DateTime)
        jd(1) = New SQLiteParameter("@de", DbType.DateTime)
        jd(2) = New SQLiteParameter("@dh", DbType.String)
        jd(0).Value = Format(startDate, My.Resources.格式0)
        jd(1).Value = Format(endDate, My.Resources.格式0)
        ' number is an Object and is passed as given. Only DbType.String is declared here, so a
        ' numeric argument is not converted by this code.
        jd(2).Value = number
        mty = New SqliteDatabase().ExecuteDataSetWithParameters(sql, jd).Tables(0)
        Return mty

    End Function
    ''' <summary>
    ''' Appends the qjg(6146) suffix to the column list and binds id under the name qjg(6222).
    ''' ReadRecord builds the same SQL shape, with JoinRowValues columns.
    ''' </summary>
    Shared Function QueryRecordsById(ByVal id As Long, Optional ByVal columns As String = "") As DataTable
        Dim leibie As New Receipt
        Dim sql As String
        If columns = "" Then
            sql = My.Resources.语句1 + leibie.FormatRows() + ResourceStrings.qjg(6146)
        Else
            sql = My.Resources.语句1 + columns + ResourceStrings.qjg(6146)
        End If
        Dim jd(0) As SQLiteParameter
        ' The parameter is declared Int32 but takes a Long id. The value stays Long, and the
        ' provider handles the declared type.
        jd(0) = New SQLiteParameter(ResourceStrings.qjg(6222), DbType.Int32)
        jd(0).Value = id
        Dim db As New SqliteDatabase
        Return db.ExecuteDataSetWithParameters(sql, jd).Tables(0)
    End Function
    ''' <summary>
    ''' Same shape as QueryRecordsById, but with suffix qjg(6232) and parameter name qjg(6362).
    ''' InsertRecord and the update methods use that name for BianHao.
    ''' </summary>
    Shared Function QueryRecordsByNumber(ByVal number As Long, Optional ByVal columns As String = "") As DataTable
        Dim leibie As New Receipt
        Dim sql As String
        If columns = "" Then
            sql = My.Resources.语句1 + leibie.FormatRows() + ResourceStrings.qjg(6232)
        Else
            sql = My.Resources.语句1 + columns + ResourceStrings.qjg(6232)
        End If
        Dim jd(0) As SQLiteParameter
        jd(0) = New SQLiteParameter(ResourceStrings.qjg(6362), DbType.Int32)
        jd(0).Value = number
        Dim db As New SqliteDatabase
        Return db.ExecuteDataSetWithParameters(sql, jd).Tables(0)
    End Function
    ''' <summary>
    ''' Matches on the remark text with suffix qjg(6382) and reuses the name qjg(6222) for the
    ''' string parameter.
    ''' </summary>
    Shared Function QueryByRemark(ByVal remark As Object, Optional ByVal columns As String = "") As DataTable
        Dim leibie As New Receipt
        Dim sql As String
        If columns = "" Then
            sql = My.Resources.语句1 + leibie.FormatRows() + ResourceStrings.qjg(6382)
        Else
            sql = My.Resources.语句1 + columns + ResourceStrings.qjg(6382)
        End If
        Dim jd(0) As SQLiteParameter
        jd(0) = New SQLiteParameter(ResourceStrings.qjg(6222), DbType.String)
        ' The remark is wrapped on both sides with qjg(6468). CStr throws if remark is DBNull, and
        ' a Nothing remark becomes an empty string between the two wrappers.
        jd(0).Value = ResourceStrings.qjg(6468) + CStr(remark) + ResourceStrings.qjg(6468)
        Dim db As New SqliteDatabase
        Return db.ExecuteDataSetWithParameters(sql, jd).Tables(0)
    End Function
    ''' <summary>
    ''' Builds a filter query from StringPair items. Primary must equal a column name taken from
    ''' Receipt.Rows, and Secondary holds the value as text.
    ''' </summary>
    Shared Function QueryByFilters(ByVal filters As List(Of StringPair), Optional ByVal columns As String = "") As DataTable
        Dim sql As String
        Dim leibie As New Receipt
        If columns = "" Then
            sql = My.Resources.语句1 + leibie.FormatRows() + My.Resources.语句10
        Else
            sql = My.Resources.语句1 + columns + My.Resources.语句10
        End If
        ' whereSql collects one fragment per match. It starts empty so the first fragment can take
        ' the qjg(6474) prefix instead of qjg(6500).
        Dim whereSql As String = ""
        Dim parameters As New List(Of SQLiteParameter)
        Dim jd() As SQLiteParameter
        Dim db As SqliteDatabase
        ' Filters are handled in list order. A Primary that matches no row adds no text and no
        ' parameter, and an empty filter list leaves only the base query, as in QueryRecords.
        For i As Integer = 0 To filters.Count - 1
            For Each row As Hashtable In leibie.Rows.ToArray()
                If row(ResourceStrings.qjg(3318)).ToString().Equals(filters(i).Primary) Then
                    ' Example: with filters A then B, whereSql becomes qjg(6474)+A+qjg(6492)+A,
                    ' then qjg(6500)+B+qjg(6492)+B is appended. Each column name appears twice,
                    ' once as the column and once inside the placeholder name.
                    whereSql = whereSql + IIf(whereSql = "", ResourceStrings.qjg(6474) + row(ResourceStrings.qjg(3318)).ToString() + ResourceStrings.qjg(6492) + row(ResourceStrings.qjg(3318)).ToString(), ResourceStrings.qjg(6500) + row(ResourceStrings.qjg(3318)).ToString() + ResourceStrings.qjg(6492) + row(ResourceStrings.qjg(3318)).ToString())
                    ' The row's qjg(3326) tag picks the DbType. The parameter name is qjg(6514)
                    ' plus the column name, which must match the placeholder in the fragment
                    ' above.
                    If row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3350) Then
                        Dim parameter As New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.DateTime)
                        ' Convert.ToDateTime, ToInt32 and ToDecimal throw FormatException when
                        ' Secondary cannot be parsed, so one bad filter fails the whole query
                        ' before any SQL runs.
                        parameter.Value = Convert.ToDateTime(filters(i).Secondary)
                        parameters.Add(parameter)
                    ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6520) Then
                        Dim parameter As New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                        parameter.Value = filters(i).Secondary
                        parameters.Add(parameter)
                    ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(5194) Then
                        Dim parameter As New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                        parameter.Value = filters(i).Secondary
                        parameters.Add(parameter)
                    ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3334) Then
                        Dim parameter As New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.Int32)
                        parameter.Value = Convert.ToInt32(filters(i).Secondary)
                        parameters.Add(parameter)
                    ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3342) Then
                        Dim parameter As New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.Decimal)
                        parameter.Value = Convert.ToDecimal(filters(i).Secondary)
                        parameters.Add(parameter)
                    ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6528) Then
                        Dim parameter As New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.Binary)
                        parameter.Value = filters(i).Secondary
                        parameters.Add(parameter)
                    End If
                End If
            Next
        Next
        ' Parameters are collected in the order the fragments were added. Binding is by name, so
        ' that order does not matter to the SQL.
        jd = parameters.ToArray()
        sql += whereSql
        db = New SqliteDatabase()
        Return db.ExecuteDataSetWithParameters(sql, jd).Tables(0)
    End Function
    ''' <summary>
    ''' Same as QueryByFilters, with two differences: each fragment uses qjg(6536) where
    ''' QueryByFilters uses qjg(6492), and text values are wrapped with qjg(6468).
    ''' </summary>
    Shared Function QueryByFiltersWithLike(ByVal filters As List(Of StringPair), Optional ByVal columns As String = "") As DataTable
        Dim sql As String
        Dim leibie As New Receipt
        If columns = "" Then
            sql = My.Resources.语句1 + leibie.FormatRows() + My.Resources.语句10
        Else
            sql = My.Resources.语句1 + columns + My.Resources.语句10
        End If
        Dim whereSql As String = ""
        Dim parameters As New List(Of SQLiteParameter)
        Dim jd() As SQLiteParameter
        Dim db As SqliteDatabase
        For i As Integer = 0 To filters.Count - 1
            For Each row As Hashtable In leibie.Rows.ToArray()
                If row(ResourceStrings.qjg(3318)).ToString().Equals(filters(i).Primary) Then
                    ' The first-fragment and later-fragment prefixes work as in QueryByFilters.
                    ' Only the operator text between the column and its placeholder differs.
                    whereSql = whereSql + IIf(whereSql = "", ResourceStrings.qjg(6474) + row(ResourceStrings.qjg(3318)).ToString() + ResourceStrings.qjg(6536) + row(ResourceStrings.qjg(3318)).ToString(), ResourceStrings.qjg(6500) + row(ResourceStrings.qjg(3318)).ToString() + ResourceStrings.qjg(6536) + row(ResourceStrings.qjg(3318)).ToString())
                    If row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3350) Then
                        Dim parameter As New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.DateTime)
                        parameter.Value = Convert.ToDateTime(filters(i).Secondary)
                        parameters.Add(parameter)
                    ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6520) Then
                        Dim parameter As New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                        ' Only the two string-tagged types are wrapped, the same way QueryByRemark
                        ' wraps its value. Dates, integers, decimals and binary values are bound
                        ' exactly as in QueryByFilters.
                        parameter.Value = ResourceStrings.qjg(6468) + filters(i).Secondary + ResourceStrings.qjg(6468)
                        parameters.Add(parameter)
                    ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(5194) Then
                        Dim parameter As New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                        parameter.Value = ResourceStrings.qjg(6468) + filters(i).Secondary + ResourceStrings.qjg(6468)
                        parameters.Add(parameter)
                    ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3334) Then
                        Dim parameter As New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.Int32)
                        parameter.Value = Convert.ToInt32(filters(i).Secondary)
                        parameters.Add(parameter)
                    ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3342) Then
                        Dim parameter As New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.Decimal)
                        parameter.Value = Convert.ToDecimal(filters(i).Secondary)
                        parameters.Add(parameter)
                    ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6528) Then
                        Dim parameter As New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.Binary)
                        parameter.Value = filters(i).Secondary
                        parameters.Add(parameter)
                    End If
                End If
            Next
        Next
        jd = parameters.ToArray()
        sql += whereSql
        db = New SqliteDatabase()
        Return db.ExecuteDataSetWithParameters(sql, jd).Tables(0)
    End Function
    ''' <summary>
    ''' Runs qjg(6554) for one id and copies columns 0 to 5 by position into ID, BianHao, Date,
    ''' Amount, Remark and RemarkRtf. The SQL must select them in that order.
    ''' </summary>
    Shared Function LoadRecord(ByVal id As Integer) As Receipt
        Dim leibie As New Receipt
        Dim sql As String = ResourceStrings.qjg(6554)
        Dim jd(0) As SQLiteParameter
        jd(0) = New SQLiteParameter(ResourceStrings.qjg(6222), DbType.Int32)
        jd(0).Value = id
        Dim db As New SqliteDatabase
        Dim reader As SQLiteDataReader = db.ExecuteReader2(sql, jd)
        Try
        ' With no matching row, a new Receipt with none of these properties set is returned, so
        ' callers cannot tell "not found" from the result alone.
        If reader.Read() Then
            leibie.ID = CLng(reader.GetValue(0))
            leibie.BianHao = CLng(reader.GetValue(1))
            ' CLng, CDate, CDec and CStr throw InvalidCastException on a DBNull column. A NULL in
            ' any of the six columns makes the load fail.
            leibie.Date = CDate(reader.GetValue(2))
            leibie.Amount = CDec(reader.GetValue(3))
            leibie.Remark = CStr(reader.GetValue(4))
            leibie.RemarkRtf = CStr(reader.GetValue(5))
            reader.Close()
            Return leibie
        End If
        reader.Close()
        Return leibie
        Finally
            reader.Close()
        End Try
    End Function
    ''' <summary>
    ''' Reads the first column of the first row of qjg(6716) as a count. Returns True only when it
    ''' is above zero, and False when no row comes back.
    ''' </summary>
    Shared Function RecordExists(ByVal id As Long) As Boolean
        Dim sql As String = ResourceStrings.qjg(6716)
        Dim jd(0) As SQLiteParameter
        jd(0) = New SQLiteParameter(ResourceStrings.qjg(6222), DbType.Int32)
        jd(0).Value = id
        Dim db As New SqliteDatabase
        Dim reader As SQLiteDataReader = db.ExecuteReader2(sql, jd)
        If reader.Read() Then
            Dim count As Integer = Convert.ToInt32(reader.GetValue(0))
            reader.Close()
            If count > 0 Then
                Return True
            Else
                Return False
            End If
        Else
            reader.Close()
            Return False
        End If
    End Function
    ''' <summary>
    ''' Binds BianHao, Date, Amount, Remark and RemarkRtf under fixed names and returns the scalar
    ''' result of qjg(6820) as Long. DirectCast throws if record is not a Receipt.
    ''' </summary>
    Shared Function InsertRecord(ByVal record As Object) As Long
        Dim sql As String = ResourceStrings.qjg(6820)
        ' Each parameter name in this array must appear in the SQL text. The three update methods
        ' and InsertRecordFromMap rely on the same names.
        Dim jd() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(6362), DbType.Int32), New SQLiteParameter(ResourceStrings.qjg(7146), DbType.DateTime), New SQLiteParameter(ResourceStrings.qjg(7160), DbType.Decimal), New SQLiteParameter(ResourceStrings.qjg(7174), DbType.String), New SQLiteParameter(ResourceStrings.qjg(7192), DbType.String)}
        jd(0).Value = DirectCast(record, Receipt).BianHao
        jd(1).Value = DirectCast(record, Receipt).Date
        jd(2).Value = DirectCast(record, Receipt).Amount
        jd(3).Value = DirectCast(record, Receipt).Remark
        jd(4).Value = DirectCast(record, Receipt).RemarkRtf
        Dim db As New SqliteDatabase
        Return Convert.ToInt64(db.ExecuteScalar2(sql, jd))
    End Function
    ''' <summary>
    ''' Uses the same five parameters as InsertRecord. No id is bound, so qjg(7216) alone decides
    ''' which rows change.
    ''' </summary>
    Shared Function UpdateRecord(ByVal record As Object) As Boolean
        Dim sql As String = ResourceStrings.qjg(7216)
        Dim jd() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(6362), DbType.Int32), New SQLiteParameter(ResourceStrings.qjg(7146), DbType.DateTime), New SQLiteParameter(ResourceStrings.qjg(7160), DbType.Decimal), New SQLiteParameter(ResourceStrings.qjg(7174), DbType.String), New SQLiteParameter(ResourceStrings.qjg(7192), DbType.String)}
        jd(0).Value = DirectCast(record, Receipt).BianHao
        jd(1).Value = DirectCast(record, Receipt).Date
        jd(2).Value = DirectCast(record, Receipt).Amount
        jd(3).Value = DirectCast(record, Receipt).Remark
        jd(4).Value = DirectCast(record, Receipt).RemarkRtf
        Dim db As New SqliteDatabase
        ' Returns True when at least one row was affected, and False when none matched.
        Return db.ExecuteNonQuery2(sql, jd) > 0
    End Function
    ''' <summary>
    ''' Same as UpdateRecord, with a sixth parameter qjg(7686) that carries id to select the row in
    ''' qjg(7444).
    ''' </summary>
    Shared Function UpdateRecordWithId(ByVal record As Object, ByVal id As Long) As Boolean
        Dim sql As String = ResourceStrings.qjg(7444)
        Dim jd() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(6362), DbType.Int32), New SQLiteParameter(ResourceStrings.qjg(7146), DbType.DateTime), New SQLiteParameter(ResourceStrings.qjg(7160), DbType.Decimal), New SQLiteParameter(ResourceStrings.qjg(7174), DbType.String), New SQLiteParameter(ResourceStrings.qjg(7192), DbType.String), New SQLiteParameter(ResourceStrings.qjg(7686), DbType.Int32)}
        jd(0).Value = DirectCast(record, Receipt).BianHao
        jd(1).Value = DirectCast(record, Receipt).Date
        jd(2).Value = DirectCast(record, Receipt).Amount
        jd(3).Value = DirectCast(record, Receipt).Remark
        jd(4).Value = DirectCast(record, Receipt).RemarkRtf
        jd(5).Value = id
        Dim db As New SqliteDatabase
        Return db.ExecuteNonQuery2(sql, jd) > 0
    End Function
    ''' <summary>
    ''' Deletes by id bound as qjg(6222). Returns True only when at least one row was removed.
    ''' </summary>
    Shared Function DeleteRecord(ByVal id As Long) As Boolean
        Dim sql As String = ResourceStrings.qjg(7698)
        Dim jd(0) As SQLiteParameter
        jd(0) = New SQLiteParameter(ResourceStrings.qjg(6222), DbType.Int32)
        jd(0).Value = id
        Dim db As New SqliteDatabase
        Return db.ExecuteNonQuery2(sql, jd) > 0
    End Function
    ''' <summary>
    ''' Reads one record generically: the columns come from JoinRowValues, and each value is written
    ''' back through reflection into the property named by the matching row in Receipt.Rows.
    ''' </summary>
    Shared Function ReadRecord(ByVal id As Long) As Receipt
        Dim leibie As New Receipt
        Dim recordType As Type = GetType(Receipt)
        ' The SQL reuses the qjg(6146) suffix and qjg(6222) parameter of QueryRecordsById, so both
        ' look up a record the same way.
        Dim columns As String = leibie.JoinRowValues()
        Dim sql As String = My.Resources.语句1 + columns + ResourceStrings.qjg(6146)
        Dim jd(0) As SQLiteParameter
        jd(0) = New SQLiteParameter(ResourceStrings.qjg(6222), DbType.Int32)
        jd(0).Value = id
        Dim db As New SqliteDatabase
        Dim reader As SQLiteDataReader = db.ExecuteReader2(sql, jd)
        Try
        If reader.Read() Then
            Dim column As Integer = 0
            ' Column index and row index move together. Example: with Rows holding names X, Y and
            ' Z, reader columns 0, 1 and 2 go to X, Y and Z. JoinRowValues must list the columns
            ' in the same order as Rows.
            For Each row As Hashtable In leibie.Rows.ToArray()
                ' GetProperty returns Nothing when no property has that name, which causes a
                ' NullReferenceException. SetValue throws when the database value's runtime type
                ' does not fit the property.
                recordType.GetProperty(row(ResourceStrings.qjg(3318)).ToString()).SetValue(leibie, reader.GetValue(column), Nothing)
                column += 1
            Next
            reader.Close()
            Return leibie
        End If
        ' As in LoadRecord, a missing row returns an unfilled Receipt, and the Finally block
        ' closes the reader on every exit.
        reader.Close()
        Return leibie
        Finally
            reader.Close()
        End Try
    End Function
    ''' <summary>
    ''' Builds a statement from Receipt.Rows, leaving out rows whose qjg(5114) entry equals
    ''' qjg(5108). It then binds each remaining property value by reflection and returns True if any
    ''' row was affected.
    ''' </summary>
    Shared Function UpdateRecordFromMap(ByVal record As Object) As Boolean
        Dim columnList As String = ""
        Dim valueList As String = ""
        Dim count As Integer = 0
        Dim sql As String
        Dim jd() As SQLiteParameter
        Dim index As Integer
        Dim recordType As Type
        Dim valueIndex As Integer
        Dim db As SqliteDatabase
        ' First pass: builds a column list and a matching placeholder list. Each placeholder is
        ' qjg(6514) plus the column name, and qjg(5240) separates the items.
        For Each row As Hashtable In DirectCast(record, Receipt).Rows.ToArray()
            If row(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                ' The separator is left off only after the last row of Rows, judged by its
                ' position in the full list, not among the included rows.
                If DirectCast(record, Receipt).Rows.IndexOf(row) <> DirectCast(record, Receipt).Rows.Count - 1 Then
                    columnList = columnList + row(ResourceStrings.qjg(3318)).ToString() + ResourceStrings.qjg(5240)
                    valueList = valueList + ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString() + ResourceStrings.qjg(5240)
                Else
                    columnList = columnList + row(ResourceStrings.qjg(3318)).ToString()
                    valueList = valueList + ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString()
                End If
                count += 1
            End If
        Next
        ' The statement is qjg(7784) + columns + qjg(7846) + placeholders + qjg(7868).
        ' InsertRecordFromMap differs only in its final piece, qjg(7874).
        sql = ResourceStrings.qjg(7784) + columnList + ResourceStrings.qjg(7846) + valueList + ResourceStrings.qjg(7868)
        ' Example: four rows with one left out gives count 3, and ReDim jd(2) makes three slots,
        ' one per included column.
        ReDim jd(count - 1)
        index = 0
        ' Second pass: creates one parameter per included row, typed by its qjg(3326) tag, in the
        ' same order as the first pass. A tag that matches none of the six values leaves that slot
        ' as Nothing.
        For Each row As Hashtable In DirectCast(record, Receipt).Rows.ToArray()
            If row(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                If row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3350) Then
                    jd(index) = New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.DateTime)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6520) Then
                    jd(index) = New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(5194) Then
                    jd(index) = New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3334) Then
                    jd(index) = New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.Int32)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3342) Then
                    jd(index) = New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.Decimal)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6528) Then
                    jd(index) = New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.Binary)
                End If
                index += 1
            End If
        Next
        recordType = GetType(Receipt)
        valueIndex = 0
        ' Third pass: fills the values from the Receipt properties named by each row. valueIndex
        ' follows index from the previous loop, so each value reaches the parameter for the same
        ' column.
        For Each row As Hashtable In DirectCast(record, Receipt).Rows.ToArray()
            If row(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                jd(valueIndex).Value = recordType.GetProperty(row(ResourceStrings.qjg(3318)).ToString()).GetValue(record, Nothing)
                valueIndex += 1
            End If
        Next
        db = New SqliteDatabase()
        Return db.ExecuteNonQuery2(sql, jd) > 0
    End Function
    ''' <summary>
    ''' Same three passes as UpdateRecordFromMap, but the statement ends with qjg(7874) and is run
    ''' with ExecuteScalar2. Its scalar result is returned as Long.
    ''' </summary>
    Shared Function InsertRecordFromMap(ByVal record As Object) As Long
        Dim columnList As String = ""
        Dim valueList As String = ""
        Dim count As Integer = 0
        Dim sql As String
        Dim jd() As SQLiteParameter
        Dim index As Integer
        Dim recordType As Type
        Dim valueIndex As Integer
        Dim db As SqliteDatabase
        For Each row As Hashtable In DirectCast(record, Receipt).Rows.ToArray()
            If row(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                If DirectCast(record, Receipt).Rows.IndexOf(row) <> DirectCast(record, Receipt).Rows.Count - 1 Then
                    columnList = columnList + row(ResourceStrings.qjg(3318)).ToString() + ResourceStrings.qjg(5240)
                    valueList = valueList + ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString() + ResourceStrings.qjg(5240)
                Else
                    columnList = columnList + row(ResourceStrings.qjg(3318)).ToString()
                    valueList = valueList + ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString()
                End If
                count += 1
            End If
        Next
        sql = ResourceStrings.qjg(7784) + columnList + ResourceStrings.qjg(7846) + valueList + ResourceStrings.qjg(7874)
        ' Sized exactly to the number of included rows. If every row is left out, count is 0 and
        ' ReDim jd(-1) makes an empty array.
        ReDim jd(count - 1)
        index = 0
        For Each row As Hashtable In DirectCast(record, Receipt).Rows.ToArray()
            If row(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                If row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3350) Then
                    jd(index) = New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.DateTime)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6520) Then
                    jd(index) = New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(5194) Then
                    jd(index) = New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3334) Then
                    jd(index) = New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.Int32)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3342) Then
                    jd(index) = New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.Decimal)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6528) Then
                    jd(index) = New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.Binary)
                End If
                index += 1
            End If
        Next
        recordType = GetType(Receipt)
        valueIndex = 0
        For Each row As Hashtable In DirectCast(record, Receipt).Rows.ToArray()
            If row(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                jd(valueIndex).Value = recordType.GetProperty(row(ResourceStrings.qjg(3318)).ToString()).GetValue(record, Nothing)
                valueIndex += 1
            End If
        Next
        db = New SqliteDatabase()
        ' Convert.ToInt64 gives 0 for a Nothing scalar and throws on DBNull.
        Return Convert.ToInt64(db.ExecuteScalar2(sql, jd))
    End Function
    ''' <summary>
    ''' Builds qjg(7978) + SET items + qjg(8044) from the included rows, then binds their values and
    ''' the id. Returns True when at least one row changed.
    ''' </summary>
    Shared Function UpdateRecordFromMapById(ByVal record As Object, ByVal id As Integer) As Boolean
        Dim setList As String = ""
        Dim count As Integer = 0
        Dim sql As String
        Dim jd() As SQLiteParameter
        Dim index As Integer
        Dim recordType As Type
        Dim valueIndex As Integer
        Dim db As SqliteDatabase
        For Each row As Hashtable In DirectCast(record, Receipt).Rows.ToArray()
            If row(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                If DirectCast(record, Receipt).Rows.IndexOf(row) <> DirectCast(record, Receipt).Rows.Count - 1 Then
                    ' Each item is the column name, qjg(6492), and the column name again, matching
                    ' the qjg(6514)-prefixed parameter created below. As in the other map methods,
                    ' qjg(5240) is left off only after the last row of Rows.
                    setList = setList + row(ResourceStrings.qjg(3318)).ToString() + ResourceStrings.qjg(6492) + row(ResourceStrings.qjg(3318)).ToString() + ResourceStrings.qjg(5240)
                Else
                    setList = setList + row(ResourceStrings.qjg(3318)).ToString() + ResourceStrings.qjg(6492) + row(ResourceStrings.qjg(3318)).ToString()
                End If
                count += 1
            End If
        Next
        sql = ResourceStrings.qjg(7978) + setList + ResourceStrings.qjg(8044)
        ' One slot more than the included columns, because the last slot holds the id. Example:
        ' count 3 gives jd(3), so slots 0 to 2 are columns and slot 3 is the id.
        ReDim jd(count)
        index = 0
        For Each row As Hashtable In DirectCast(record, Receipt).Rows.ToArray()
            If row(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                If row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3350) Then
                    jd(index) = New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.DateTime)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6520) Then
                    jd(index) = New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(5194) Then
                    jd(index) = New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3334) Then
                    jd(index) = New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.Int32)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3342) Then
                    jd(index) = New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.Decimal)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6528) Then
                    jd(index) = New SQLiteParameter(ResourceStrings.qjg(6514) + row(ResourceStrings.qjg(3318)).ToString(), DbType.Binary)
                End If
                index += 1
            End If
        Next
        ' The id parameter takes the qjg(7686) name, as in UpdateRecordWithId, so the suffix text
        ' must use that placeholder.
        jd(count) = New SQLiteParameter(ResourceStrings.qjg(7686), DbType.Int32)
        recordType = GetType(Receipt)
        valueIndex = 0
        For Each row As Hashtable In DirectCast(record, Receipt).Rows.ToArray()
            If row(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                ' The values fill slots 0 to count-1 in the same row order as the parameters, so
                ' the id slot at index count is never overwritten here.
                jd(valueIndex).Value = recordType.GetProperty(row(ResourceStrings.qjg(3318)).ToString()).GetValue(record, Nothing)
                valueIndex += 1
            End If
        Next
        ' The id is set last, after the column values. It is declared Int32 and takes the Integer
        ' argument unchanged.
        jd(count).Value = id
        db = New SqliteDatabase()
        Return db.ExecuteNonQuery2(sql, jd) > 0
    End Function
End Class
End Namespace
