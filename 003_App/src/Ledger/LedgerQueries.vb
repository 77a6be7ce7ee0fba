Imports System.Data.SQLite
Imports App.Accounting
Imports DataAccess
Imports Localization
Imports Pairing

Namespace Ledger
''' <summary>
''' All members are Shared, and each call opens its own SqliteDatabase. SQL fragments and parameter
''' names both come from ResourceStrings.qjg by index, so a statement's placeholders must match the
''' names chosen here.
''' </summary>
Friend Class LedgerQueries

    ''' <summary>
    ''' The constructor sets nothing up, and no member reads instance state, so creating an instance
    ''' has no effect on any query below.
    ''' </summary>
    Public Sub New()

    End Sub

    ''' <summary>
    ''' Returns one Decimal from statement 23146, bound with a start date, an end date and two text
    ''' filters. Both Object arguments go into String-typed parameters as given, with no conversion
    ''' in this method, so a String, Nothing or DBNull reaches the statement unchanged and the
    ''' statement decides how each one matches.
    ''' </summary>
    Public Shared Function SumAmountByPeriodWithFilters(ByVal KaiShi As Date, ByVal JieShu As Date, ByVal ZhiChuHuoShouZhi As Object, ByVal FeiLeiDaiMa As Object) As Decimal
        ' The whole statement comes from one resource index. The four parameter names below are
        ' what it must use, and the two date names are shared with the other total, count and
        ' date-range methods.
        Dim sql As String = ResourceStrings.qjg(23146)
        ' Date bounds here are bound as Date values with DbType.DateTime, unlike the
        ' record-listing queries further down, which assign formatted text to the same parameter
        ' names.
        Dim params() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(5450), DbType.DateTime),
                                           New SQLiteParameter(ResourceStrings.qjg(5462), DbType.DateTime),
                                           New SQLiteParameter(ResourceStrings.qjg(23472), DbType.String),
                                           New SQLiteParameter(ResourceStrings.qjg(9272), DbType.String)}
        ' The value indexes follow the array order above: 0 and 1 are the bounds, 2 the first
        ' filter and 3 the second. Reordering the array without reordering these lines moves
        ' values to the wrong placeholders.
        params(0).Value = KaiShi
        params(1).Value = JieShu
        params(2).Value = ZhiChuHuoShouZhi
        params(3).Value = FeiLeiDaiMa
        ' A new SqliteDatabase is created on every call, so this total shares no database object
        ' with any other query the caller makes.
        Dim bx As New SqliteDatabase
        Try
            ' The InvalidCastException Convert.ToDecimal raises on a DBNull result (nothing to sum)
            ' is returned as 0, as is Nothing. A failed query reaches the caller.
            Return Convert.ToDecimal(bx.ExecuteScalar2(sql, params))
        Catch ex As InvalidCastException
            ' A DBNull result and a real sum of zero both come back as 0, so the return value
            ' alone does not tell them apart.
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Works like SumAmountByPeriodWithFilters but without the second text filter: three
    ''' parameters, the same names for the bounds and the first filter, and statement 23506.
    ''' </summary>
    Public Shared Function GetPeriodTotal(ByVal KaiShi As Date, ByVal JieShu As Date, ByVal ZhiChuHuoShouZhi As Object) As Decimal
        Dim sql As String = ResourceStrings.qjg(23506)
        Dim params() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(5450), DbType.DateTime),
                                           New SQLiteParameter(ResourceStrings.qjg(5462), DbType.DateTime),
                                           New SQLiteParameter(ResourceStrings.qjg(23472), DbType.String)}
        params(0).Value = KaiShi
        params(1).Value = JieShu
        ' Index 2 receives the Object unchanged, as in SumAmountByPeriodWithFilters.
        params(2).Value = ZhiChuHuoShouZhi
        Dim bx As New SqliteDatabase
        Try
            ' A DBNull result goes to the Catch. A text result that is not a number makes
            ' Convert.ToDecimal raise FormatException, which this Catch does not take, so it
            ' reaches the caller.
            Return Convert.ToDecimal(bx.ExecuteScalar2(sql, params))
        Catch ex As InvalidCastException
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Same parameters as GetPeriodTotal; only the statement differs.
    ''' </summary>
    Public Shared Function GetPeriodBalance(ByVal KaiShi As Date, ByVal JieShu As Date, ByVal ZhiChuHuoShouZhi As Object) As Decimal
        ' Statement 23754 is the only difference from GetPeriodTotal. The bound names and values
        ' match it exactly, so a change to one parameter list has to be mirrored in the other.
        Dim sql As String = ResourceStrings.qjg(23754)
        Dim params() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(5450), DbType.DateTime),
                                           New SQLiteParameter(ResourceStrings.qjg(5462), DbType.DateTime),
                                           New SQLiteParameter(ResourceStrings.qjg(23472), DbType.String)}
        params(0).Value = KaiShi
        params(1).Value = JieShu
        params(2).Value = ZhiChuHuoShouZhi
        Dim bx As New SqliteDatabase
        Try
            ' The same conversion rules apply here: DBNull becomes 0 through the Catch, while
            ' non-numeric text throws FormatException to the caller.
            Return Convert.ToDecimal(bx.ExecuteScalar2(sql, params))
        Catch ex As InvalidCastException
            Return 0
        End Try
    End Function

    ''' <summary>
    ''' Counts rows between two Date bounds with statement 24002. Only the two date parameters are
    ''' bound, and both take the Date itself rather than formatted text.
    ''' </summary>
    Public Shared Function CountRecordsInPeriod(ByVal KaiShi As Date, ByVal JieShu As Date) As Long
        Dim sql As String = ResourceStrings.qjg(24002)
        Dim params() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(5450), DbType.DateTime),
                                           New SQLiteParameter(ResourceStrings.qjg(5462), DbType.DateTime)}
        params(0).Value = KaiShi
        params(1).Value = JieShu
        Dim bx As New SqliteDatabase
        ' Unlike the three totals above, there is no Try here: a failed query or a DBNull result
        ' reaches the caller as an exception.
        Dim d As Long = Convert.ToInt64(bx.ExecuteScalar2(sql, params))
        ' Convert.ToInt64 turns a Nothing scalar into 0, so a call that yields no value at all
        ' reports 0 instead of throwing.
        Return d
    End Function

    ''' <summary>
    ''' Returns the first column of every row from statement 24164 as text, in the order the rows
    ''' come back. The single parameter uses name 5766, the same name QueryRecordsByCategory binds
    ''' its Object filter under.
    ''' </summary>
    Public Shared Function GetDistinctValues(ByVal ZhiChuHuoShouZhi As Object) As List(Of String)
        Dim sql As String = ResourceStrings.qjg(24164)
        Dim params() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(5766), DbType.String)}
        ' The Object goes in unchanged, as in the total methods.
        params(0).Value = ZhiChuHuoShouZhi
        Dim ds As New System.Data.DataTable
        Dim objSQLite As New SqliteDatabase
        ' Only the loop is inside the Try, so an exception from the query itself reaches the
        ' caller. DBNull values become empty strings through ToString.
        ds = objSQLite.ExecuteDataSetWithParameters(sql, params).Tables(0)
        ' The list is created before the Try, so the Catch returns whatever was added before a
        ' failure. If the loop throws after two values, the caller receives those two.
        Dim list_FeiLeiMing As New List(Of String)
        Try
            For i = 0 To ds.Rows.Count - 1
                ' Only column 0 is read, and any further columns are ignored. Repeated values in
                ' that column are kept, because nothing here removes them.
                list_FeiLeiMing.Add(ds.Rows(i)(0).ToString)
            Next
            Return list_FeiLeiMing
        Catch ex As Exception
            Return list_FeiLeiMing
        End Try
    End Function

    ''' <summary>
    ''' Runs a SELECT with no parameters, built from three pieces: fragment 5798, a column list and
    ''' fragment 24288. The result is the first table of the returned DataSet.
    ''' </summary>
    Public Shared Function LoadRecordTable(Optional FeiLeiDaiMa As String = "") As DataTable
        Dim sql As String
        ' This LedgerRecord is created on every call but is used only through BuildReport, in the
        ' branch taken for an empty code.
        Dim feiLei As New LedgerRecord
        ' An empty code takes the column list from LedgerRecord.BuildReport(). Any other text is
        ' placed verbatim between the two SQL fragments, so it must be a valid column list for
        ' that statement.
        Dim FeiLeiIsNull As Boolean = FeiLeiDaiMa = ""
        ' VB's string = treats Nothing like "", so FeiLeiDaiMa = Nothing also takes this branch
        ' and uses BuildReport's list.
        If FeiLeiIsNull Then
            sql = ResourceStrings.qjg(5798) & feiLei.BuildReport() & ResourceStrings.qjg(24288)
        Else
            sql = ResourceStrings.qjg(5798) & FeiLeiDaiMa & ResourceStrings.qjg(24288)
        End If
        Dim objSQLite As New SqliteDatabase
        ' ExecuteDataSet receives only the SQL text, so nothing is bound to whatever fragment
        ' 24288 contains.
        Dim ds As DataSet = objSQLite.ExecuteDataSet(sql)
        Return ds.Tables(0)
    End Function

    ''' <summary>
    ''' Lists records between two dates. Fragment 24328 follows the column list, and the two date
    ''' parameters carry the bounds.
    ''' </summary>
    Public Shared Function QueryRecordsByDate(ByVal KaiShi As Date, ByVal JieShu As Date, Optional FeiLeiDaiMa As String = "") As DataTable
        Dim sql As String
        Dim feiLei As New LedgerRecord
        ' The same rule as in LoadRecordTable applies: "" or Nothing selects BuildReport's list,
        ' and any other text is used as the column list.
        Dim FeiLeiIsNull As Boolean = FeiLeiDaiMa = ""
        If FeiLeiIsNull Then
            sql = ResourceStrings.qjg(5798) & feiLei.BuildReport() & ResourceStrings.qjg(24328)
        Else
            sql = ResourceStrings.qjg(5798) & FeiLeiDaiMa & ResourceStrings.qjg(24328)
        End If
        ' The parameters keep DbType.DateTime even though their values are assigned as formatted
        ' strings below.
        Dim params() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(5450), DbType.DateTime),
                                           New SQLiteParameter(ResourceStrings.qjg(5462), DbType.DateTime)}
        ' The bound value is the text Format produces with the resource pattern, not the Date.
        ' That pattern decides how the bounds compare with stored values; the total and count
        ' methods above bind the Date itself.
        params(0).Value = Format(KaiShi, ResourceStrings.qjg(1838))
        ' Both bounds go through the same pattern qjg(1838). Changing it for one side only would
        ' put the start and the end in different forms.
        params(1).Value = Format(JieShu, ResourceStrings.qjg(1838))
        Dim objSQLite As New SqliteDatabase
        Dim ds As DataSet = objSQLite.ExecuteDataSetWithParameters(sql, params)
        Return ds.Tables(0)
    End Function

    ''' <summary>
    ''' Builds the same statement and parameters as QueryRecordsByDate; an edit to one is not seen
    ''' by the others.
    ''' </summary>
    Public Shared Function QueryRecordsByDateFiltered(ByVal KaiShi As Date, ByVal JieShu As Date, Optional FeiLeiDaiMa As String = "") As DataTable
        Dim sql As String
        Dim feiLei As New LedgerRecord
        Dim FeiLeiIsNull As Boolean = FeiLeiDaiMa = ""
        If FeiLeiIsNull Then
            ' Fragment 24328 is also the one QueryRecordsByDate and QueryRecordsByDateSorted
            ' append, so all three run the same SQL for the same arguments.
            sql = ResourceStrings.qjg(5798) & feiLei.BuildReport() & ResourceStrings.qjg(24328)
        Else
            sql = ResourceStrings.qjg(5798) & FeiLeiDaiMa & ResourceStrings.qjg(24328)
        End If
        Dim params() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(5450), DbType.DateTime),
                                           New SQLiteParameter(ResourceStrings.qjg(5462), DbType.DateTime)}
        params(0).Value = Format(KaiShi, ResourceStrings.qjg(1838))
        params(1).Value = Format(JieShu, ResourceStrings.qjg(1838))
        Dim objSQLite As New SqliteDatabase
        Dim ds As DataSet = objSQLite.ExecuteDataSetWithParameters(sql, params)
        Return ds.Tables(0)
    End Function

    ''' <summary>
    ''' Same statement and parameters as QueryRecordsByDate.
    ''' </summary>
    Public Shared Function QueryRecordsByDateSorted(ByVal KaiShi As Date, ByVal JieShu As Date, Optional FeiLeiDaiMa As String = "") As DataTable
        Dim sql As String
        Dim feiLei As New LedgerRecord
        Dim FeiLeiIsNull As Boolean = FeiLeiDaiMa = ""
        If FeiLeiIsNull Then
            ' The statement text is built exactly as in QueryRecordsByDate. Nothing in this method
            ' adds anything beyond fragment 24328 after the column list.
            sql = ResourceStrings.qjg(5798) & feiLei.BuildReport() & ResourceStrings.qjg(24328)
        Else
            sql = ResourceStrings.qjg(5798) & FeiLeiDaiMa & ResourceStrings.qjg(24328)
        End If
        Dim params() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(5450), DbType.DateTime),
                                           New SQLiteParameter(ResourceStrings.qjg(5462), DbType.DateTime)}
        params(0).Value = Format(KaiShi, ResourceStrings.qjg(1838))
        params(1).Value = Format(JieShu, ResourceStrings.qjg(1838))
        Dim objSQLite As New SqliteDatabase
        Dim ds As DataSet = objSQLite.ExecuteDataSetWithParameters(sql, params)
        Return ds.Tables(0)
    End Function

    ''' <summary>
    ''' Lists records between two dates that also match one filter value, using fragment 24450 and
    ''' three parameters. The dates are bound as formatted text and the filter is bound as given.
    ''' </summary>
    Public Shared Function QueryRecordsByCategory(ByVal KaiShi As Date, ByVal JieShu As Date, ByVal ZhiChuHuoShouZhi As Object, Optional FeiLeiDaiMa As String = "") As DataTable
        Dim sql As String
        Dim feiLei As New LedgerRecord
        Dim FeiLeiIsNull As Boolean = FeiLeiDaiMa = ""
        If FeiLeiIsNull Then
            sql = ResourceStrings.qjg(5798) & feiLei.BuildReport() & ResourceStrings.qjg(24450)
        Else
            sql = ResourceStrings.qjg(5798) & FeiLeiDaiMa & ResourceStrings.qjg(24450)
        End If
        Dim params() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(5450), DbType.DateTime),
                                           New SQLiteParameter(ResourceStrings.qjg(5462), DbType.DateTime),
                                           New SQLiteParameter(ResourceStrings.qjg(5766), DbType.String)}
        ' The bounds are formatted as in QueryRecordsByDate, while the third value is not
        ' formatted at all.
        params(0).Value = Format(KaiShi, ResourceStrings.qjg(1838))
        params(1).Value = Format(JieShu, ResourceStrings.qjg(1838))
        ' The Object reaches a String-typed parameter unchanged. Its name, 5766, is the one
        ' GetDistinctValues uses.
        params(2).Value = ZhiChuHuoShouZhi
        Dim objSQLite As New SqliteDatabase
        Dim ds As DataSet = objSQLite.ExecuteDataSetWithParameters(sql, params)
        Return ds.Tables(0)
    End Function

    ''' <summary>
    ''' id is a Long but is bound with DbType.Int32.
    ''' </summary>
    Public Shared Function QueryRecordById(ByVal id As Long, Optional FeiLeiDaiMa As String = "") As DataTable
        ' Fetches the rows whose id matches, using fragment 24616 after the column list.
        ' MapRecordByReflection appends the same fragment after BuildSummary's list.
        Dim sql As String
        Dim feiLei As New LedgerRecord
        Dim FeiLeiIsNull As Boolean = FeiLeiDaiMa = ""
        If FeiLeiIsNull Then
            sql = ResourceStrings.qjg(5798) & feiLei.BuildReport() & ResourceStrings.qjg(24616)
        Else
            sql = ResourceStrings.qjg(5798) & FeiLeiDaiMa & ResourceStrings.qjg(24616)
        End If
        ' Parameter name 6222 is also the id name in LoadRecord, RecordExists, HasChildRecords and
        ' MapRecordByReflection.
        Dim params() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(6222), DbType.Int32)}
        params(0).Value = id
        Dim objSQLite As New SqliteDatabase
        Dim ds As DataSet = objSQLite.ExecuteDataSetWithParameters(sql, params)
        Return ds.Tables(0)
    End Function

    ''' <summary>
    ''' Looks records up by one value, using fragment 24682. The value is wrapped and bound under
    ''' the id name.
    ''' </summary>
    Public Shared Function QueryRecordByName(ByVal XiangMu As Object, Optional FeiLeiDaiMa As String = "") As DataTable
        Dim sql As String
        Dim feiLei As New LedgerRecord
        Dim FeiLeiIsNull As Boolean = FeiLeiDaiMa = ""
        If FeiLeiIsNull Then
            sql = ResourceStrings.qjg(5798) & feiLei.BuildReport() & ResourceStrings.qjg(24682)
        Else
            sql = ResourceStrings.qjg(5798) & FeiLeiDaiMa & ResourceStrings.qjg(24682)
        End If
        ' CStr(XiangMu) below throws InvalidCastException for DBNull. For Nothing it yields
        ' Nothing, which & treats as empty, so the bound value becomes just the two wrapper texts
        ' side by side.
        Dim params() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(6222), DbType.String)}
        ' The value is wrapped on both sides in the same resource text and bound as a String under
        ' the name QueryRecordById uses for the id.
        params(0).Value = ResourceStrings.qjg(6468) & CStr(XiangMu) & ResourceStrings.qjg(6468)
        Dim objSQLite As New SqliteDatabase
        Dim ds As DataSet = objSQLite.ExecuteDataSetWithParameters(sql, params)
        Return ds.Tables(0)
    End Function

#Region "按字段查询"

    ''' <summary>
    ''' Each pair's Primary names a LedgerRecord field and Secondary holds its value as text. A pair
    ''' naming no field adds nothing. Each match adds one condition and one parameter named after
    ''' the field, so a field given twice yields two parameters with the same name. The date range
    ''' is always appended last.
    ''' </summary>
    Public Shared Function SearchByFieldsWithDates(ByVal folist As List(Of StringPair), ByVal KaiShiRiQi As Date, ByVal JieShuRiQi As Date, Optional FeiLeiDaiMa As String = "") As DataTable
        ' One LedgerRecord supplies both the default column list and Rows, the field descriptions
        ' that each pair is matched against.
        Dim LiuShui As New LedgerRecord
        Dim sqlOWhere As String
        Dim selete As String
        ' No flag variable is kept here, but the test is the same as in the single-query methods:
        ' "" or Nothing selects BuildReport's list.
        If FeiLeiDaiMa = "" Then
            selete = ResourceStrings.qjg(5798) & LiuShui.BuildReport() & ResourceStrings.qjg(24288)
        Else
            selete = ResourceStrings.qjg(5798) & FeiLeiDaiMa & ResourceStrings.qjg(24288)
        End If

        ' sqlOWhere also records state: while it is empty, no condition has been added yet, and
        ' that decides which joining fragment the next condition uses.
        sqlOWhere = ""
        Dim params As New List(Of SQLiteParameter)
        ' The outer loop runs over the pairs and the inner one over Rows, so conditions and
        ' parameters follow folist order. For pairs naming fields A then B, the parameters end up
        ' A, B, start, end. An empty folist skips both loops and leaves only the date range.
        For ii = 0 To folist.Count - 1
            ' Rows.ToArray is taken again for each pair. The record is not changed inside the
            ' loop, so every pair sees the same entries.
            Dim hashlist = LiuShui.Rows.ToArray
            For i = 0 To hashlist.Length - 1
                Dim ht As Hashtable = hashlist(i)
                ' Every Rows entry must carry the name key; otherwise the lookup gives Nothing and
                ' ToString throws. String.Equals here is an ordinal, case-sensitive match.
                If ht(ResourceStrings.qjg(3318)).ToString.Equals(folist(ii).Primary) Then
                    ' The first condition starts with one fragment and later ones with another,
                    ' chosen by whether sqlOWhere is still empty. The condition is appended before
                    ' the type is checked, so every type a Rows entry can carry needs a branch
                    ' below.
                    sqlOWhere += IIf(sqlOWhere = "", ResourceStrings.qjg(6474) & ht(ResourceStrings.qjg(3318)).ToString & ResourceStrings.qjg(6492) & ht(ResourceStrings.qjg(3318)).ToString, ResourceStrings.qjg(6500) & ht(ResourceStrings.qjg(3318)).ToString & ResourceStrings.qjg(6492) & ht(ResourceStrings.qjg(3318)).ToString)
                    ' The type text comes from key 3326 of the Rows entry. The six branches
                    ' compare it with six resource texts, and two of them, 6520 and 5194, bind the
                    ' same way.
                    If ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(3350) Then
                        ' Each parameter name is the prefix qjg(6514) followed by the field name.
                        ' It has to agree with the placeholder that fragment 6492 and the repeated
                        ' field name form in the condition above.
                        Dim paramsIITemp As New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.DateTime)
                        ' Convert.ToDateTime, ToInt32 and ToDecimal parse Secondary with the
                        ' current culture and throw FormatException on text they cannot read.
                        ' Nothing in this method catches it.
                        paramsIITemp.Value = Convert.ToDateTime(folist(ii).Secondary)
                        params.Add(paramsIITemp)
                    ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(6520) Then
                        Dim paramsIITemp As New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.String)
                        ' Both text types pass Secondary through unchanged.
                        paramsIITemp.Value = folist(ii).Secondary
                        params.Add(paramsIITemp)
                    ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(5194) Then
                        Dim paramsIITemp As New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.String)
                        paramsIITemp.Value = folist(ii).Secondary
                        params.Add(paramsIITemp)
                    ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(3334) Then
                        Dim paramsIITemp As New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.Int32)
                        ' Convert.ToInt32 reads "42" as 42. It throws FormatException on "4.2" or
                        ' "" and OverflowException beyond the Int32 range, while a Nothing
                        ' Secondary becomes 0.
                        paramsIITemp.Value = Convert.ToInt32(folist(ii).Secondary)
                        params.Add(paramsIITemp)
                    ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(3342) Then
                        Dim paramsIITemp As New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.Decimal)
                        ' A Nothing Secondary becomes 0. Because parsing follows the current
                        ' culture, the same text can yield different numbers on machines with
                        ' different decimal separators.
                        paramsIITemp.Value = Convert.ToDecimal(folist(ii).Secondary)
                        params.Add(paramsIITemp)
                    ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(6528) Then
                        Dim paramsIITemp As New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.Binary)
                        ' For the binary type the value is assigned as it comes in Secondary, with
                        ' no conversion to bytes here.
                        paramsIITemp.Value = folist(ii).Secondary
                        params.Add(paramsIITemp)
                    End If
                End If
            Next
        Next
        ' The two dates are added after every field parameter, under the same names the date-range
        ' queries use, so the closing fragments have to use those names.
        Dim paramsitemp As New SQLiteParameter(ResourceStrings.qjg(5450), DbType.DateTime)
        ' Both bounds are bound as formatted text, as in QueryRecordsByDate.
        paramsitemp.Value = Format(KaiShiRiQi, ResourceStrings.qjg(1838))
        params.Add(paramsitemp)
        Dim paramsjtemp As New SQLiteParameter(ResourceStrings.qjg(5462), DbType.DateTime)
        paramsjtemp.Value = Format(JieShuRiQi, ResourceStrings.qjg(1838))
        params.Add(paramsjtemp)
        ' The closing fragment depends on whether any field condition was added. The start and end
        ' parameters are bound in either case.
        sqlOWhere += IIf(sqlOWhere = "", ResourceStrings.qjg(24758), ResourceStrings.qjg(24844))
        ' ToArray keeps the list order: field parameters first, then start, then end.
        Dim selectparams() As SQLiteParameter = params.ToArray
        ' The condition text built above is appended directly to the SELECT assembled at the top,
        ' after fragment 24288.
        selete = selete & sqlOWhere
        Dim objSQLite As New SqliteDatabase
        ' Only the first table of the result is returned.
        Return objSQLite.ExecuteDataSetWithParameters(selete, selectparams).Tables(0)
    End Function

    ''' <summary>
    ''' Same as SearchByFieldsWithDates except for the two fragments that close the date range.
    ''' </summary>
    Public Shared Function SearchByFieldsWithDatesPlain(ByVal folist As List(Of StringPair), ByVal KaiShiRiQi As Date, ByVal JieShuRiQi As Date, Optional FeiLeiDaiMa As String = "") As DataTable
        Dim LiuShui As New LedgerRecord
        Dim sqlOWhere As String
        Dim selete As String
        If FeiLeiDaiMa = "" Then
            selete = ResourceStrings.qjg(5798) & LiuShui.BuildReport() & ResourceStrings.qjg(24288)
        Else
            selete = ResourceStrings.qjg(5798) & FeiLeiDaiMa & ResourceStrings.qjg(24288)
        End If

        sqlOWhere = ""
        Dim params As New List(Of SQLiteParameter)
        ' Matching and binding follow SearchByFieldsWithDates step for step. A change to the
        ' branches below has to be repeated in all four search methods if they are to stay alike.
        For ii = 0 To folist.Count - 1
            Dim hashlist = LiuShui.Rows.ToArray
            For i = 0 To hashlist.Length - 1
                Dim ht As Hashtable = hashlist(i)
                If ht(ResourceStrings.qjg(3318)).ToString.Equals(folist(ii).Primary) Then
                    sqlOWhere += IIf(sqlOWhere = "", ResourceStrings.qjg(6474) & ht(ResourceStrings.qjg(3318)).ToString & ResourceStrings.qjg(6492) & ht(ResourceStrings.qjg(3318)).ToString, ResourceStrings.qjg(6500) & ht(ResourceStrings.qjg(3318)).ToString & ResourceStrings.qjg(6492) & ht(ResourceStrings.qjg(3318)).ToString)
                    If ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(3350) Then
                        Dim paramsIITemp As New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.DateTime)
                        paramsIITemp.Value = Convert.ToDateTime(folist(ii).Secondary)
                        params.Add(paramsIITemp)
                    ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(6520) Then
                        Dim paramsIITemp As New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.String)
                        paramsIITemp.Value = folist(ii).Secondary
                        params.Add(paramsIITemp)
                    ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(5194) Then
                        Dim paramsIITemp As New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.String)
                        paramsIITemp.Value = folist(ii).Secondary
                        params.Add(paramsIITemp)
                    ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(3334) Then
                        Dim paramsIITemp As New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.Int32)
                        paramsIITemp.Value = Convert.ToInt32(folist(ii).Secondary)
                        params.Add(paramsIITemp)
                    ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(3342) Then
                        Dim paramsIITemp As New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.Decimal)
                        paramsIITemp.Value = Convert.ToDecimal(folist(ii).Secondary)
                        params.Add(paramsIITemp)
                    ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(6528) Then
                        Dim paramsIITemp As New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.Binary)
                        paramsIITemp.Value = folist(ii).Secondary
                        params.Add(paramsIITemp)
                    End If
                End If
            Next
        Next
        Dim paramsitemp As New SQLiteParameter(ResourceStrings.qjg(5450), DbType.DateTime)
        paramsitemp.Value = Format(KaiShiRiQi, ResourceStrings.qjg(1838))
        params.Add(paramsitemp)
        Dim paramsjtemp As New SQLiteParameter(ResourceStrings.qjg(5462), DbType.DateTime)
        paramsjtemp.Value = Format(JieShuRiQi, ResourceStrings.qjg(1838))
        params.Add(paramsjtemp)
        ' These two indexes take the place of 24758 and 24844. The bound start and end values are
        ' the same as in SearchByFieldsWithDates.
        sqlOWhere += IIf(sqlOWhere = "", ResourceStrings.qjg(24926), ResourceStrings.qjg(25012))
        Dim selectparams() As SQLiteParameter = params.ToArray
        selete = selete & sqlOWhere
        Dim objSQLite As New SqliteDatabase
        Return objSQLite.ExecuteDataSetWithParameters(selete, selectparams).Tables(0)
    End Function

    ''' <summary>
    ''' Same as SearchByFieldsWithDates, except that conditions use a different operator fragment
    ''' and both string types are bound wrapped on both sides in the text QueryRecordByName uses.
    ''' </summary>
    Public Shared Function SearchByFieldsQuoted(ByVal folist As List(Of StringPair), ByVal KaiShiRiQi As Date, ByVal JieShuRiQi As Date, Optional FeiLeiDaiMa As String = "") As DataTable
        Dim LiuShui As New LedgerRecord
        Dim sqlOWhere As String
        Dim selete As String
        If FeiLeiDaiMa = "" Then
            selete = ResourceStrings.qjg(5798) & LiuShui.BuildReport() & ResourceStrings.qjg(24288)
        Else
            selete = ResourceStrings.qjg(5798) & FeiLeiDaiMa & ResourceStrings.qjg(24288)
        End If

        sqlOWhere = ""
        Dim params As New List(Of SQLiteParameter)
        For ii = 0 To folist.Count - 1
            Dim hashlist = LiuShui.Rows.ToArray
            For i = 0 To hashlist.Length - 1
                Dim ht As Hashtable = hashlist(i)
                If ht(ResourceStrings.qjg(3318)).ToString.Equals(folist(ii).Primary) Then
                    ' Fragment 6536 replaces 6492 between the field name and its repeat, in both
                    ' the first condition and the later ones.
                    sqlOWhere += IIf(sqlOWhere = "", ResourceStrings.qjg(6474) & ht(ResourceStrings.qjg(3318)).ToString & ResourceStrings.qjg(6536) & ht(ResourceStrings.qjg(3318)).ToString, ResourceStrings.qjg(6500) & ht(ResourceStrings.qjg(3318)).ToString & ResourceStrings.qjg(6536) & ht(ResourceStrings.qjg(3318)).ToString)
                    If ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(3350) Then
                        Dim paramsIITemp As New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.DateTime)
                        paramsIITemp.Value = Convert.ToDateTime(folist(ii).Secondary)
                        params.Add(paramsIITemp)
                    ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(6520) Then
                        Dim paramsIITemp As New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.String)
                        ' For a Secondary of "abc", the bound text is qjg(6468) & "abc" &
                        ' qjg(6468). A Nothing Secondary leaves just the two wrapper texts,
                        ' because & treats Nothing as empty.
                        paramsIITemp.Value = ResourceStrings.qjg(6468) & folist(ii).Secondary & ResourceStrings.qjg(6468)
                        params.Add(paramsIITemp)
                    ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(5194) Then
                        Dim paramsIITemp As New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.String)
                        paramsIITemp.Value = ResourceStrings.qjg(6468) & folist(ii).Secondary & ResourceStrings.qjg(6468)
                        params.Add(paramsIITemp)
                    ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(3334) Then
                        Dim paramsIITemp As New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.Int32)
                        ' Only the two text types are wrapped. Int32, Decimal, DateTime and binary
                        ' values are bound as in SearchByFieldsWithDates.
                        paramsIITemp.Value = Convert.ToInt32(folist(ii).Secondary)
                        params.Add(paramsIITemp)
                    ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(3342) Then
                        Dim paramsIITemp As New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.Decimal)
                        paramsIITemp.Value = Convert.ToDecimal(folist(ii).Secondary)
                        params.Add(paramsIITemp)
                    ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(6528) Then
                        Dim paramsIITemp As New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.Binary)
                        paramsIITemp.Value = folist(ii).Secondary
                        params.Add(paramsIITemp)
                    End If
                End If
            Next
        Next
        Dim paramsitemp As New SQLiteParameter(ResourceStrings.qjg(5450), DbType.DateTime)
        paramsitemp.Value = Format(KaiShiRiQi, ResourceStrings.qjg(1838))
        params.Add(paramsitemp)
        Dim paramsjtemp As New SQLiteParameter(ResourceStrings.qjg(5462), DbType.DateTime)
        paramsjtemp.Value = Format(JieShuRiQi, ResourceStrings.qjg(1838))
        params.Add(paramsjtemp)
        ' The closing fragments are the same as in SearchByFieldsWithDates.
        sqlOWhere += IIf(sqlOWhere = "", ResourceStrings.qjg(24758), ResourceStrings.qjg(24844))
        Dim selectparams() As SQLiteParameter = params.ToArray
        selete = selete & sqlOWhere
        Dim objSQLite As New SqliteDatabase
        Return objSQLite.ExecuteDataSetWithParameters(selete, selectparams).Tables(0)
    End Function

    ''' <summary>
    ''' Combines the conditions of SearchByFieldsQuoted with the closing date fragments of
    ''' SearchByFieldsWithDatesPlain.
    ''' </summary>
    Public Shared Function SearchByFieldsWrapped(ByVal folist As List(Of StringPair), ByVal KaiShiRiQi As Date, ByVal JieShuRiQi As Date, Optional FeiLeiDaiMa As String = "") As DataTable
        Dim LiuShui As New LedgerRecord
        Dim sqlOWhere As String
        Dim selete As String
        If FeiLeiDaiMa = "" Then
            selete = ResourceStrings.qjg(5798) & LiuShui.BuildReport() & ResourceStrings.qjg(24288)
        Else
            selete = ResourceStrings.qjg(5798) & FeiLeiDaiMa & ResourceStrings.qjg(24288)
        End If

        sqlOWhere = ""
        Dim params As New List(Of SQLiteParameter)
        For ii = 0 To folist.Count - 1
            Dim hashlist = LiuShui.Rows.ToArray
            For i = 0 To hashlist.Length - 1
                Dim ht As Hashtable = hashlist(i)
                If ht(ResourceStrings.qjg(3318)).ToString.Equals(folist(ii).Primary) Then
                    ' The operator fragment is 6536, the same as in SearchByFieldsQuoted.
                    sqlOWhere += IIf(sqlOWhere = "", ResourceStrings.qjg(6474) & ht(ResourceStrings.qjg(3318)).ToString & ResourceStrings.qjg(6536) & ht(ResourceStrings.qjg(3318)).ToString, ResourceStrings.qjg(6500) & ht(ResourceStrings.qjg(3318)).ToString & ResourceStrings.qjg(6536) & ht(ResourceStrings.qjg(3318)).ToString)
                    If ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(3350) Then
                        Dim paramsIITemp As New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.DateTime)
                        paramsIITemp.Value = Convert.ToDateTime(folist(ii).Secondary)
                        params.Add(paramsIITemp)
                    ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(6520) Then
                        Dim paramsIITemp As New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.String)
                        ' Text values are wrapped in qjg(6468) on both sides, as in
                        ' SearchByFieldsQuoted.
                        paramsIITemp.Value = ResourceStrings.qjg(6468) & folist(ii).Secondary & ResourceStrings.qjg(6468)
                        params.Add(paramsIITemp)
                    ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(5194) Then
                        Dim paramsIITemp As New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.String)
                        paramsIITemp.Value = ResourceStrings.qjg(6468) & folist(ii).Secondary & ResourceStrings.qjg(6468)
                        params.Add(paramsIITemp)
                    ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(3334) Then
                        Dim paramsIITemp As New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.Int32)
                        paramsIITemp.Value = Convert.ToInt32(folist(ii).Secondary)
                        params.Add(paramsIITemp)
                    ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(3342) Then
                        Dim paramsIITemp As New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.Decimal)
                        paramsIITemp.Value = Convert.ToDecimal(folist(ii).Secondary)
                        params.Add(paramsIITemp)
                    ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(6528) Then
                        Dim paramsIITemp As New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.Binary)
                        paramsIITemp.Value = folist(ii).Secondary
                        params.Add(paramsIITemp)
                    End If
                End If
            Next
        Next
        Dim paramsitemp As New SQLiteParameter(ResourceStrings.qjg(5450), DbType.DateTime)
        paramsitemp.Value = Format(KaiShiRiQi, ResourceStrings.qjg(1838))
        params.Add(paramsitemp)
        Dim paramsjtemp As New SQLiteParameter(ResourceStrings.qjg(5462), DbType.DateTime)
        paramsjtemp.Value = Format(JieShuRiQi, ResourceStrings.qjg(1838))
        params.Add(paramsjtemp)
        ' The closing fragments are those of SearchByFieldsWithDatesPlain.
        sqlOWhere += IIf(sqlOWhere = "", ResourceStrings.qjg(24926), ResourceStrings.qjg(25012))
        Dim selectparams() As SQLiteParameter = params.ToArray
        selete = selete & sqlOWhere
        Dim objSQLite As New SqliteDatabase
        Return objSQLite.ExecuteDataSetWithParameters(selete, selectparams).Tables(0)
    End Function
#End Region

    ''' <summary>
    ''' Reads one record by id with statement 25094 and copies its ten columns into a new
    ''' LedgerRecord. With no matching row, the record is returned as its constructor left it, so a
    ''' caller can tell "not found" only from its field values.
    ''' </summary>
    Public Shared Function LoadRecord(ByVal id As Integer) As LedgerRecord
        Dim LiuShui As New LedgerRecord
        Dim sql_GetShuJu As String = ResourceStrings.qjg(25094)
        Dim params() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(6222), DbType.Int32)}
        params(0).Value = id
        Dim bx As New SqliteDatabase
        ' The reader is obtained before the Try, so if ExecuteReader2 throws, there is no reader
        ' for the Finally to close.
        Dim LiuShuiobj As SQLiteDataReader = bx.ExecuteReader2(sql_GetShuJu, params)
        ' Columns are read by position 0 to 9, so the statement must return them in this order.
        ' CLng, CDate, CDec and CStr throw InvalidCastException on DBNull, so any null column
        ' fails the whole load.
        Try
        ' Only the first row is read, and any further rows the statement returns are ignored.
        If LiuShuiobj.Read = True Then
            ' CLng accepts any numeric column value; an Int32 value of 7, for example, becomes 7L.
            LiuShui.ID = CLng(LiuShuiobj.GetValue(0))
            LiuShui.TianJiaRiQi = CDate(LiuShuiobj.GetValue(1))
            LiuShui.ShouZhiRiQi = CDate(LiuShuiobj.GetValue(2))
            LiuShui.XiangMuMingCheng = CStr(LiuShuiobj.GetValue(3))
            LiuShui.ShouZhiLeiXing = CStr(LiuShuiobj.GetValue(4))
            ' The three Decimal columns 5, 6 and 7 are in the same relative order as the three
            ' Decimal values InsertRecord binds.
            LiuShui.ShangQiYuE = CDec(LiuShuiobj.GetValue(5))
            LiuShui.CurrentBalance = CDec(LiuShuiobj.GetValue(6))
            LiuShui.ShouZhiJinE = CDec(LiuShuiobj.GetValue(7))
            LiuShui.Remark = CStr(LiuShuiobj.GetValue(8))
            LiuShui.RemarkRtf = CStr(LiuShuiobj.GetValue(9))
            LiuShuiobj.Close()
            Return LiuShui
        Else
            LiuShuiobj.Close()
            Return LiuShui
        End If
        Finally
            ' The Finally runs after either branch has already called Close. It also runs when a
            ' cast fails partway through, and that is the case that needs it.
            LiuShuiobj.Close()
        End Try
    End Function

    ''' <summary>
    ''' Decides whether a record exists from one numeric value returned by statement 25386. A value
    ''' of 3 gives True and 0 gives False.
    ''' </summary>
    Public Shared Function RecordExists(ByVal id As Long) As Boolean
        Dim sql_GetShuJu As String = ResourceStrings.qjg(25386)
        Dim params() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(6222), DbType.Int32)}
        params(0).Value = id
        Dim bx As New SqliteDatabase
        Dim reader As SQLiteDataReader = bx.ExecuteReader2(sql_GetShuJu, params)
        ' Only the first column of the first row is read. A positive value means found; no row
        ' means not found.
        If reader.Read Then
            ' Convert.ToInt32 accepts a value of any integer type and throws OverflowException
            ' above Int32.MaxValue.
            Dim cou As Integer = Convert.ToInt32(reader.GetValue(0))
            ' The reader is closed before the comparison, so every return path leaves it closed.
            reader.Close()
            If cou > 0 Then
                Return True
            Else
                Return False
            End If
        Else
            reader.Close()
            Return False
        End If
    End Function

    '添加内容
    Public Shared Function InsertRecord(ByVal record As Object) As Long
        ' DirectCast throws InvalidCastException for anything but a LedgerRecord. Nothing passes
        ' the cast and fails on the first property read.
        Dim LiuShui As LedgerRecord = DirectCast(record, LedgerRecord)
        ' Nine values are bound in a fixed order under names 13350, 26074, 9272, 23472, 26102,
        ' 26128, 26150, 7174 and 7192. Names 9272 and 23472 are the same ones
        ' SumAmountByPeriodWithFilters uses for its filters.
        Dim sql_InsertLiuShui As String = ResourceStrings.qjg(25480)
        Dim params() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(13350), DbType.DateTime),
                                           New SQLiteParameter(ResourceStrings.qjg(26074), DbType.DateTime),
                                           New SQLiteParameter(ResourceStrings.qjg(9272), DbType.String),
                                           New SQLiteParameter(ResourceStrings.qjg(23472), DbType.String),
                                           New SQLiteParameter(ResourceStrings.qjg(26102), DbType.Decimal),
                                           New SQLiteParameter(ResourceStrings.qjg(26128), DbType.Decimal),
                                           New SQLiteParameter(ResourceStrings.qjg(26150), DbType.Decimal),
                                           New SQLiteParameter(ResourceStrings.qjg(7174), DbType.String),
                                           New SQLiteParameter(ResourceStrings.qjg(7192), DbType.String)}
        ' ID is not among the bound values, so the record's own ID has no part in this statement.
        params(0).Value = LiuShui.TianJiaRiQi
        params(1).Value = LiuShui.ShouZhiRiQi
        params(2).Value = LiuShui.XiangMuMingCheng
        params(3).Value = LiuShui.ShouZhiLeiXing
        params(4).Value = LiuShui.ShangQiYuE
        params(5).Value = LiuShui.CurrentBalance
        params(6).Value = LiuShui.ShouZhiJinE
        params(7).Value = LiuShui.Remark
        params(8).Value = LiuShui.RemarkRtf
        Dim bx As New SqliteDatabase
        ' The result is the first column of the first row. Convert.ToInt64 turns Nothing into 0
        ' and throws on DBNull.
        Return Convert.ToInt64(bx.ExecuteScalar2(sql_InsertLiuShui, params))
    End Function

    ''' <summary>
    ''' Binds the record exactly as InsertRecord does, runs statement 26178 as a non-query and
    ''' reports whether any row was affected.
    ''' </summary>
    Public Shared Function CheckRecordDuplicate(ByVal record As Object) As Boolean
        ' The DirectCast rule is the same as in InsertRecord: only a LedgerRecord passes.
        Dim LiuShui As LedgerRecord = DirectCast(record, LedgerRecord)
        Dim sql_Update As String = ResourceStrings.qjg(26178)
        Dim params() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(13350), DbType.DateTime),
                                           New SQLiteParameter(ResourceStrings.qjg(26074), DbType.DateTime),
                                           New SQLiteParameter(ResourceStrings.qjg(9272), DbType.String),
                                           New SQLiteParameter(ResourceStrings.qjg(23472), DbType.String),
                                           New SQLiteParameter(ResourceStrings.qjg(26102), DbType.Decimal),
                                           New SQLiteParameter(ResourceStrings.qjg(26128), DbType.Decimal),
                                           New SQLiteParameter(ResourceStrings.qjg(26150), DbType.Decimal),
                                           New SQLiteParameter(ResourceStrings.qjg(7174), DbType.String),
                                           New SQLiteParameter(ResourceStrings.qjg(7192), DbType.String)}
        params(0).Value = LiuShui.TianJiaRiQi
        params(1).Value = LiuShui.ShouZhiRiQi
        params(2).Value = LiuShui.XiangMuMingCheng
        params(3).Value = LiuShui.ShouZhiLeiXing
        params(4).Value = LiuShui.ShangQiYuE
        params(5).Value = LiuShui.CurrentBalance
        params(6).Value = LiuShui.ShouZhiJinE
        params(7).Value = LiuShui.Remark
        params(8).Value = LiuShui.RemarkRtf
        Dim bx As New SqliteDatabase
        ' True only when the statement reports at least one affected row.
        If bx.ExecuteNonQuery2(sql_Update, params) > 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Binds the nine record values plus id under name 7686 and runs statement 26684. It returns
    ''' True when at least one row was affected, so an id that matches no row gives False.
    ''' </summary>
    Public Shared Function UpdateRecordWithId(ByVal record As Object, ByVal id As Long) As Boolean
        Dim LiuShui As LedgerRecord = DirectCast(record, LedgerRecord)
        Dim sql_Update As String = ResourceStrings.qjg(26684)
        Dim params() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(13350), DbType.DateTime),
                                           New SQLiteParameter(ResourceStrings.qjg(26074), DbType.DateTime),
                                           New SQLiteParameter(ResourceStrings.qjg(9272), DbType.String),
                                           New SQLiteParameter(ResourceStrings.qjg(23472), DbType.String),
                                           New SQLiteParameter(ResourceStrings.qjg(26102), DbType.Decimal),
                                           New SQLiteParameter(ResourceStrings.qjg(26128), DbType.Decimal),
                                           New SQLiteParameter(ResourceStrings.qjg(26150), DbType.Decimal),
                                           New SQLiteParameter(ResourceStrings.qjg(7174), DbType.String),
                                           New SQLiteParameter(ResourceStrings.qjg(7192), DbType.String),
                                           New SQLiteParameter(ResourceStrings.qjg(7686), DbType.Int32)}
        ' These nine assignments are identical to InsertRecord's, and the name list above repeats
        ' its array with one more entry, so the two lists have to change together.
        params(0).Value = LiuShui.TianJiaRiQi
        params(1).Value = LiuShui.ShouZhiRiQi
        params(2).Value = LiuShui.XiangMuMingCheng
        params(3).Value = LiuShui.ShouZhiLeiXing
        params(4).Value = LiuShui.ShangQiYuE
        params(5).Value = LiuShui.CurrentBalance
        params(6).Value = LiuShui.ShouZhiJinE
        params(7).Value = LiuShui.Remark
        params(8).Value = LiuShui.RemarkRtf
        ' id goes last and is bound as Int32 although it is a Long.
        params(9).Value = id
        Dim bx As New SqliteDatabase
        If bx.ExecuteNonQuery2(sql_Update, params) > 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Runs statement 27204 as a non-query with the id under name 6222 and turns the affected-row
    ''' count into a Boolean.
    ''' </summary>
    Public Shared Function HasChildRecords(ByVal id As Long) As Boolean
        Dim sql_Del As String = ResourceStrings.qjg(27204)
        Dim params() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(6222), DbType.Int32)}
        ' id is a Long assigned to an Int32-typed parameter, as in RecordExists and
        ' QueryRecordById.
        params(0).Value = id
        Dim bx As New SqliteDatabase
        ' True only when the non-query reports affected rows; otherwise False.
        If bx.ExecuteNonQuery2(sql_Del, params) > 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Loads one record by id like LoadRecord, but takes the column list from BuildSummary and
    ''' fills properties named in Rows through reflection, instead of assigning each property at a
    ''' fixed position.
    ''' </summary>
    Public Shared Function MapRecordByReflection(ByVal id As Long) As LedgerRecord
        Dim LiuShui As New LedgerRecord
        Dim t As Type = GetType(LedgerRecord)
        Dim fields As String = LiuShui.BuildSummary()
        ' Fragment 24616 is the same one QueryRecordById appends, so both select by id in the same
        ' way.
        Dim sql As String = ResourceStrings.qjg(5798) & fields & ResourceStrings.qjg(24616)
        Dim params() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(6222), DbType.Int32)}
        params(0).Value = id
        Dim bx As New SqliteDatabase
        Dim reader As SQLiteDataReader = bx.ExecuteReader2(sql, params)
        Try
        If reader.Read Then
            Dim index As Integer = 0
            ' If Rows holds entries named A and B in that order, column 0 goes to property A and
            ' column 1 to property B.
            For Each ht As Hashtable In LiuShui.Rows.ToArray
                ' Columns are matched to properties by position, so BuildSummary must list exactly
                ' the Rows entries, in Rows order. SetValue does not convert: a DBNull, or a value
                ' whose runtime type differs from the property's, makes it throw
                ' ArgumentException.
                t.GetProperty(ht(ResourceStrings.qjg(3318)).ToString).SetValue(LiuShui, reader.GetValue(index), Nothing)
                index += 1
            Next
            reader.Close()
            Return LiuShui
        Else
            reader.Close()
            Return LiuShui
        End If
        Finally
            ' As in LoadRecord, the Finally closes the reader when SetValue throws during the
            ' loop.
            reader.Close()
        End Try
    End Function

    ''' <summary>
    ''' Takes no parameters and maps only the first row returned. No row gives a default
    ''' LedgerRecord.
    ''' </summary>
    Public Shared Function BuildRecordFromReader() As LedgerRecord
        ' Maps the first row of the parameterless statement ending in fragment 27280 into a new
        ' LedgerRecord, using the same position-by-Rows rule as MapRecordByReflection.
        Dim LiuShui As New LedgerRecord
        Dim t As Type = GetType(LedgerRecord)
        Dim fields As String = LiuShui.BuildSummary()
        Dim sql As String = ResourceStrings.qjg(5798) & fields & ResourceStrings.qjg(27280)
        Dim bx As New SqliteDatabase
        ' Nothing is passed as the parameter array, so nothing is bound to the statement.
        Dim reader As SQLiteDataReader = bx.ExecuteReader2(sql, Nothing)
        If reader.Read Then
            Dim index As Integer = 0
            ' Columns must follow Rows order exactly, as in MapRecordByReflection. A mismatch
            ' makes SetValue throw, or puts a value into the wrong property when the types happen
            ' to agree.
            For Each ht As Hashtable In LiuShui.Rows.ToArray
                t.GetProperty(ht(ResourceStrings.qjg(3318)).ToString).SetValue(LiuShui, reader.GetValue(index), Nothing)
                index += 1
            Next
            reader.Close()
            Return LiuShui
        Else
            reader.Close()
            Return LiuShui
        End If
    End Function

    ''' <summary>
    ''' Builds the column and placeholder lists from the record's own Rows, skipping entries whose
    ''' value under one key equals a fixed resource text. Each placeholder is the field name with
    ''' the same prefix used for the parameter names.
    ''' </summary>
    Public Shared Function BindDynamicParameters(ByVal record As Object) As Boolean
        ' Makes three passes over the record's Rows: the first builds the column and placeholder
        ' lists, the second creates typed parameters and the third reads values by reflection. The
        ' statement then runs as a non-query.
        Dim LiuShui As LedgerRecord = DirectCast(record, LedgerRecord)
        Dim ziDuan As String = ""
        Dim canShu As String = ""
        Dim count As Integer = 0
        For Each ht As Hashtable In LiuShui.Rows.ToArray
            ' An entry is included by comparing its text under key 5114 with qjg(5108). An entry
            ' whose value there equals that text is left out of all three passes.
            If ht(ResourceStrings.qjg(5114)).ToString <> ResourceStrings.qjg(5108) Then
                ' The separator is left off only when the entry is the last one in Rows, not the
                ' last one included, so the final entry of Rows must pass the filter above or both
                ' the column and the placeholder lists end with a separator.
                If Not LiuShui.Rows.IndexOf(ht) = LiuShui.Rows.Count - 1 Then
                    ziDuan = ziDuan & ht(ResourceStrings.qjg(3318)).ToString & ResourceStrings.qjg(5240)
                    canShu = canShu & ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString & ResourceStrings.qjg(5240)
                Else
                    ziDuan = ziDuan & ht(ResourceStrings.qjg(3318)).ToString
                    canShu = canShu & ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString
                End If
                ' count equals the number of included entries. For Rows A, B, C and D with B
                ' excluded, the lists read A, C, D joined by qjg(5240), count is 3, and the
                ' parameters for A, C and D fill indexes 0, 1 and 2.
                count += 1
            End If
        Next
        ' The statement is fragment 27370, the column list, fragment 7846, the placeholder list
        ' and fragment 7868, in that order.
        Dim sql As String = ResourceStrings.qjg(27370) & ziDuan & ResourceStrings.qjg(7846) & canShu & ResourceStrings.qjg(7868)
        ' count is the number of included entries. With none it is 0, and params(-1) declares an
        ' empty array. The three loops must apply the same filter in the same Rows order so that
        ' index and j line up with the placeholders built above.
        Dim params(count - 1) As SQLiteParameter
        Dim index As Integer = 0
        For Each ht As Hashtable In LiuShui.Rows.ToArray
            If ht(ResourceStrings.qjg(5114)).ToString <> ResourceStrings.qjg(5108) Then
                ' Each included entry's type text must match one of these six branches; otherwise
                ' params(index) stays Nothing and setting its Value below throws
                ' NullReferenceException.
                If ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(3350) Then
                    params(index) = New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.DateTime)
                ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(6520) Then
                    params(index) = New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.String)
                ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(5194) Then
                    params(index) = New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.String)
                ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(3334) Then
                    params(index) = New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.Int32)
                ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(3342) Then
                    params(index) = New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.Decimal)
                ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(6528) Then
                    params(index) = New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.Binary)
                End If
                ' index advances for every included entry even when no branch matched, which keeps
                ' later parameters at the positions of their placeholders.
                index += 1
            End If
        Next
        Dim t As Type = GetType(LedgerRecord)
        Dim j As Integer = 0
        For Each ht As Hashtable In LiuShui.Rows.ToArray
            If ht(ResourceStrings.qjg(5114)).ToString <> ResourceStrings.qjg(5108) Then
                ' The value is read from the property of the same name on record. GetProperty
                ' returns Nothing when no public property has that name, and this line then
                ' throws.
                params(j).Value = t.GetProperty(ht(ResourceStrings.qjg(3318)).ToString).GetValue(record, Nothing)
                j += 1
            End If
        Next
        Dim bx As New SqliteDatabase
        ' The result is True when at least one row is affected, and False otherwise.
        If bx.ExecuteNonQuery2(sql, params) > 0 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Builds the same lists and parameters as BindDynamicParameters with a different closing
    ''' fragment. It returns the first column of the result as Long, which is 0 when that is
    ''' Nothing.
    ''' </summary>
    Public Shared Function InsertDynamicRecord(ByVal record As Object) As Long
        Dim LiuShui As LedgerRecord = DirectCast(record, LedgerRecord)
        Dim ziDuan As String = ""
        Dim canShu As String = ""
        Dim count As Integer = 0
        For Each ht As Hashtable In LiuShui.Rows.ToArray
            If ht(ResourceStrings.qjg(5114)).ToString <> ResourceStrings.qjg(5108) Then
                ' The same rule as in BindDynamicParameters applies: the last entry of Rows must
                ' be an included one.
                If Not LiuShui.Rows.IndexOf(ht) = LiuShui.Rows.Count - 1 Then
                    ziDuan = ziDuan & ht(ResourceStrings.qjg(3318)).ToString & ResourceStrings.qjg(5240)
                    canShu = canShu & ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString & ResourceStrings.qjg(5240)
                Else
                    ziDuan = ziDuan & ht(ResourceStrings.qjg(3318)).ToString
                    canShu = canShu & ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString
                End If
                count += 1
            End If
        Next
        ' Fragment 27422 is the only text that differs from BindDynamicParameters, which ends with
        ' 7868.
        Dim sql As String = ResourceStrings.qjg(27370) & ziDuan & ResourceStrings.qjg(7846) & canShu & ResourceStrings.qjg(27422)
        Dim params(count - 1) As SQLiteParameter
        Dim index As Integer = 0
        For Each ht As Hashtable In LiuShui.Rows.ToArray
            If ht(ResourceStrings.qjg(5114)).ToString <> ResourceStrings.qjg(5108) Then
                If ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(3350) Then
                    params(index) = New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.DateTime)
                ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(6520) Then
                    params(index) = New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.String)
                ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(5194) Then
                    params(index) = New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.String)
                ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(3334) Then
                    params(index) = New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.Int32)
                ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(3342) Then
                    params(index) = New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.Decimal)
                ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(6528) Then
                    params(index) = New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.Binary)
                End If
                index += 1
            End If
        Next
        Dim t As Type = GetType(LedgerRecord)
        Dim j As Integer = 0
        For Each ht As Hashtable In LiuShui.Rows.ToArray
            If ht(ResourceStrings.qjg(5114)).ToString <> ResourceStrings.qjg(5108) Then
                ' Values come from the record's properties, read by name as in
                ' BindDynamicParameters.
                params(j).Value = t.GetProperty(ht(ResourceStrings.qjg(3318)).ToString).GetValue(record, Nothing)
                j += 1
            End If
        Next
        Dim bx As New SqliteDatabase
        ' A DBNull scalar makes Convert.ToInt64 throw InvalidCastException, which reaches the
        ' caller.
        Return Convert.ToInt64(bx.ExecuteScalar2(sql, params))
    End Function

    ''' <summary>
    ''' Builds a field, operator and placeholder triple for every included entry, plus one trailing
    ''' id parameter.
    ''' </summary>
    Public Shared Function BindRowParameters(ByVal record As Object, ByVal id As Integer) As Boolean
        ' Builds a statement from fragment 27516, a list of field, operator and placeholder
        ' triples, and fragment 8044. It binds the included properties plus id and reports whether
        ' any row was affected.
        Dim LiuShui As LedgerRecord = DirectCast(record, LedgerRecord)
        Dim ziDuan As String = ""
        Dim count As Integer = 0
        For Each ht As Hashtable In LiuShui.Rows.ToArray
            If ht(ResourceStrings.qjg(5114)).ToString <> ResourceStrings.qjg(5108) Then
                ' Only the last entry of Rows omits the separator, so that entry must pass the
                ' filter above.
                If Not LiuShui.Rows.IndexOf(ht) = LiuShui.Rows.Count - 1 Then
                    ' Each triple repeats the field name around qjg(6492), the same join the
                    ' search conditions use. For Rows A, B and C, all included, the text is A,
                    ' 6492, A, separator, B, 6492, B, separator, C, 6492, C.
                    ziDuan = ziDuan & ht(ResourceStrings.qjg(3318)).ToString & ResourceStrings.qjg(6492) & ht(ResourceStrings.qjg(3318)).ToString & ResourceStrings.qjg(5240)
                Else
                    ziDuan = ziDuan & ht(ResourceStrings.qjg(3318)).ToString & ResourceStrings.qjg(6492) & ht(ResourceStrings.qjg(3318)).ToString
                End If
                count += 1
            End If
        Next
        ' Fragment 8044 is the only text after the list. The id parameter added after the loop is
        ' named qjg(7686).
        Dim sql As String = ResourceStrings.qjg(27516) & ziDuan & ResourceStrings.qjg(8044)
        ' Dim params(count) makes count + 1 slots: 0 to count - 1 for the fields and the last one
        ' for id. For example, 8 included fields give 9 parameters, with id at index 8.
        Dim params(count) As SQLiteParameter
        Dim index As Integer = 0
        For Each ht As Hashtable In LiuShui.Rows.ToArray
            If ht(ResourceStrings.qjg(5114)).ToString <> ResourceStrings.qjg(5108) Then
                If ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(3350) Then
                    params(index) = New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.DateTime)
                ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(6520) Then
                    params(index) = New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.String)
                ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(5194) Then
                    params(index) = New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.String)
                ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(3334) Then
                    params(index) = New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.Int32)
                ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(3342) Then
                    params(index) = New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.Decimal)
                ElseIf ht(ResourceStrings.qjg(3326)).ToString = ResourceStrings.qjg(6528) Then
                    params(index) = New SQLiteParameter(ResourceStrings.qjg(6514) & ht(ResourceStrings.qjg(3318)).ToString, DbType.Binary)
                End If
                ' index counts included entries only, so at the end of the loop it equals count,
                ' the slot kept for id.
                index += 1
            End If
        Next
        ' The id parameter uses the same name as in UpdateRecordWithId.
        params(count) = New SQLiteParameter(ResourceStrings.qjg(7686), DbType.Int32)
        Dim t As Type = GetType(LedgerRecord)
        Dim j As Integer = 0
        For Each ht As Hashtable In LiuShui.Rows.ToArray
            If ht(ResourceStrings.qjg(5114)).ToString <> ResourceStrings.qjg(5108) Then
                ' j stops at count - 1, and the id slot is filled separately below.
                params(j).Value = t.GetProperty(ht(ResourceStrings.qjg(3318)).ToString).GetValue(record, Nothing)
                j += 1
            End If
        Next
        ' id is an Integer here, unlike the Long ids of UpdateRecordWithId and RecordExists.
        params(count).Value = id
        Dim bx As New SqliteDatabase
        ' The result is True when at least one row is affected, and False otherwise.
        If bx.ExecuteNonQuery2(sql, params) > 0 Then
            Return True
        End If
        Return False
    End Function

End Class
End Namespace
