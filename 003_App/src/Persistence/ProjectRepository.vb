' Shared functions that read and write project records in a SQLite database: date-range totals and
' counts, name lists, table lookups, filtered searches, existence checks, and insert, update and
' delete. Each call takes its SQL text from numbered ResourceStrings fragments, binds values
' through a SQLiteParameter array, and runs one ExecuteScalar2, ExecuteNonQuery2, ExecuteReader2
' or ExecuteDataSet call on a fresh SqliteDatabase. The generic filter, load and save methods are
' driven by ProjectRecord.Rows, a list of Hashtables that gives each column a name and a type tag.
' The order of those rows fixes the column order in the SQL, the parameter slots and the mapping
' to ProjectRecord properties through reflection. Several methods let the caller pass source text
' that replaces the text a new ProjectRecord would supply.
Imports System.Data.SQLite
Imports DataAccess
Imports Projects
Imports Pairing
Imports Localization

Namespace Persistence

    ''' <summary>
    ''' The class holds no fields and every member is Shared, so no state carries between calls and
    ''' they may be made in any order.
    ''' </summary>
    Friend Class ProjectRepository

        '统计指定时间段的总额
        Public Shared Function SumBetweenDates(d As DateTime, e As DateTime) As Decimal
            ' Runs a scalar query over the range d to e, binding both bounds as DateTime values.
            ' Convert.ToDecimal turns a Nothing result into 0 and raises InvalidCastException on a
            ' DBNull result.
            Dim sql As String
            sql = ResourceStrings.GetString(18784)

            ' Every date-range query here uses these two parameter names, so the statement text
            ' must refer to exactly these names.
            Dim sqlitePars As SQLiteParameter() = {
                New SQLiteParameter(ResourceStrings.GetString(5450), DbType.DateTime),
                New SQLiteParameter(ResourceStrings.GetString(5462), DbType.DateTime)
                 }

            ' Slot 0 carries the start bound and slot 1 the end bound. Swapping them would send
            ' each bound to the other placeholder.
            sqlitePars(0).Value = d
            sqlitePars(1).Value = e
            Dim x As New SqliteDatabase
            Return Convert.ToDecimal(x.ExecuteScalar2(sql, sqlitePars))
        End Function

        '统计指定时间段的数量
        Public Shared Function CountBetweenDates(d As DateTime, e As DateTime) As Long
            ' Uses the same range binding as SumBetweenDates but converts the scalar with
            ' Convert.ToInt64. A Nothing result becomes 0 and a DBNull result raises
            ' InvalidCastException.
            Dim sql As String
            sql = ResourceStrings.GetString(18938)

            Dim sqlitePars As SQLiteParameter() = {
                New SQLiteParameter(ResourceStrings.GetString(5450), DbType.DateTime),
                New SQLiteParameter(ResourceStrings.GetString(5462), DbType.DateTime)
                 }

            sqlitePars(0).Value = d
            sqlitePars(1).Value = e
            Dim x As New SqliteDatabase
            Return Convert.ToInt64(x.ExecuteScalar2(sql, sqlitePars))
        End Function

        ''' <summary>
        ''' Returns the first column of each result row as text, after binding d as a string under
        ''' the name that LoadTableBetweenDatesByKey also uses.
        ''' </summary>
        Public Shared Function ListNamesByKey(d As Object) As List(Of String)
            Dim sql As String = ResourceStrings.GetString(19094)
            Dim sqlitePars As SQLiteParameter() = {
                New SQLiteParameter(ResourceStrings.GetString(5766), DbType.String)}
            sqlitePars(0).Value = d

            Dim dt As New DataTable
            Dim x As New SqliteDatabase
            ' Only the first DataTable of the returned set is read. An exception from the query
            ' itself is outside the Try below and reaches the caller.
            dt = x.ExecuteDataSetWithParameters(sql, sqlitePars).Tables(0)

            Dim l As New List(Of String)

            ' Any exception while copying rows ends the loop and returns the names gathered so
            ' far. A partial list therefore looks the same as a complete one.
            Try
                For i As Integer = 0 To dt.Rows.Count - 1
                    ' A DBNull cell adds an empty string, because DBNull.ToString returns
                    ' String.Empty.
                    l.Add(dt.Rows(i)(0).ToString)
                Next
                Return l
            Catch ex As Exception
                Return l
            End Try
        End Function

        ''' <summary>
        ''' Works like ListNamesByKey, with the same parameter name and type, and differs only in
        ''' the statement text it looks up.
        ''' </summary>
        Public Shared Function ListNamesByCode(d As Object) As List(Of String)
            Dim sql As String = ResourceStrings.GetString(19226)
            Dim sqlitePars As SQLiteParameter() = {
                New SQLiteParameter(ResourceStrings.GetString(5766), DbType.String)}
            sqlitePars(0).Value = d

            Dim dt As New DataTable
            Dim x As New SqliteDatabase
            dt = x.ExecuteDataSetWithParameters(sql, sqlitePars).Tables(0)

            Dim l As New List(Of String)

            Try
                For i As Integer = 0 To dt.Rows.Count - 1
                    l.Add(dt.Rows(i)(0).ToString)
                Next
                Return l
            Catch ex As Exception
                Return l
            End Try
        End Function

        ''' <summary>
        ''' Places source text between two ResourceStrings fragments. With no argument the text
        ''' comes from a new ProjectRecord's BuildDisplayPath and is closed by one fragment; caller
        ''' text is closed by a different fragment, so the two paths build different statements.
        ''' </summary>
        Public Shared Function LoadTable(Optional d As String = "") As DataTable
            Dim sql As String
            Dim r As New ProjectRecord
            ' VB string equality treats Nothing as "", so passing Nothing also takes the
            ' BuildDisplayPath branch.
            If d = "" Then
                sql = ResourceStrings.GetString(5798) & r.BuildDisplayPath() & ResourceStrings.GetString(19384)
            Else
                ' The caller's text is concatenated into the statement, not bound as a parameter.
                ' It must already be valid SQL for this position.
                sql = ResourceStrings.GetString(5798) & d & ResourceStrings.GetString(19474)
            End If

            ' The statement has no parameters, so it runs through ExecuteDataSet, and the first
            ' table is returned.
            Dim x As New SqliteDatabase
            Return x.ExecuteDataSet(sql).Tables(0)
        End Function

        ''' <summary>
        ''' Unlike LoadTable, both branches end with the same closing fragment, so only the source
        ''' text differs between them.
        ''' </summary>
        Public Shared Function LoadTableBetweenDates(d As DateTime, e As DateTime, Optional o As String = "") As DataTable
            Dim sql As String
            Dim r As New ProjectRecord
            If o = "" Then
                sql = ResourceStrings.GetString(5798) & r.BuildDisplayPath() & ResourceStrings.GetString(19522)
            Else
                sql = ResourceStrings.GetString(5798) & o & ResourceStrings.GetString(19522)
            End If

            Dim sqlitePars As SQLiteParameter() = {
                New SQLiteParameter(ResourceStrings.GetString(5450), DbType.DateTime),
                New SQLiteParameter(ResourceStrings.GetString(5462), DbType.DateTime)
                 }

            ' The bounds are bound as text made by Format with a pattern from ResourceStrings,
            ' although the parameters are declared DbType.DateTime. SumBetweenDates binds DateTime
            ' values instead. Changing the pattern changes the exact text sent for each bound.
            sqlitePars(0).Value = Format(d, ResourceStrings.GetString(1838))
            sqlitePars(1).Value = Format(e, ResourceStrings.GetString(1838))
            Dim x As New SqliteDatabase
            Return x.ExecuteDataSetWithParameters(sql, sqlitePars).Tables(0)
        End Function

        ''' <summary>
        ''' Binds o as a third, string-typed parameter next to the two range bounds. It uses the
        ''' same parameter name that ListNamesByKey uses.
        ''' </summary>
        Public Shared Function LoadTableBetweenDatesByKey(d As DateTime, e As DateTime, o As Object, Optional tableName As String = "") As DataTable
            Dim sql As String
            Dim r As New ProjectRecord
            If tableName = "" Then
                sql = ResourceStrings.GetString(5798) & r.BuildDisplayPath() & ResourceStrings.GetString(19638)
            Else
                sql = ResourceStrings.GetString(5798) & tableName & ResourceStrings.GetString(19638)
            End If

            Dim sqlitePars As SQLiteParameter() = {
                New SQLiteParameter(ResourceStrings.GetString(5450), DbType.DateTime),
                New SQLiteParameter(ResourceStrings.GetString(5462), DbType.DateTime),
                New SQLiteParameter(ResourceStrings.GetString(5766), DbType.String)
                 }

            ' Formats the range as text, as LoadTableBetweenDates does. o is bound with no
            ' conversion.
            sqlitePars(0).Value = Format(d, ResourceStrings.GetString(1838))
            sqlitePars(1).Value = Format(e, ResourceStrings.GetString(1838))
            sqlitePars(2).Value = o
            Dim x As New SqliteDatabase
            Return x.ExecuteDataSetWithParameters(sql, sqlitePars).Tables(0)
        End Function

        ''' <summary>
        ''' Binds d under the parameter name that GetById and DeleteById use, declared Int32 while d
        ''' is a Long. The closing fragment is the one LoadEntityById reuses.
        ''' </summary>
        Public Shared Function LoadTableByParentId(d As Long, Optional e As String = "") As DataTable
            Dim sql As String
            Dim r As New ProjectRecord
            If e = "" Then
                sql = ResourceStrings.GetString(5798) & r.BuildDisplayPath() & ResourceStrings.GetString(19798)
            Else
                sql = ResourceStrings.GetString(5798) & e & ResourceStrings.GetString(19798)
            End If

            Dim sqlitePars As SQLiteParameter() = {
                New SQLiteParameter(ResourceStrings.GetString(6222), DbType.Int32)}
            sqlitePars(0).Value = d

            Dim x As New SqliteDatabase
            Return x.ExecuteDataSetWithParameters(sql, sqlitePars).Tables(0)
        End Function

        ''' <summary>
        ''' Binds d as a string under the name that InsertRecord uses for XiangMuMingCheng and that
        ''' HasRecordsByName also uses.
        ''' </summary>
        Public Shared Function LoadTableByName(d As Object, Optional e As String = "") As DataTable
            Dim sql As String
            Dim r As New ProjectRecord
            If e = "" Then
                sql = ResourceStrings.GetString(5798) & r.BuildDisplayPath() & ResourceStrings.GetString(19872)
            Else
                sql = ResourceStrings.GetString(5798) & e & ResourceStrings.GetString(19872)
            End If

            Dim sqlitePars As SQLiteParameter() = {
                New SQLiteParameter(ResourceStrings.GetString(9272), DbType.String)}
            sqlitePars(0).Value = d

            Dim x As New SqliteDatabase
            Return x.ExecuteDataSetWithParameters(sql, sqlitePars).Tables(0)
        End Function

        ''' <summary>
        ''' Before binding, d is wrapped on both sides with the same fragment that
        ''' QueryWithLikeFilters places around its text values.
        ''' </summary>
        Public Shared Function LoadTableByKeyword(d As Object, Optional e As String = "") As DataTable
            Dim sql As String
            Dim r As New ProjectRecord
            If e = "" Then
                sql = ResourceStrings.GetString(5798) & r.BuildDisplayPath() & ResourceStrings.GetString(20002)
            Else
                sql = ResourceStrings.GetString(5798) & e & ResourceStrings.GetString(20002)
            End If

            ' This parameter is declared DbType.String, under the name that GetById declares as
            ' Int32.
            Dim sqlitePars As SQLiteParameter() = {
                New SQLiteParameter(ResourceStrings.GetString(6222), DbType.String)}
            sqlitePars(0).Value = ResourceStrings.GetString(6468) & CStr(d) & ResourceStrings.GetString(6468)

            Dim x As New SqliteDatabase
            Return x.ExecuteDataSetWithParameters(sql, sqlitePars).Tables(0)
        End Function

        ''' <summary>
        ''' Builds a filtered query from a list of pairs. For each pair, every ProjectRecord row
        ''' whose name equals Primary adds one condition and one parameter, which carries Secondary
        ''' converted according to that row's type tag.
        ''' </summary>
        Public Shared Function QueryWithFilters(d As List(Of StringPair), Optional e As String = "") As DataTable
            Dim sql As String
            Dim r As New ProjectRecord
            If e = "" Then
                sql = ResourceStrings.GetString(5798) & r.BuildDisplayPath() & ResourceStrings.GetString(19474)
            Else
                sql = ResourceStrings.GetString(5798) & e & ResourceStrings.GetString(19474)
            End If

            ' The first condition gets one leading fragment and each later condition another, so
            ' the conditions join in the order the pairs are given.
            Dim where As String = ""
            Dim pars As New List(Of SQLiteParameter)
            Dim sqlitePars As SQLiteParameter()
            Dim x As SqliteDatabase

            ' The outer loop walks the pairs and the inner loop walks all column rows. A Primary
            ' that matches no row adds nothing. If no pair matches, where stays empty and the base
            ' statement runs with no parameters.
            For i As Integer = 0 To d.Count - 1
                For Each h As Hashtable In r.Rows.ToArray()
                    ' String.Equals compares ordinally, so the match is exact and case-sensitive.
                    If h(ResourceStrings.GetString(3318)).ToString().Equals(d(i).Primary) Then
                        ' IIf evaluates both branch strings on every match and returns Object,
                        ' which + joins onto where. Each condition puts the column name on both
                        ' sides of an operator fragment. The parameter added below is named with a
                        ' prefix fragment plus the same column name, so the two names must line
                        ' up.
                        where = where + IIf(where = "",
                            ResourceStrings.GetString(6474) & h(ResourceStrings.GetString(3318)).ToString() & ResourceStrings.GetString(6492) & h(ResourceStrings.GetString(3318)).ToString(),
                            ResourceStrings.GetString(6500) & h(ResourceStrings.GetString(3318)).ToString() & ResourceStrings.GetString(6492) & h(ResourceStrings.GetString(3318)).ToString())

                        ' The type tag selects the DbType and the conversion. Convert.ToDateTime,
                        ' ToInt32 and ToDecimal raise FormatException on text they cannot parse. A
                        ' tag that matches none of the branches adds a condition without a
                        ' parameter.
                        If h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(3350) Then
                            Dim p As New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.DateTime)
                            p.Value = Convert.ToDateTime(d(i).Secondary)
                            pars.Add(p)
                        ElseIf h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(6520) Then
                            Dim p As New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.String)
                            p.Value = d(i).Secondary
                            pars.Add(p)
                        ElseIf h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(5194) Then
                            Dim p As New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.String)
                            p.Value = d(i).Secondary
                            pars.Add(p)
                        ElseIf h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(3334) Then
                            Dim p As New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.Int32)
                            p.Value = Convert.ToInt32(d(i).Secondary)
                            pars.Add(p)
                        ElseIf h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(3342) Then
                            Dim p As New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.Decimal)
                            p.Value = Convert.ToDecimal(d(i).Secondary)
                            pars.Add(p)
                        ElseIf h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(6528) Then
                            ' The binary case passes Secondary as it is, with no conversion.
                            Dim p As New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.Binary)
                            p.Value = d(i).Secondary
                            pars.Add(p)
                        End If
                    End If
                Next
            Next

            ' The parameters follow the order in which the conditions were added, one per matched
            ' row that has a recognised tag.
            sqlitePars = pars.ToArray()
            ' where is appended directly after the base statement, so the base text must be able
            ' to accept the condition fragments that follow it.
            sql += where
            x = New SqliteDatabase
            Return x.ExecuteDataSetWithParameters(sql, sqlitePars).Tables(0)
        End Function

        ''' <summary>
        ''' Same structure as QueryWithFilters, but each condition uses a different operator
        ''' fragment. The two string-typed tags wrap Secondary with the fragment that
        ''' LoadTableByKeyword uses; the other types are bound as in QueryWithFilters.
        ''' </summary>
        Public Shared Function QueryWithLikeFilters(d As List(Of StringPair), Optional e As String = "") As DataTable
            Dim sql As String
            Dim r As New ProjectRecord
            If e = "" Then
                sql = ResourceStrings.GetString(5798) & r.BuildDisplayPath() & ResourceStrings.GetString(19474)
            Else
                sql = ResourceStrings.GetString(5798) & e & ResourceStrings.GetString(19474)
            End If

            Dim where As String = ""
            Dim pars As New List(Of SQLiteParameter)
            Dim sqlitePars As SQLiteParameter()
            Dim x As SqliteDatabase

            ' As in QueryWithFilters, a Primary that matches no row contributes nothing, and an
            ' empty list runs only the base statement.
            For i As Integer = 0 To d.Count - 1
                For Each h As Hashtable In r.Rows.ToArray()
                    If h(ResourceStrings.GetString(3318)).ToString().Equals(d(i).Primary) Then
                        where = where + IIf(where = "",
                            ResourceStrings.GetString(6474) & h(ResourceStrings.GetString(3318)).ToString() & ResourceStrings.GetString(6536) & h(ResourceStrings.GetString(3318)).ToString(),
                            ResourceStrings.GetString(6500) & h(ResourceStrings.GetString(3318)).ToString() & ResourceStrings.GetString(6536) & h(ResourceStrings.GetString(3318)).ToString())

                        If h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(3350) Then
                            Dim p As New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.DateTime)
                            p.Value = Convert.ToDateTime(d(i).Secondary)
                            pars.Add(p)
                        ElseIf h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(6520) Then
                            Dim p As New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.String)
                            ' For example, a Secondary of abc is bound as that fragment, then abc,
                            ' then the fragment again.
                            p.Value = ResourceStrings.GetString(6468) & d(i).Secondary & ResourceStrings.GetString(6468)
                            pars.Add(p)
                        ElseIf h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(5194) Then
                            Dim p As New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.String)
                            p.Value = ResourceStrings.GetString(6468) & d(i).Secondary & ResourceStrings.GetString(6468)
                            pars.Add(p)
                        ElseIf h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(3334) Then
                            Dim p As New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.Int32)
                            ' Numeric, date and binary values are not wrapped, so those columns
                            ' are bound exactly as QueryWithFilters binds them.
                            p.Value = Convert.ToInt32(d(i).Secondary)
                            pars.Add(p)
                        ElseIf h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(3342) Then
                            Dim p As New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.Decimal)
                            p.Value = Convert.ToDecimal(d(i).Secondary)
                            pars.Add(p)
                        ElseIf h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(6528) Then
                            Dim p As New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.Binary)
                            p.Value = d(i).Secondary
                            pars.Add(p)
                        End If
                    End If
                Next
            Next

            ' The array holds the parameters in condition order. The statement is then completed
            ' by appending where.
            sqlitePars = pars.ToArray()
            sql += where
            x = New SqliteDatabase
            Return x.ExecuteDataSetWithParameters(sql, sqlitePars).Tables(0)
        End Function

        '获取项目
        Public Shared Function GetById(d As Integer) As ProjectRecord
            ' Returns a new ProjectRecord that keeps its default values when no row matches d, so
            ' the result alone cannot show whether the ID exists. Only the first row is read.
            Dim r As New ProjectRecord
            Dim sql As String = ResourceStrings.GetString(20086)
            Dim sqlitePars As SQLiteParameter() = {
                New SQLiteParameter(ResourceStrings.GetString(6222), DbType.Int32)}
            sqlitePars(0).Value = d

            Dim x As New SqliteDatabase
            Dim dr As SQLiteDataReader
            dr = x.ExecuteReader2(sql, sqlitePars)

            Try
            ' Columns are read by position 0 to 4, so the statement must select them in the order
            ' ID, XiangMuMingCheng, Remark, ShangJiBianHao, SortOrder. CStr and CLng raise
            ' InvalidCastException on a DBNull column.
            If dr.Read() Then
                r.ID = CLng(dr.GetValue(0))
                r.XiangMuMingCheng = CStr(dr.GetValue(1))
                r.Remark = CStr(dr.GetValue(2))
                r.ShangJiBianHao = CLng(dr.GetValue(3))
                r.SortOrder = CLng(dr.GetValue(4))
                dr.Close()
                Return r
            Else
                dr.Close()
                Return r
            End If
            Finally
                ' Finally runs on every exit, including an exception from a column conversion, so
                ' the reader is closed on that path too.
                dr.Close()
            End Try
        End Function

        ''' <summary>
        ''' Reads the first column of the first row as a count and returns True only when the count
        ''' is above zero. No row at all gives False.
        ''' </summary>
        Public Shared Function ExistsById(d As Long) As Boolean
            Dim sql As String = ResourceStrings.GetString(20266)
            Dim sqlitePars As SQLiteParameter() = {
                New SQLiteParameter(ResourceStrings.GetString(6222), DbType.Int32)}
            sqlitePars(0).Value = d

            Dim x As New SqliteDatabase
            Dim dr As SQLiteDataReader
            dr = x.ExecuteReader2(sql, sqlitePars)

            If dr.Read() Then
                ' Convert.ToInt32 raises InvalidCastException on DBNull and OverflowException on a
                ' count beyond the Int32 range.
                Dim total As Integer = Convert.ToInt32(dr.GetValue(0))
                dr.Close()
                If total > 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                dr.Close()
                Return False
            End If
        End Function

        ''' <summary>
        ''' Applies the same count test as ExistsById, but binds d under the name that carries
        ''' ShangJiBianHao in InsertRecord.
        ''' </summary>
        Public Shared Function HasRecordsById(d As Long) As Boolean
            Dim sql As String = ResourceStrings.GetString(20368)
            Dim sqlitePars As SQLiteParameter() = {
                New SQLiteParameter(ResourceStrings.GetString(16788), DbType.Int32)}
            sqlitePars(0).Value = d

            Dim x As New SqliteDatabase
            Dim dr As SQLiteDataReader
            dr = x.ExecuteReader2(sql, sqlitePars)

            If dr.Read() Then
                Dim total As Integer = Convert.ToInt32(dr.GetValue(0))
                dr.Close()
                If total > 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                dr.Close()
                Return False
            End If
        End Function

        ''' <summary>
        ''' Applies the same count test, binding d as a string under the name that carries
        ''' XiangMuMingCheng in InsertRecord.
        ''' </summary>
        Public Shared Function HasRecordsByName(d As Object) As Boolean
            Dim sql As String = ResourceStrings.GetString(20518)
            Dim sqlitePars As SQLiteParameter() = {
                New SQLiteParameter(ResourceStrings.GetString(9272), DbType.String)}
            sqlitePars(0).Value = d

            Dim x As New SqliteDatabase
            Dim dr As SQLiteDataReader
            dr = x.ExecuteReader2(sql, sqlitePars)

            If dr.Read() Then
                Dim total As Integer = Convert.ToInt32(dr.GetValue(0))
                dr.Close()
                If total > 0 Then
                    Return True
                Else
                    Return False
                End If
            Else
                dr.Close()
                Return False
            End If
        End Function

        '添加并返回编号
        Public Shared Function InsertAndGetId(d As Object) As Long
            ' d must be a ProjectRecord, or CType raises InvalidCastException. Binds four
            ' properties and returns the statement's scalar as a Long, which is 0 when the scalar
            ' is Nothing.
            Dim sql As String = ResourceStrings.GetString(20676)
            Dim sqlitePars As SQLiteParameter() = {
                New SQLiteParameter(ResourceStrings.GetString(9272), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(7174), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(16788), DbType.Int32),
                New SQLiteParameter(ResourceStrings.GetString(17828), DbType.Int32)}

            ' InsertRecord and UpdateRecord bind these four properties in the same order and under
            ' the same names.
            sqlitePars(0).Value = CType(d, ProjectRecord).XiangMuMingCheng
            sqlitePars(1).Value = CType(d, ProjectRecord).Remark
            sqlitePars(2).Value = CType(d, ProjectRecord).ShangJiBianHao
            sqlitePars(3).Value = CType(d, ProjectRecord).SortOrder

            Dim x As New SqliteDatabase
            Return Convert.ToInt64(x.ExecuteScalar2(sql, sqlitePars))
        End Function

        '添加
        Public Shared Function InsertRecord(d As Object) As Boolean
            ' Uses the same bindings as InsertAndGetId but runs a non-query. Returns True when at
            ' least one row was affected.
            Dim sql As String = ResourceStrings.GetString(21036)
            Dim sqlitePars As SQLiteParameter() = {
                New SQLiteParameter(ResourceStrings.GetString(9272), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(7174), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(16788), DbType.Int32),
                New SQLiteParameter(ResourceStrings.GetString(17828), DbType.Int32)}

            sqlitePars(0).Value = CType(d, ProjectRecord).XiangMuMingCheng
            sqlitePars(1).Value = CType(d, ProjectRecord).Remark
            sqlitePars(2).Value = CType(d, ProjectRecord).ShangJiBianHao
            sqlitePars(3).Value = CType(d, ProjectRecord).SortOrder

            Dim x As New SqliteDatabase
            Return x.ExecuteNonQuery2(sql, sqlitePars) > 0
        End Function

        '修改
        Public Shared Function UpdateRecord(d As Object, e As Long) As Boolean
            ' Binds the same four properties, plus e under the name that identifies the row.
            ' Returns True when any row changed, so an unknown e gives False.
            Dim sql As String = ResourceStrings.GetString(21300)
            Dim sqlitePars As SQLiteParameter() = {
                New SQLiteParameter(ResourceStrings.GetString(9272), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(7174), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(16788), DbType.Int32),
                New SQLiteParameter(ResourceStrings.GetString(17828), DbType.Int32),
                New SQLiteParameter(ResourceStrings.GetString(7686), DbType.Int32)}

            sqlitePars(0).Value = CType(d, ProjectRecord).XiangMuMingCheng
            sqlitePars(1).Value = CType(d, ProjectRecord).Remark
            sqlitePars(2).Value = CType(d, ProjectRecord).ShangJiBianHao
            sqlitePars(3).Value = CType(d, ProjectRecord).SortOrder
            sqlitePars(4).Value = e

            Dim x As New SqliteDatabase
            Return x.ExecuteNonQuery2(sql, sqlitePars) > 0
        End Function

        ''' <summary>
        ''' Binds e under the name that carries SortOrder in UpdateRecord and d under the name that
        ''' carries the row key there. For example, UpdateParentAndSortOrder(7, 2) sends 2 to the
        ''' SortOrder name and 7 to the key name.
        ''' </summary>
        Public Shared Function UpdateParentAndSortOrder(d As Long, e As Long) As Boolean
            Dim sql As String = ResourceStrings.GetString(21578)
            Dim sqlitePars As SQLiteParameter() = {
                New SQLiteParameter(ResourceStrings.GetString(17828), DbType.Int32),
                New SQLiteParameter(ResourceStrings.GetString(7686), DbType.Int32)}

            sqlitePars(0).Value = e
            sqlitePars(1).Value = d

            Dim x As New SqliteDatabase
            Return x.ExecuteNonQuery2(sql, sqlitePars) > 0
        End Function

        '删除
        Public Shared Function DeleteById(d As Long) As Boolean
            ' Binds d under the same name GetById uses. Returns False when no row was affected.
            Dim sql As String = ResourceStrings.GetString(21694)
            Dim sqlitePars As SQLiteParameter() = {
                New SQLiteParameter(ResourceStrings.GetString(6222), DbType.Int32)}

            sqlitePars(0).Value = d

            Dim x As New SqliteDatabase
            Return x.ExecuteNonQuery2(sql, sqlitePars) > 0
        End Function

        ''' <summary>
        ''' Loads one record generically. The source text comes from BuildSummary instead of
        ''' BuildDisplayPath, and each column of the first row is copied by position into the
        ''' ProjectRecord property named by the matching entry of Rows.
        ''' </summary>
        Public Shared Function LoadEntityById(d As Long) As ProjectRecord
            Dim r As New ProjectRecord
            Dim t As Type = GetType(ProjectRecord)
            Dim tableName As String = r.BuildSummary()
            Dim sql As String = ResourceStrings.GetString(5798) & tableName & ResourceStrings.GetString(19798)
            Dim sqlitePars As SQLiteParameter() = {
                New SQLiteParameter(ResourceStrings.GetString(6222), DbType.Int32)}
            sqlitePars(0).Value = d

            Dim x As New SqliteDatabase
            Dim dr As SQLiteDataReader
            dr = x.ExecuteReader2(sql, sqlitePars)

            Try
            If dr.Read() Then
                Dim i As Integer = 0
                ' Column i goes to the property named by Rows entry i, so the statement must
                ' select its columns in exactly Rows order and number. GetProperty returns Nothing
                ' for an unknown name, which makes SetValue raise NullReferenceException. SetValue
                ' raises ArgumentException when a value does not fit its property.
                For Each h As Hashtable In r.Rows.ToArray()
                    t.GetProperty(h(ResourceStrings.GetString(3318)).ToString()).SetValue(r, dr.GetValue(i), Nothing)
                    i += 1
                Next
                dr.Close()
                Return r
            Else
                ' When no row matches, the record is returned with its default values.
                dr.Close()
                Return r
            End If
            Finally
                dr.Close()
            End Try
        End Function

        ''' <summary>
        ''' Builds an insert from ProjectRecord.Rows in three passes: the column and value lists,
        ''' the parameter objects, then the values read by reflection. Each pass skips rows whose
        ''' flag entry equals the same fragment, so slot i refers to the same column in all three
        ''' passes.
        ''' </summary>
        Public Shared Function SaveEntity(d As Object) As Boolean
            Dim columns As String = ""
            Dim values As String = ""
            Dim count As Integer = 0

            For Each h As Hashtable In CType(d, ProjectRecord).Rows.ToArray()
                If h(ResourceStrings.GetString(5114)).ToString() <> ResourceStrings.GetString(5108) Then
                    ' The separator is left out only for the row at the last index of Rows. For
                    ' example, rows A, B and C with B skipped give A, separator, C, and a count of
                    ' 2.
                    If Not (CType(d, ProjectRecord).Rows.IndexOf(h) = CType(d, ProjectRecord).Rows.Count - 1) Then
                        columns = columns & h(ResourceStrings.GetString(3318)).ToString() & ResourceStrings.GetString(5240)
                        values = values & ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString() & ResourceStrings.GetString(5240)
                    Else
                        columns = columns & h(ResourceStrings.GetString(3318)).ToString()
                        values = values & ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString()
                    End If
                    count += 1
                End If
            Next

            ' The column list and the value list are wrapped in fixed fragments. The closing
            ' fragment differs from the one SaveEntityAndGetId uses.
            Dim sql As String = ResourceStrings.GetString(21778) & columns & ResourceStrings.GetString(7846) & values & ResourceStrings.GetString(7868)
            ' An upper bound of count - 1 gives exactly count slots. With no kept rows the array
            ' is empty.
            Dim sqlitePars(count - 1) As SQLiteParameter

            Dim i As Integer = 0
            For Each h As Hashtable In CType(d, ProjectRecord).Rows.ToArray()
                If h(ResourceStrings.GetString(5114)).ToString() <> ResourceStrings.GetString(5108) Then
                    ' A type tag that matches none of the six branches leaves its slot Nothing,
                    ' and the value pass below then raises NullReferenceException on that slot.
                    If h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(3350) Then
                        sqlitePars(i) = New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.DateTime)
                    ElseIf h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(6520) Then
                        sqlitePars(i) = New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.String)
                    ElseIf h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(5194) Then
                        sqlitePars(i) = New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.String)
                    ElseIf h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(3334) Then
                        sqlitePars(i) = New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.Int32)
                    ElseIf h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(3342) Then
                        sqlitePars(i) = New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.Decimal)
                    ElseIf h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(6528) Then
                        sqlitePars(i) = New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.Binary)
                    End If
                    i += 1
                End If
            Next

            Dim t As Type = GetType(ProjectRecord)
            Dim j As Integer = 0
            For Each h As Hashtable In CType(d, ProjectRecord).Rows.ToArray()
                If h(ResourceStrings.GetString(5114)).ToString() <> ResourceStrings.GetString(5108) Then
                    ' GetValue reads the property from d at call time. The property name comes
                    ' from the same row entry that named the column and the parameter.
                    sqlitePars(j).Value = t.GetProperty(h(ResourceStrings.GetString(3318)).ToString()).GetValue(d, Nothing)
                    j += 1
                End If
            Next

            Dim x As New SqliteDatabase
            ' Returns True when the insert affected at least one row.
            Return x.ExecuteNonQuery2(sql, sqlitePars) > 0
        End Function

        ''' <summary>
        ''' Builds the statement with the same three passes as SaveEntity but a different closing
        ''' fragment. Returns the statement's scalar as a Long, which is 0 when the scalar is
        ''' Nothing.
        ''' </summary>
        Public Shared Function SaveEntityAndGetId(d As Object) As Long
            Dim columns As String = ""
            Dim values As String = ""
            Dim count As Integer = 0

            For Each h As Hashtable In CType(d, ProjectRecord).Rows.ToArray()
                If h(ResourceStrings.GetString(5114)).ToString() <> ResourceStrings.GetString(5108) Then
                    If Not (CType(d, ProjectRecord).Rows.IndexOf(h) = CType(d, ProjectRecord).Rows.Count - 1) Then
                        columns = columns & h(ResourceStrings.GetString(3318)).ToString() & ResourceStrings.GetString(5240)
                        values = values & ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString() & ResourceStrings.GetString(5240)
                    Else
                        columns = columns & h(ResourceStrings.GetString(3318)).ToString()
                        values = values & ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString()
                    End If
                    count += 1
                End If
            Next

            Dim sql As String = ResourceStrings.GetString(21778) & columns & ResourceStrings.GetString(7846) & values & ResourceStrings.GetString(21838)
            ' As in SaveEntity, the array has exactly count slots, one per kept row, in Rows
            ' order.
            Dim sqlitePars(count - 1) As SQLiteParameter

            Dim i As Integer = 0
            For Each h As Hashtable In CType(d, ProjectRecord).Rows.ToArray()
                If h(ResourceStrings.GetString(5114)).ToString() <> ResourceStrings.GetString(5108) Then
                    If h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(3350) Then
                        sqlitePars(i) = New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.DateTime)
                    ElseIf h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(6520) Then
                        sqlitePars(i) = New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.String)
                    ElseIf h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(5194) Then
                        sqlitePars(i) = New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.String)
                    ElseIf h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(3334) Then
                        sqlitePars(i) = New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.Int32)
                    ElseIf h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(3342) Then
                        sqlitePars(i) = New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.Decimal)
                    ElseIf h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(6528) Then
                        sqlitePars(i) = New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.Binary)
                    End If
                    i += 1
                End If
            Next

            Dim t As Type = GetType(ProjectRecord)
            Dim j As Integer = 0
            For Each h As Hashtable In CType(d, ProjectRecord).Rows.ToArray()
                If h(ResourceStrings.GetString(5114)).ToString() <> ResourceStrings.GetString(5108) Then
                    ' Values are set only after every slot exists, because the second pass creates
                    ' the parameter objects this loop fills.
                    sqlitePars(j).Value = t.GetProperty(h(ResourceStrings.GetString(3318)).ToString()).GetValue(d, Nothing)
                    j += 1
                End If
            Next

            Dim x As New SqliteDatabase
            Return Convert.ToInt64(x.ExecuteScalar2(sql, sqlitePars))
        End Function

        ''' <summary>
        ''' Builds an update from the same kept Rows entries. Each entry sets its column from a
        ''' parameter named after it, and one extra slot at the end carries e as the row key.
        ''' </summary>
        Public Shared Function UpdateEntity(d As Object, e As Integer) As Boolean
            Dim sets As String = ""
            Dim count As Integer = 0

            For Each h As Hashtable In CType(d, ProjectRecord).Rows.ToArray()
                If h(ResourceStrings.GetString(5114)).ToString() <> ResourceStrings.GetString(5108) Then
                    If Not (CType(d, ProjectRecord).Rows.IndexOf(h) = CType(d, ProjectRecord).Rows.Count - 1) Then
                        ' Each kept row adds its name, the operator fragment and its name again,
                        ' followed by the separator unless the row is at the last index of Rows.
                        sets = sets & h(ResourceStrings.GetString(3318)).ToString() & ResourceStrings.GetString(6492) & h(ResourceStrings.GetString(3318)).ToString() & ResourceStrings.GetString(5240)
                    Else
                        sets = sets & h(ResourceStrings.GetString(3318)).ToString() & ResourceStrings.GetString(6492) & h(ResourceStrings.GetString(3318)).ToString()
                    End If
                    count += 1
                End If
            Next

            Dim sql As String = ResourceStrings.GetString(21940) & sets & ResourceStrings.GetString(8044)
            ' An upper bound of count gives count + 1 slots: 0 to count - 1 for the columns and
            ' slot count for the key. For example, three kept rows fill slots 0 to 2 and the key
            ' goes into slot 3.
            Dim sqlitePars(count) As SQLiteParameter

            Dim i As Integer = 0
            For Each h As Hashtable In CType(d, ProjectRecord).Rows.ToArray()
                If h(ResourceStrings.GetString(5114)).ToString() <> ResourceStrings.GetString(5108) Then
                    If h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(3350) Then
                        sqlitePars(i) = New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.DateTime)
                    ElseIf h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(6520) Then
                        sqlitePars(i) = New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.String)
                    ElseIf h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(5194) Then
                        sqlitePars(i) = New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.String)
                    ElseIf h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(3334) Then
                        sqlitePars(i) = New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.Int32)
                    ElseIf h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(3342) Then
                        sqlitePars(i) = New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.Decimal)
                    ElseIf h(ResourceStrings.GetString(3326)).ToString() = ResourceStrings.GetString(6528) Then
                        sqlitePars(i) = New SQLiteParameter(ResourceStrings.GetString(6514) & h(ResourceStrings.GetString(3318)).ToString(), DbType.Binary)
                    End If
                    i += 1
                End If
            Next

            ' The key uses the same parameter name and Int32 type as the row key in UpdateRecord.
            sqlitePars(count) = New SQLiteParameter(ResourceStrings.GetString(7686), DbType.Int32)

            Dim t As Type = GetType(ProjectRecord)
            Dim j As Integer = 0
            For Each h As Hashtable In CType(d, ProjectRecord).Rows.ToArray()
                If h(ResourceStrings.GetString(5114)).ToString() <> ResourceStrings.GetString(5108) Then
                    ' j advances in step with i from the previous pass, so each value lands in the
                    ' parameter created for the same column.
                    sqlitePars(j).Value = t.GetProperty(h(ResourceStrings.GetString(3318)).ToString()).GetValue(d, Nothing)
                    j += 1
                End If
            Next
            ' The key value goes into the last slot only after all the column values are set.
            sqlitePars(count).Value = e

            Dim x As New SqliteDatabase
            ' Returns True when at least one row changed, so a key that matches nothing gives
            ' False.
            Return x.ExecuteNonQuery2(sql, sqlitePars) > 0
        End Function

    End Class

End Namespace
