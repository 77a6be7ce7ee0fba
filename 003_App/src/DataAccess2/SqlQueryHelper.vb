Imports System.Data.SQLite
Imports DataAccess
Imports ProjectData
Imports Pairing

Namespace DataAccess2
''' <summary>
''' Provides shared query, insert, update and soft-delete helpers for the JiLuZiJinLiuShui table,
''' each of which constructs its own SqliteDatabase, binds named SQLiteParameter values and returns
''' a DataTable, scalar, Boolean or ProjectRecord. No state is kept between calls, so the methods
''' can be called in any order. Many statements take their clause text from ProjectRecord
''' (BuildRowText, BuildDetailText) or from a caller-supplied condition string, which is spliced in
''' as raw SQL rather than bound. The field-driven methods walk ProjectRecord.Rows, a list of
''' Hashtables keyed by 表中字段, 数据类型 and 列定义, to build column lists and typed parameters and to read
''' or write properties by reflection.
''' </summary>
Class SqlQueryHelper
#Region "资金流水记录"
    ''' <summary>
    ''' 获取两个时间点之间发生的支出金额总额
    ''' </summary>
    Public Shared Function CalculateSumBetween(startDate As DateTime, endDate As DateTime) As Decimal
        ' LeiBie=2 restricts the sum to one category of row, and BETWEEN includes both bounds.
        ' SQLite's SUM returns NULL rather than 0 when no row matches.
        Dim sql As String = "SELECT Sum(JinE) FROM JiLuZiJinLiuShui WHERE LeiBie=2 AND GouMaiShiJian BETWEEN @StartDate AND @EndDate"
        Dim args() As SQLiteParameter = {New SQLiteParameter("@StartDate", DbType.DateTime), _
                                         New SQLiteParameter("@EndDate", DbType.DateTime)}
        args(0).Value = startDate
        args(1).Value = endDate
        Dim dal As New SqliteDatabase
        Dim ret As Decimal = 0
        Dim total As Object = dal.ExecuteScalar2(sql, args)
        ' When the range matches no rows the scalar is DBNull, so ret keeps its initial 0 instead
        ' of Convert throwing.
        If Not IsDBNull(total) Then ret = Convert.ToDecimal(total)
        Return ret
    End Function
    ''' <summary>
    ''' 获取两个时间点之间收入总额
    ''' </summary>
    Public Shared Function CountBetween(startDate As DateTime, endDate As DateTime) As Long
        ' Same shape as CalculateSumBetween but over LeiBie = 1. The sum is returned as a Long.
        Dim sql As String = "SELECT Sum(JinE) FROM JiLuZiJinLiuShui WHERE LeiBie = 1 AND  GouMaiShiJian BETWEEN @StartDate AND @EndDate"
        Dim args() As SQLiteParameter = {New SQLiteParameter("@StartDate", DbType.DateTime), _
                                         New SQLiteParameter("@EndDate", DbType.DateTime)}
        args(0).Value = startDate
        args(1).Value = endDate
        Dim dal As New SqliteDatabase
        Dim ret As Long = 0
        Dim total As Object = dal.ExecuteScalar2(sql, args)
        ' Convert.ToInt64 rounds a fractional sum to the nearest whole number, with ties going to
        ' the even value: 10.5 becomes 10 and 11.5 becomes 12. A DBNull result (no matching rows)
        ' leaves 0.
        If Not IsDBNull(total) Then ret = Convert.ToInt64(total)
        Return ret
    End Function

    ''' <summary>
    ''' 获取包含数据的所有年份
    ''' </summary>
    Public Shared Function LoadFirstColumnValues(ByVal parentCode As Object) As List(Of String)
        ' Returns each distinct year value stored for one ShangJiBianHao, largest first. The order
        ' follows the column's stored values, so text years compare as strings.
        Dim sql As String = "SELECT DISTINCT year FROM JiLuZiJinLiuShui WHERE ShangJiBianHao = @ShangJiBianHao ORDER BY year desc"
        Dim args() As SQLiteParameter = {New SQLiteParameter("@ShangJiBianHao", DbType.String)}
        args(0).Value = parentCode

        Dim dt As New DataTable
        Dim dal As New SqliteDatabase
        ' Tables(0) is the single result set of the SELECT.
        dt = dal.ExecuteDataSetWithParameters(sql, args).Tables(0)
        Dim ret As New List(Of String)
        ' If reading a row throws, the values gathered so far are still returned instead of the
        ' exception. A DBNull cell becomes an empty string through ToString.
        Try
            For i As Integer = 0 To dt.Rows.Count - 1
                ret.Add(dt.Rows(i).Item(0).ToString)
            Next
            Return ret
        Catch ex As Exception
            Return ret
        End Try
    End Function
    ''' <summary>
    ''' 获取包含数据的所有月份
    ''' </summary>
    Public Shared Function LoadFirstColumnNames(ByVal parentCode As Object) As List(Of String)
        ' Mirrors LoadFirstColumnValues for the month column, again largest stored value first.
        Dim sql As String = "SELECT DISTINCT month FROM JiLuZiJinLiuShui WHERE ShangJiBianHao = @ShangJiBianHao ORDER BY month desc"
        Dim args() As SQLiteParameter = {New SQLiteParameter("@ShangJiBianHao", DbType.String)}
        args(0).Value = parentCode

        Dim dt As New DataTable
        Dim dal As New SqliteDatabase
        dt = dal.ExecuteDataSetWithParameters(sql, args).Tables(0)
        Dim ret As New List(Of String)
        Try
            For i As Integer = 0 To dt.Rows.Count - 1
                ret.Add(dt.Rows(i).Item(0).ToString)
            Next
            Return ret
        Catch ex As Exception
            Return ret
        End Try
    End Function
    ''' <summary>
    ''' 获取所有没有被删除的资金流水记录
    ''' </summary>
    Public Shared Function GetItemTable(Optional ByVal condition As String = "") As DataTable
        Dim Sql As String
        Dim se As New ProjectRecord
        ' An empty condition falls back to the record's own BuildRowText clause. Otherwise the
        ' caller's text is inserted verbatim between the table name and ORDER BY, so it must be a
        ' complete, valid clause such as a WHERE fragment.
        If condition = "" Then
            ' No space is added before "order by" here, so the clause text from BuildRowText has
            ' to end with whitespace for the statement to parse.
            Sql = "SELECT * FROM JiLuZiJinLiuShui " & se.BuildRowText & "order by GouMaiShiJian desc"
        Else
            Sql = "SELECT * FROM JiLuZiJinLiuShui " & condition & " order by GouMaiShiJian desc"
        End If

        Dim h As New SqliteDatabase
        Dim dt As DataTable
        dt = h.ExecuteDataSet(Sql).Tables(0)
        Return dt
    End Function
    ''' <summary>
    ''' 获取指定时间段内的所有资金流水记录
    ''' </summary>
    Public Shared Function GetItemsBetween(ByVal startDate As DateTime, ByVal endDate As DateTime, Optional ByVal condition As String = "") As DataTable
        Dim Sql As String
        Dim se As New ProjectRecord
        ' Both branches only place clause text before ORDER BY. The date parameters below take
        ' effect only when that text contains @StartDate and @EndDate placeholders.
        If condition = "" Then
            Sql = "SELECT * FROM JiLuZiJinLiuShui " & se.BuildRowText & "order by GouMaiShiJian desc"
        Else
            ' As in the default branch, nothing separates condition from "order by", so a caller's
            ' condition must end with a space.
            Sql = "SELECT * FROM JiLuZiJinLiuShui " & condition & "order by GouMaiShiJian desc"
        End If

        Dim arg() As SQLiteParameter = _
        {New SQLiteParameter("@StartDate", DbType.DateTime), _
        New SQLiteParameter("@EndDate", DbType.DateTime)}
        ' Format writes each date as text with the time forced to 00:00:00. A start of 15:30 on
        ' some day therefore binds as the beginning of that day, and the value passed is a string
        ' even though the DbType is DateTime.
        arg(0).Value = Format(startDate, "yyyy-MM-dd 00:00:00")
        arg(1).Value = Format(endDate, "yyyy-MM-dd 00:00:00")

        Dim h As New SqliteDatabase
        Dim dt As DataTable
        dt = h.ExecuteDataSetWithParameters(Sql, arg).Tables(0)
        Return dt
    End Function
    ''' <summary>
    ''' 获取指定时间段内的所有资金流水记录
    ''' </summary>
    Public Shared Function GetItemsByDateAndField(ByVal startDate As DateTime, ByVal endDate As DateTime, ByVal parentCode As Object, Optional ByVal condition As String = "") As DataTable
        Dim Sql As String
        Dim se As New ProjectRecord
        If condition = "" Then
            ' The clause text is placed between the ShangJiBianHao test and " AND GouMaiShiJian
            ' BETWEEN", so BuildRowText or condition must be empty or a fragment that continues a
            ' WHERE clause, such as one beginning with AND.
            Sql = "SELECT * FROM JiLuZiJinLiuShui WHERE ShangJiBianHao = @ShangJiBianHao " & se.BuildRowText & " AND GouMaiShiJian BETWEEN @StartDate AND @EndDate order by GouMaiShiJian desc"
        Else
            Sql = "SELECT * FROM JiLuZiJinLiuShui WHERE ShangJiBianHao = @ShangJiBianHao " & condition & " AND GouMaiShiJian BETWEEN @StartDate AND @EndDate order by GouMaiShiJian desc"
        End If

        ' Parameters are matched to placeholders by name, so their order in this array need not
        ' follow the SQL.
        Dim arg() As SQLiteParameter = _
         {New SQLiteParameter("@StartDate", DbType.DateTime), _
         New SQLiteParameter("@EndDate", DbType.DateTime), _
         New SQLiteParameter("@ShangJiBianHao", DbType.String)}
        arg(0).Value = Format(startDate, "yyyy-MM-dd 00:00:00")
        ' The end bound is also midnight at the start of endDate's day. Because BETWEEN compares
        ' against that instant, a record at 09:00 on the end day falls outside the range unless
        ' endDate is moved to the next day.
        arg(1).Value = Format(endDate, "yyyy-MM-dd 00:00:00")
        arg(2).Value = parentCode

        Dim h As New SqliteDatabase
        Dim dt As DataTable
        dt = h.ExecuteDataSetWithParameters(Sql, arg).Tables(0)
        Return dt
    End Function
    ''' <summary>
    ''' 获取指定上级编号下面的所有资金流水记录
    ''' </summary>
    Public Shared Function GetItemsByParentCode(ByVal parentCode As Long, Optional ByVal condition As String = "") As DataTable
        Dim Sql As String
        Dim se As New ProjectRecord
        If condition = "" Then
            ' Both branches filter on ShangJiBianHao first and append the clause text directly
            ' after it, so the text must be able to follow a WHERE condition.
            Sql = "SELECT * FROM JiLuZiJinLiuShui WHERE ShangJiBianHao = @ShangJiBianHao " & se.BuildRowText & " order by GouMaiShiJian desc"
        Else
            Sql = "SELECT * FROM JiLuZiJinLiuShui WHERE ShangJiBianHao = @ShangJiBianHao " & condition & " order by GouMaiShiJian desc"
        End If

        Dim arg() As SQLiteParameter = _
        {New SQLiteParameter("@ShangJiBianHao", DbType.Int32)}
        ' The Long parentCode is bound to a parameter declared as Int32.
        arg(0).Value = parentCode

        Dim h As New SqliteDatabase
        Dim dt As DataTable
        dt = h.ExecuteDataSetWithParameters(Sql, arg).Tables(0)
        Return dt
    End Function
    ''' <summary>
    ''' 获取指定人员的所有资金流水记录
    ''' </summary>
    Public Shared Function GetItemsByName(ByVal name As Object, Optional ByVal condition As String = "") As DataTable
        Dim Sql As String
        Dim se As New ProjectRecord
        If condition = "" Then
            ' Only the generic clause text shapes this query. The name bound to @GouMaiJiLu
            ' filters rows only when that text contains an @GouMaiJiLu placeholder.
            Sql = "SELECT * FROM JiLuZiJinLiuShui " & se.BuildRowText & " order by GouMaiShiJian desc"
        Else
            Sql = "SELECT * FROM JiLuZiJinLiuShui " & condition & " order by GouMaiShiJian desc"
        End If

        Dim arg() As SQLiteParameter = _
        {New SQLiteParameter("@GouMaiJiLu", DbType.String)}
        arg(0).Value = name
        Dim h As New SqliteDatabase
        Dim dt As DataTable
        dt = h.ExecuteDataSetWithParameters(Sql, arg).Tables(0)
        Return dt
    End Function

    ''' <summary>
    ''' 获取指定分类下面的所有收入支出记录
    ''' </summary>
    Public Shared Function GetItemsByKeyword(ByVal keyword As Object, Optional ByVal condition As String = "") As DataTable
        Dim Sql As String
        Dim se As New ProjectRecord
        If condition = "" Then
            ' " AND FenLei = @FenLei" is always appended, so the clause text before it must
            ' already open a WHERE clause for the AND to attach to.
            Sql = "SELECT * FROM JiLuZiJinLiuShui " & se.BuildRowText & " AND FenLei = @FenLei order by GouMaiShiJian desc"
        Else
            Sql = "SELECT * FROM JiLuZiJinLiuShui " & condition & " AND FenLei = @FenLei order by GouMaiShiJian desc"
        End If
        Dim arg() As SQLiteParameter = _
        {New SQLiteParameter("@FenLei", DbType.String)}
        ' DirectCast requires keyword to be a String or Nothing, and any other type throws
        ' InvalidCastException. Nothing yields "%%". The value is compared with = in the SQL
        ' above.
        arg(0).Value = "%" & DirectCast(keyword, String) & "%"

        Dim h As New SqliteDatabase
        Dim dt As DataTable
        dt = h.ExecuteDataSetWithParameters(Sql, arg).Tables(0)
        Return dt
    End Function
    ''' <summary>
    ''' 获取指定查询条件下的所有资金流水记录
    ''' </summary>
    Public Shared Function SearchItemsByFilters(ByVal filters As List(Of StringPair), Optional ByVal condition As String = "") As DataTable
        Dim Sql As String
        Dim se As New ProjectRecord
        ' The base statement is chosen exactly as in GetItemItemsByParentCode's siblings; the
        ' filter text built below is then appended after it.
        If condition = "" Then
            Sql = "SELECT * FROM JiLuZiJinLiuShui " & se.BuildRowText & " order by GouMaiShiJian desc"
        Else
            Sql = "SELECT * FROM JiLuZiJinLiuShui " & condition & " order by GouMaiShiJian desc"
        End If

        Dim tj As String = ""
        Dim args As New List(Of SQLiteParameter)
        ' For each filter, every column description in se.Rows is scanned. A filter whose Primary
        ' names no 表中字段 adds neither text nor a parameter, so unknown keys are silently ignored.
        For i As Integer = 0 To filters.Count - 1
            For Each o As Hashtable In se.Rows.ToArray
                ' String.Equals here is an ordinal, case-sensitive comparison, so "fenlei" does
                ' not match "FenLei".
                If o("表中字段").ToString.Equals(filters(i).Primary) Then
                    ' IIf evaluates both branches before choosing. The first matched field starts
                    ' the fragment with "(" and each later one is prefixed with " AND(". The
                    ' placeholder name is the column name itself, e.g. FenLei binds @FenLei.
                    tj += IIf(tj = "", "(" & o("表中字段").ToString & "=@" & o("表中字段").ToString, " AND" & "(" & o("表中字段").ToString & "=@" & o("表中字段").ToString)
                    ' The column's declared .NET type name selects the DbType and the conversion
                    ' of the filter's text value. Convert.ToDateTime, ToInt32 and ToDecimal throw
                    ' FormatException on text they cannot parse.
                    If o("数据类型").ToString = "System.DateTime" Then
                        Dim arg As New SQLiteParameter("@" & o("表中字段").ToString, DbType.DateTime)
                        arg.Value = Convert.ToDateTime(filters(i).Secondary)
                        args.Add(arg)
                    ElseIf o("数据类型").ToString = "System.String" Then
                        Dim arg As New SQLiteParameter("@" & o("表中字段").ToString, DbType.String)
                        arg.Value = filters(i).Secondary
                        args.Add(arg)
                    ElseIf o("数据类型").ToString = "System.Text.StringBuilder" Then
                        Dim arg As New SQLiteParameter("@" & o("表中字段").ToString, DbType.String)
                        arg.Value = filters(i).Secondary
                        args.Add(arg)
                    ElseIf o("数据类型").ToString = "System.Int32" Then
                        Dim arg As New SQLiteParameter("@" & o("表中字段").ToString, DbType.Int32)
                        arg.Value = Convert.ToInt32(filters(i).Secondary)
                        args.Add(arg)
                    ElseIf o("数据类型").ToString = "System.Decimal" Then
                        Dim arg As New SQLiteParameter("@" & o("表中字段").ToString, DbType.Decimal)
                        arg.Value = Convert.ToDecimal(filters(i).Secondary)
                        args.Add(arg)
                    ElseIf o("数据类型").ToString = "System.Byte[]" Then
                        Dim arg As New SQLiteParameter("@" & o("表中字段").ToString, DbType.Binary)
                        arg.Value = filters(i).Secondary
                        args.Add(arg)
                    End If
                End If
            Next
        Next

        ' The parameter list becomes the array form that ExecuteDataSetWithParameters takes. Its
        ' length equals the number of typed matches.
        Dim sqs() As SQLiteParameter = args.ToArray
        ' The accumulated filter text is concatenated onto the end of the statement built above.
        Sql += tj
        Dim h As New SqliteDatabase
        Return h.ExecuteDataSetWithParameters(Sql, sqs).Tables(0)
    End Function

    ''' <summary>
    ''' 获取指定查询条件下的数量
    ''' </summary>
    Public Shared Function SearchItemsByLikeFilters(ByVal filters As List(Of StringPair), Optional ByVal condition As String = "") As DataTable
        Dim Sql As String
        Dim se As New ProjectRecord
        If condition = "" Then
            ' Selecting the constant 1 returns one single-column row per matching record, so the
            ' row count of the returned table is the number of matches.
            Sql = "SELECT 1 FROM JiLuZiJinLiuShui " & se.BuildRowText & " order by GouMaiShiJian desc"
        Else
            Sql = "SELECT 1 FROM JiLuZiJinLiuShui " & condition & " order by GouMaiShiJian desc"
        End If

        Dim tj As String = ""
        Dim args As New List(Of SQLiteParameter)
        For i As Integer = 0 To filters.Count - 1
            For Each o As Hashtable In se.Rows.ToArray
                ' The matching and fragment building follow SearchItemsByFilters. Only the way
                ' string values are bound differs.
                If o("表中字段").ToString.Equals(filters(i).Primary) Then
                    tj += IIf(tj = "", "(" & o("表中字段").ToString & "=@" & o("表中字段").ToString, " AND" & "(" & o("表中字段").ToString & "=@" & o("表中字段").ToString)
                    If o("数据类型").ToString = "System.DateTime" Then
                        Dim arg As New SQLiteParameter("@" & o("表中字段").ToString, DbType.DateTime)
                        arg.Value = Convert.ToDateTime(filters(i).Secondary)
                        args.Add(arg)
                    ElseIf o("数据类型").ToString = "System.String" Then
                        Dim arg As New SQLiteParameter("@" & o("表中字段").ToString, DbType.String)
                        ' String values are wrapped in % on both sides, e.g. "abc" binds as
                        ' "%abc%". Numeric, date and binary values are converted exactly as in
                        ' SearchItemsByFilters.
                        arg.Value = "%" & filters(i).Secondary & "%"
                        args.Add(arg)
                    ElseIf o("数据类型").ToString = "System.Text.StringBuilder" Then
                        Dim arg As New SQLiteParameter("@" & o("表中字段").ToString, DbType.String)
                        arg.Value = "%" & filters(i).Secondary & "%"
                        args.Add(arg)
                    ElseIf o("数据类型").ToString = "System.Int32" Then
                        Dim arg As New SQLiteParameter("@" & o("表中字段").ToString, DbType.Int32)
                        arg.Value = Convert.ToInt32(filters(i).Secondary)
                        args.Add(arg)
                    ElseIf o("数据类型").ToString = "System.Decimal" Then
                        Dim arg As New SQLiteParameter("@" & o("表中字段").ToString, DbType.Decimal)
                        arg.Value = Convert.ToDecimal(filters(i).Secondary)
                        args.Add(arg)
                    ElseIf o("数据类型").ToString = "System.Byte[]" Then
                        Dim arg As New SQLiteParameter("@" & o("表中字段").ToString, DbType.Binary)
                        arg.Value = filters(i).Secondary
                        args.Add(arg)
                    End If
                End If
            Next
        Next

        Dim sqs() As SQLiteParameter = args.ToArray
        Sql += tj

        Dim dt As New SqliteDatabase
        Return dt.ExecuteDataSetWithParameters(Sql, sqs).Tables(0)
    End Function

#End Region

#Region "资金流水记录实体查询"
    ''' <summary>
    ''' 以编号获取资金流水记录对象
    ''' </summary>
    Public Shared Function LoadItemByNumber(ByVal id As Integer) As ProjectRecord
        ' When no row has the given ID, the method returns a new ProjectRecord with its default
        ' property values.
        Dim bo As New ProjectRecord
        Dim sql As String = "SELECT * FROM JiLuZiJinLiuShui WHERE ID = @ID"
        Dim args() As SQLiteParameter = {New SQLiteParameter("@ID", DbType.Int32)}
        args(0).Value = id

        Dim h As New SqliteDatabase
        Dim reader As SQLiteDataReader
        reader = h.ExecuteReader2(sql, args)
        Try
        ' Columns are read by ordinal 0 to 4 and assigned into properties without explicit
        ' conversion, so the table's column order must match this mapping.
        If reader.Read Then
            bo.ID = reader.GetValue(0)
            bo.XiangMuMingCheng = reader.GetValue(1)
            bo.Remarks = reader.GetValue(2)
            bo.ShangJiBianHao = reader.GetValue(3)
            bo.SortOrder = reader.GetValue(4)
            reader.Close()
            Return bo
        Else
            reader.Close()
            Return bo
        End If
        Finally
            reader.Close()
        End Try
    End Function
#End Region

#Region "判断记录是否存在"
    ''' <summary>
    ''' 判断指定编号的记录是否存在
    ''' </summary>
    Public Shared Function ItemExists(ByVal id As Long) As Boolean
        ' COUNT(1) always yields exactly one row, so Read succeeds and the answer depends only on
        ' whether the count is above zero. The Else branch is reached only if the reader returns
        ' no row at all.
        Dim sql As String = "SELECT COUNT(1) FROM JiLuZiJinLiuShui WHERE ID=@ID"
        Dim args() As SQLiteParameter = {New SQLiteParameter("@ID", DbType.Int32)}
        args(0).Value = id
        Dim h As New SqliteDatabase
        Dim reader As SQLiteDataReader
        reader = h.ExecuteReader2(sql, args)
        '数量
        Dim _c As Integer = 0
        If reader.Read Then
            _c = Convert.ToInt32(reader.GetValue(0))
            reader.Close()
            If _c > 0 Then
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
    ''' 判断指定编号的记录是否存在
    ''' </summary>
    Public Shared Function HasChildItems(ByVal id As Long) As Boolean
        ' Counts rows whose ID equals id and returns True when at least one exists, the same
        ' statement and logic as ItemExists.
        Dim sql As String = "SELECT COUNT(1) FROM JiLuZiJinLiuShui WHERE ID=@ID"
        Dim args() As SQLiteParameter = {New SQLiteParameter("@ID", DbType.Int32)}
        args(0).Value = id
        Dim h As New SqliteDatabase
        Dim reader As SQLiteDataReader
        reader = h.ExecuteReader2(sql, args)
        '数量
        Dim _c As Integer = 0
        If reader.Read Then
            _c = Convert.ToInt32(reader.GetValue(0))
            reader.Close()
            If _c > 0 Then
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
    ''' 判断指定分类是否已存在
    ''' </summary>
    Public Shared Function NameExists(ByVal name As Object) As Boolean
        ' Exact equality on FenLei, with no pattern matching. The 1=1 term has no effect on the
        ' result.
        Dim sql As String = "SELECT COUNT(1) FROM JiLuZiJinLiuShui WHERE 1=1 AND FenLei=@FenLei"
        Dim args() As SQLiteParameter = {New SQLiteParameter("@FenLei", DbType.String)}
        args(0).Value = name
        Dim h As New SqliteDatabase
        Dim reader As SQLiteDataReader
        reader = h.ExecuteReader2(sql, args)
        '数量
        Dim _c As Integer = 0
        If reader.Read Then
            _c = Convert.ToInt32(reader.GetValue(0))
            reader.Close()
            If _c > 0 Then
                Return True
            Else
                Return False
            End If
        Else
            reader.Close()
            Return False
        End If
    End Function
#End Region

    ''' <summary>
    ''' 数据添加
    ''' </summary>
    Public Shared Function InsertItem(ByVal item As Object) As Long
        ' ProjectRecord properties are mapped positionally: XiangMuMingCheng to FenLei, Remarks to
        ' JinE, ShangJiBianHao to LeiBie and SortOrder to GouMaiShiJian. DirectCast throws
        ' InvalidCastException if item is not a ProjectRecord.
        Dim sql As String = "INSERT INTO JiLuZiJinLiuShui(FenLei,JinE,LeiBie,GouMaiShiJian) values(@FenLei,@JinE,@LeiBie,@GouMaiShiJian)"
        Dim args() As SQLiteParameter = _
        {New SQLiteParameter("@FenLei", DbType.String), _
        New SQLiteParameter("@JinE", DbType.String), _
        New SQLiteParameter("@LeiBie", DbType.Int32), _
        New SQLiteParameter("@GouMaiShiJian", DbType.Int32)}
        args(0).Value = DirectCast(item, ProjectRecord).XiangMuMingCheng
        args(1).Value = DirectCast(item, ProjectRecord).Remarks
        args(2).Value = DirectCast(item, ProjectRecord).ShangJiBianHao
        args(3).Value = DirectCast(item, ProjectRecord).SortOrder

        Dim h As New SqliteDatabase
        ' The scalar returned for the INSERT is converted to Int64. A Nothing result becomes 0.
        Return Convert.ToInt64(h.ExecuteScalar2(sql, args))
    End Function

#Region "数据修改"
    ''' <summary>
    ''' 数据修改
    ''' </summary>
    Public Shared Function NameIsTaken(ByVal item As Object) As Boolean
        Dim str As String
        ' Rewrites FenLei, JinE and LeiBie using the same property mapping as InsertItem. The row
        ' is chosen by ID, which is bound from SortOrder.
        str = "UPDATE JiLuZiJinLiuShui SET FenLei=@FenLei,JinE=@JinE,LeiBie=@LeiBie WHERE ID=@ID"
        Dim args() As SQLiteParameter = _
        {New SQLiteParameter("@FenLei", DbType.String), _
        New SQLiteParameter("@JinE", DbType.String), _
        New SQLiteParameter("@LeiBie", DbType.Int32), _
        New SQLiteParameter("@ID", DbType.Int32)}

        args(0).Value = DirectCast(item, ProjectRecord).XiangMuMingCheng
        args(1).Value = DirectCast(item, ProjectRecord).Remarks
        args(2).Value = DirectCast(item, ProjectRecord).ShangJiBianHao
        args(3).Value = DirectCast(item, ProjectRecord).SortOrder
        Dim o As New SqliteDatabase
        ' True when at least one row changed, so an ID that matches no row returns False.
        If o.ExecuteNonQuery2(str, args) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region "资料添加加资金"
    ''' <summary>
    ''' 资料添加加资金
    ''' </summary>
    Public Shared Function UpdateItem(ByVal item As Object, ByVal parentCode As Long) As Boolean
        Dim sql As String
        ' Only @ShangJiBianHao appears in this statement, and it receives parentCode. The four
        ' values bound from the record's properties are not referenced by the SQL text.
        sql = "SELECT COUNT(1) FROM JiLuZiJinLiuShui WHERE 1=1 AND ShangJiBianHao=@ShangJiBianHao"
        Dim args() As SQLiteParameter = _
        {New SQLiteParameter("@FenLei", DbType.String), _
        New SQLiteParameter("@JinE", DbType.String), _
        New SQLiteParameter("@LeiBie", DbType.Int32), _
        New SQLiteParameter("@GouMaiShiJian", DbType.Int32), _
        New SQLiteParameter("@ShangJiBianHao", DbType.Int32)}
        args(0).Value = DirectCast(item, ProjectRecord).XiangMuMingCheng
        args(1).Value = DirectCast(item, ProjectRecord).Remarks
        args(2).Value = DirectCast(item, ProjectRecord).ShangJiBianHao
        args(3).Value = DirectCast(item, ProjectRecord).SortOrder
        args(4).Value = parentCode
        Dim h As New SqliteDatabase
        Dim _n As Integer = 0
        _n = h.ExecuteNonQuery2(sql, args)
        If _n > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region "资金流水记录金额转移调用"
    ''' <summary>
    ''' 资金流水记录金额转移调用
    ''' </summary>
    Public Shared Function SortSlotTaken(ByVal targetCode As Long, ByVal id As Long) As Boolean
        Dim sql As String
        ' Moves record id under a new parent by rewriting its ShangJiBianHao. The placeholder
        ' @OutinCurrency carries targetCode.
        sql = "UPDATE JiLuZiJinLiuShui SET ShangJiBianHao=@OutinCurrency WHERE ID=@ID"
        Dim args() As SQLiteParameter = _
        {New SQLiteParameter("@ID", DbType.Int32), _
        New SQLiteParameter("@OutinCurrency", DbType.Int32)}
        args(0).Value = id
        args(1).Value = targetCode
        Dim h As New SqliteDatabase
        Dim _n As Integer = 0
        _n = h.ExecuteNonQuery2(sql, args)
        ' Returns False when no row has the given ID.
        If _n > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region "资金流水记录删除单行标识删除"
    ''' <summary>
    ''' 资金流水记录删除单行标识删除
    ''' </summary>
    Public Shared Function IdExists(ByVal id As Long) As Boolean
        Dim sql As String
        ' Marks the row with DeleteId=1 instead of removing it, so the record stays in the table.
        ' Whether other queries skip it depends on the clause text they use.
        sql = "UPDATE JiLuZiJinLiuShui SET DeleteId=1 WHERE ID=@ID"
        Dim args() As SQLiteParameter = _
        {New SQLiteParameter("@ID", DbType.Int32)}
        args(0).Value = id
        Dim h As New SqliteDatabase
        Dim _n As Integer = 0
        _n = h.ExecuteNonQuery2(sql, args)
        If _n > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region "资金流水记录实体读取"
    ''' <summary>
    ''' 获取指定编号的资金流水记录对象
    ''' </summary>
    Public Shared Function LoadItemById(ByVal id As Long) As ProjectRecord
        Dim bo As New ProjectRecord
        Dim t As Type = GetType(ProjectRecord)
        ' BuildDetailText supplies the whole clause after the table name, and it must contain an
        ' @ID placeholder for id to select the row.
        Dim ziDuan As String = bo.BuildDetailText
        Dim sql As String
        sql = "SELECT * FROM JiLuZiJinLiuShui " & ziDuan & " order by GouMaiShiJian desc"
        Dim args() As SQLiteParameter = _
        {New SQLiteParameter("@ID", DbType.Int32)}
        args(0).Value = id
        Dim h As New SqliteDatabase
        Dim reader As SQLiteDataReader
        reader = h.ExecuteReader2(sql, args)
        Try
        ' Only the first row is read. If none is returned, an unfilled ProjectRecord comes back.
        If reader.Read Then
            Dim i As Integer = 0
            ' The i-th reader column is written to the property named by the i-th entry of Rows.
            ' SELECT * column order must therefore match Rows order, and every 表中字段 must name a
            ' public property of ProjectRecord whose type accepts the stored value.
            For Each x As Hashtable In bo.Rows.ToArray
                t.GetProperty(x("表中字段").ToString).SetValue(bo, reader.GetValue(i), Nothing)
                i += 1
            Next
            reader.Close()
            Return bo
        Else
            reader.Close()
            Return bo
        End If
        Finally
            reader.Close()
        End Try
    End Function
#End Region

#Region "按字段定义添加资金流水记录"
    ''' <summary>
    ''' 按字段定义添加资金流水记录
    ''' </summary>
    Public Shared Function BuildFilterWhereClause(ByVal item As Object) As Boolean
        ' Builds an INSERT over three passes of Rows: column and placeholder lists, then typed
        ' parameters, then values read by reflection. Rows whose 列定义 is "0" are skipped in every
        ' pass, and each included row keeps the same slot throughout.
        Dim ziDuan As String = ""
        Dim canshu As String = ""
        Dim n As Integer = 0
        For Each x As Hashtable In CType(item, ProjectRecord).Rows.ToArray
            If x("列定义").ToString <> "0" Then
                ' Commas are decided by position in the full Rows list. For example, Rows ID(0),
                ' FenLei(1), JinE(1) give "FenLei,JinE" and "@FenLei,@JinE", with n = 2.
                If Not CType(item, ProjectRecord).Rows.IndexOf(x) = CType(item, ProjectRecord).Rows.Count - 1 Then
                    ziDuan = ziDuan & x("表中字段").ToString & ","
                    canshu = canshu & "@" & x("表中字段").ToString & ","
                Else
                    ziDuan = ziDuan & x("表中字段").ToString
                    canshu = canshu & "@" & x("表中字段").ToString
                End If
                n += 1
            End If
        Next

        Dim sql As String = "INSERT INTO JiLuZiJinLiuShui(" & ziDuan & ") values(" & canshu & ")"
        ' VB array bounds are inclusive, so args(n - 1) holds exactly n slots, one per included
        ' column. When n is 0 the array is empty.
        Dim args(n - 1) As SQLiteParameter
        Dim ix As Integer = 0
        For Each x As Hashtable In CType(item, ProjectRecord).Rows.ToArray
            If x("列定义").ToString <> "0" Then
                ' Every included row's 数据类型 must be one of the six names handled here. Otherwise
                ' its slot stays Nothing and setting its Value below throws
                ' NullReferenceException.
                If x("数据类型").ToString = "System.DateTime" Then
                    args(ix) = New SQLiteParameter("@" & x("表中字段").ToString, DbType.DateTime)
                ElseIf x("数据类型").ToString = "System.String" Then
                    args(ix) = New SQLiteParameter("@" & x("表中字段").ToString, DbType.String)
                ElseIf x("数据类型").ToString = "System.Text.StringBuilder" Then
                    args(ix) = New SQLiteParameter("@" & x("表中字段").ToString, DbType.String)
                ElseIf x("数据类型").ToString = "System.Int32" Then
                    args(ix) = New SQLiteParameter("@" & x("表中字段").ToString, DbType.Int32)
                ElseIf x("数据类型").ToString = "System.Decimal" Then
                    args(ix) = New SQLiteParameter("@" & x("表中字段").ToString, DbType.Decimal)
                ElseIf x("数据类型").ToString = "System.Byte[]" Then
                    args(ix) = New SQLiteParameter("@" & x("表中字段").ToString, DbType.Binary)
                End If

                ix += 1
            End If
        Next

        Dim t As Type = GetType(ProjectRecord)
        Dim i As Integer = 0
        ' This pass applies the same 列定义 filter in the same order, so i lands on the slot created
        ' for the same column.
        For Each x As Hashtable In CType(item, ProjectRecord).Rows.ToArray
            If x("列定义").ToString <> "0" Then
                ' GetValue reads the property named by 表中字段 from item. A name with no matching
                ' public property makes GetProperty return Nothing and the call throw.
                args(i).Value = t.GetProperty(x("表中字段").ToString).GetValue(item, Nothing)
                i += 1
            End If
        Next

        Dim dw As New SqliteDatabase
        ' True when the INSERT affected at least one row.
        If dw.ExecuteNonQuery2(sql, args) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

#Region "按字段定义添加资金流水记录并返回结果"
    ''' <summary>
    ''' 按字段定义添加资金流水记录并返回结果
    ''' </summary>
    Public Shared Function CountItemsByFilters(ByVal item As Object) As Long
        ' Builds and binds the INSERT exactly as BuildFilterWhereClause does. The difference is
        ' that the statement runs through ExecuteScalar2 and its scalar result is returned as a
        ' Long.
        Dim ziDuan As String = ""
        Dim canshu As String = ""
        Dim n As Integer = 0
        For Each x As Hashtable In CType(item, ProjectRecord).Rows.ToArray
            If x("列定义").ToString <> "0" Then
                If Not CType(item, ProjectRecord).Rows.IndexOf(x) = CType(item, ProjectRecord).Rows.Count - 1 Then
                    ziDuan = ziDuan & x("表中字段").ToString & ","
                    canshu = canshu & "@" & x("表中字段").ToString & ","
                Else
                    ziDuan = ziDuan & x("表中字段").ToString
                    canshu = canshu & "@" & x("表中字段").ToString
                End If
                n += 1
            End If
        Next

        Dim sql As String = "INSERT INTO JiLuZiJinLiuShui(" & ziDuan & ") values(" & canshu & ")"
        Dim args(n - 1) As SQLiteParameter
        Dim ix As Integer = 0
        For Each x As Hashtable In CType(item, ProjectRecord).Rows.ToArray
            If x("列定义").ToString <> "0" Then
                If x("数据类型").ToString = "System.DateTime" Then
                    args(ix) = New SQLiteParameter("@" & x("表中字段").ToString, DbType.DateTime)
                ElseIf x("数据类型").ToString = "System.String" Then
                    args(ix) = New SQLiteParameter("@" & x("表中字段").ToString, DbType.String)
                ElseIf x("数据类型").ToString = "System.Text.StringBuilder" Then
                    args(ix) = New SQLiteParameter("@" & x("表中字段").ToString, DbType.String)
                ElseIf x("数据类型").ToString = "System.Int32" Then
                    args(ix) = New SQLiteParameter("@" & x("表中字段").ToString, DbType.Int32)
                ElseIf x("数据类型").ToString = "System.Decimal" Then
                    args(ix) = New SQLiteParameter("@" & x("表中字段").ToString, DbType.Decimal)
                ElseIf x("数据类型").ToString = "System.Byte[]" Then
                    args(ix) = New SQLiteParameter("@" & x("表中字段").ToString, DbType.Binary)
                End If

                ix += 1
            End If
        Next

        Dim t As Type = GetType(ProjectRecord)
        Dim i As Integer = 0
        For Each x As Hashtable In CType(item, ProjectRecord).Rows.ToArray
            If x("列定义").ToString <> "0" Then
                args(i).Value = t.GetProperty(x("表中字段").ToString).GetValue(item, Nothing)
                i += 1
            End If
        Next

        Dim dw As New SqliteDatabase
        Dim n1 As Long
        ' A Nothing scalar converts to 0.
        n1 = Convert.ToInt64(dw.ExecuteScalar2(sql, args))

        Return n1
    End Function
#End Region

#Region "按字段定义修改资金流水记录"
    ''' <summary>
    ''' 按字段定义修改资金流水记录
    ''' </summary>
    Public Shared Function FillFilterParameters(ByVal item As Object, ByVal id As Integer) As Boolean
        ' Builds an UPDATE whose SET list pairs each included column with a same-named
        ' placeholder. For example, included FenLei and JinE give "FenLei=@FenLei,JinE=@JinE" and
        ' n = 2.
        Dim canshu As String = ""
        Dim n As Integer = 0
        For Each x As Hashtable In CType(item, ProjectRecord).Rows.ToArray
            If x("列定义").ToString <> "0" Then
                If Not CType(item, ProjectRecord).Rows.IndexOf(x) = CType(item, ProjectRecord).Rows.Count - 1 Then
                    canshu = canshu & x("表中字段").ToString & "=@" & x("表中字段").ToString & ","
                Else
                    canshu = canshu & x("表中字段").ToString & "=@" & x("表中字段").ToString
                End If
                n += 1
            End If
        Next

        Dim sql As String = "UPDATE JiLuZiJinLiuShui SET " & canshu & " WHERE ID=@ID"
        ' args(n) allocates n + 1 slots: indices 0 to n - 1 for the SET columns and index n for
        ' @ID. With two columns that makes args(0..2).
        Dim args(n) As SQLiteParameter
        Dim ix As Integer = 0
        For Each x As Hashtable In CType(item, ProjectRecord).Rows.ToArray
            If x("列定义").ToString <> "0" Then
                If x("数据类型").ToString = "System.DateTime" Then
                    args(ix) = New SQLiteParameter("@" & x("表中字段").ToString, DbType.DateTime)
                ElseIf x("数据类型").ToString = "System.String" Then
                    args(ix) = New SQLiteParameter("@" & x("表中字段").ToString, DbType.String)
                ElseIf x("数据类型").ToString = "System.Text.StringBuilder" Then
                    args(ix) = New SQLiteParameter("@" & x("表中字段").ToString, DbType.String)
                ElseIf x("数据类型").ToString = "System.Int32" Then
                    args(ix) = New SQLiteParameter("@" & x("表中字段").ToString, DbType.Int32)
                ElseIf x("数据类型").ToString = "System.Decimal" Then
                    args(ix) = New SQLiteParameter("@" & x("表中字段").ToString, DbType.Decimal)
                ElseIf x("数据类型").ToString = "System.Byte[]" Then
                    args(ix) = New SQLiteParameter("@" & x("表中字段").ToString, DbType.Binary)
                End If

                ix += 1
            End If
        Next
        ' The ID parameter takes the extra last slot, so it must be created after the column loop
        ' has filled slots 0 to n - 1.
        args(n) = New SQLiteParameter("@ID", DbType.Int32)

        Dim t As Type = GetType(ProjectRecord)
        Dim i As Integer = 0
        For Each x As Hashtable In CType(item, ProjectRecord).Rows.ToArray
            If x("列定义").ToString <> "0" Then
                ' The values come from item's properties in the same filtered order used to create
                ' the parameters.
                args(i).Value = t.GetProperty(x("表中字段").ToString).GetValue(item, Nothing)
                i += 1
            End If
        Next
        ' The id argument, not any property of item, selects the row to update.
        args(n).Value = id

        Dim dw As New SqliteDatabase
        ' Returns False when no row has the given ID.
        If dw.ExecuteNonQuery2(sql, args) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function
#End Region

End Class
End Namespace
