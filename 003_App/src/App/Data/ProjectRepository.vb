' Reads and writes project records in a SQLite database through SqliteDatabase, fetching every SQL
' text, parameter name and format pattern at run time from ResourceStrings.qjg by numeric key.
' Each shared method creates its own SqliteDatabase, binds SQLiteParameter values and returns a
' scalar, a DataTable, a ProjectRecord or a success flag, so calls share no connection or state.
' ProjectRecord supplies default column lists through BuildRowSummary or BuildValueList, plus a
' Rows collection of Hashtable entries. The filter, save, insert and assignment methods walk those
' entries to write SQL fragments and typed parameters, then read matching property values by
' reflection. The constructor runs InitializeDatabase and then hands the instance to kdx; the
' shared methods never call InitializeDatabase themselves.
Imports System.Data.SQLite
Imports DataAccess
Imports App.Models
Imports Pairing
Imports Localization
Imports Bootstrap2

Namespace App.Data
Partial Friend Class ProjectRepository

    ''' <summary>
    ''' Order matters here: AppStartup.qlq has already run through InitializeDatabase by the time
    ''' this instance is passed to kdx.
    ''' </summary>
    Public Sub New()
        InitializeDatabase()
        kdx(Me)
    End Sub

    ''' <summary>
    ''' Shared, so it can run without an instance; all it does is delegate to AppStartup.qlq.
    ''' </summary>
    Friend Shared Sub InitializeDatabase()
        AppStartup.qlq()
    End Sub

#Region "统计"

    ''' <summary>
    ''' Binds d and e as Date values under the two range parameter names that GetCountBetween and
    ''' the date-filtered table queries also use, then converts the scalar to Decimal.
    ''' Convert.ToDecimal turns a Nothing result into 0 but raises InvalidCastException for DBNull,
    ''' so the result for an empty range depends on what ExecuteScalar2 returns.
    ''' </summary>
    Public Shared Function GetTotalBetween(ByVal d As Date, ByVal e As Date) As Decimal
        Dim p0 As String
        p0 = ResourceStrings.qjg(28904)
        Dim p1() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(5450), DbType.DateTime), New SQLiteParameter(ResourceStrings.qjg(5462), DbType.DateTime)}
        p1(0).Value = d
        p1(1).Value = e
        Dim db As New SqliteDatabase
        Dim result As Decimal
        result = Convert.ToDecimal(db.ExecuteScalar2(p0, p1))
        Return result
    End Function

    ''' <summary>
    ''' Same parameter setup as GetTotalBetween but with its own query text and an Int64 conversion
    ''' of the scalar; Convert.ToInt64 likewise maps Nothing to 0 and throws on DBNull.
    ''' </summary>
    Public Shared Function GetCountBetween(ByVal d As Date, ByVal e As Date) As Long
        Dim p0 As String
        p0 = ResourceStrings.qjg(29054)
        Dim p1() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(5450), DbType.DateTime), New SQLiteParameter(ResourceStrings.qjg(5462), DbType.DateTime)}
        p1(0).Value = d
        p1(1).Value = e
        Dim db As New SqliteDatabase

        Dim result As Long
        result = Convert.ToInt64(db.ExecuteScalar2(p0, p1))
        Return result
    End Function

    ''' <summary>
    ''' Runs one query with id bound as a string parameter and collects the first column of each row
    ''' as text, in row order; a DBNull cell's ToString gives String.Empty.
    ''' </summary>
    Public Shared Function GetColumnValues(ByVal id As Object) As List(Of String)
        Dim p0 As String = ResourceStrings.qjg(29206)
        Dim p1() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(5766), DbType.String)}
        p1(0).Value = id
        Dim dt As New DataTable
        Dim db As New SqliteDatabase
        dt = db.ExecuteDataSetWithParameters(p0, p1).Tables(0)

        Dim result As New List(Of String)

        ' Only the copy loop is guarded: a failure inside it returns the rows gathered so far,
        ' while errors from the query above propagate to the caller.
        Try
            For i As Integer = 0 To dt.Rows.Count - 1
                result.Add(dt.Rows(i)(0).ToString)
            Next

            Return result
        Catch ex As Exception
            Return result
        End Try
    End Function

    ''' <summary>
    ''' Matches GetColumnValues except for the query text; the id is bound under the same parameter
    ''' name, so both query texts must use that placeholder.
    ''' </summary>
    Public Shared Function GetColumnValuesByKey(ByVal id As Object) As List(Of String)
        Dim p0 As String = ResourceStrings.qjg(29334)
        Dim p1() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(5766), DbType.String)}
        p1(0).Value = id
        Dim dt As New DataTable
        Dim db As New SqliteDatabase
        dt = db.ExecuteDataSetWithParameters(p0, p1).Tables(0)

        Dim result As New List(Of String)

        Try
            For i As Integer = 0 To dt.Rows.Count - 1
                result.Add(dt.Rows(i)(0).ToString)
            Next

            Return result
        Catch ex As Exception
            Return result
        End Try
    End Function

#End Region

#Region "获取记录"

    ''' <summary>
    ''' Builds the SELECT text as resource prefix + column list + resource suffix. The columns
    ''' argument is concatenated directly into the SQL, so it must be a column list that is valid
    ''' for that statement.
    ''' </summary>
    Public Shared Function GetProjectTable(Optional columns As String = "") As DataTable
        Dim Sql As String
        ' x is a throwaway ProjectRecord used only to produce the default column list through
        ' BuildRowSummary.
        Dim x As New ProjectRecord
        ' In Visual Basic a Nothing string compares equal to "", so passing Nothing also selects
        ' the BuildRowSummary list.
        If columns = "" Then
            Sql = ResourceStrings.qjg(5798) & x.BuildRowSummary & ResourceStrings.qjg(29570)
        Else
            Sql = ResourceStrings.qjg(5798) & columns & ResourceStrings.qjg(29570)
        End If
        Dim db As New SqliteDatabase
        Return db.ExecuteDataSet(Sql).Tables(0)
    End Function

    ''' <summary>
    ''' Shares the prefix and column choice with GetProjectTable but uses a suffix that takes the
    ''' two range parameters.
    ''' </summary>
    Public Shared Function GetProjectTableByDate(BC As Date, EN As Date, Optional columns As String = "") As DataTable
        Dim Sql As String
        Dim x As New ProjectRecord
        If columns = "" Then
            Sql = ResourceStrings.qjg(5798) & x.BuildRowSummary & ResourceStrings.qjg(29614)
        Else
            Sql = ResourceStrings.qjg(5798) & columns & ResourceStrings.qjg(29614)
        End If
        Dim p1() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(5450), DbType.DateTime), New SQLiteParameter(ResourceStrings.qjg(5462), DbType.DateTime)}
        ' Unlike GetTotalBetween, BC and EN are first turned into strings with Format and the
        ' resource pattern, so the bound values are formatted text although the parameters are
        ' declared DateTime.
        p1(0).Value = Format(BC, ResourceStrings.qjg(1838))
        p1(1).Value = Format(EN, ResourceStrings.qjg(1838))

        Dim db As New SqliteDatabase
        Return db.ExecuteDataSetWithParameters(Sql, p1).Tables(0)

    End Function

    ''' <summary>
    ''' Adds a third, string-typed parameter for keyValue to the date range. It uses the same
    ''' parameter name as GetColumnValues' id, and the dates are formatted as in
    ''' GetProjectTableByDate.
    ''' </summary>
    Public Shared Function GetProjectTableByDateAndKey(BC As Date, EN As Date, keyValue As Object, Optional columns As String = "") As DataTable
        Dim Sql As String
        Dim x As New ProjectRecord
        If columns = "" Then
            Sql = ResourceStrings.qjg(5798) & x.BuildRowSummary & ResourceStrings.qjg(29726)
        Else
            Sql = ResourceStrings.qjg(5798) & columns & ResourceStrings.qjg(29726)
        End If
        Dim p1() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(5450), DbType.DateTime), New SQLiteParameter(ResourceStrings.qjg(5462), DbType.DateTime), New SQLiteParameter(ResourceStrings.qjg(5766), DbType.String)}
        p1(0).Value = Format(BC, ResourceStrings.qjg(1838))
        p1(1).Value = Format(EN, ResourceStrings.qjg(1838))
        p1(2).Value = keyValue

        Dim db As New SqliteDatabase
        Return db.ExecuteDataSetWithParameters(Sql, p1).Tables(0)
    End Function

    ''' <summary>
    ''' Selects by id through the same suffix LoadProjectDetail uses; the id parameter name is
    ''' shared with GetProjectById, ProjectExists and DeleteProject, and it is declared Int32
    ''' although id is Long.
    ''' </summary>
    Public Shared Function GetProjectTableById(ByVal id As Long, Optional columns As String = "") As DataTable
        Dim Sql As String
        Dim x As New ProjectRecord
        If columns = "" Then
            Sql = ResourceStrings.qjg(5798) & x.BuildRowSummary & ResourceStrings.qjg(29882)
        Else
            Sql = ResourceStrings.qjg(5798) & columns & ResourceStrings.qjg(29882)
        End If
        Dim p1() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(6222), DbType.Int32)}
        p1(0).Value = id

        Dim db As New SqliteDatabase
        Return db.ExecuteDataSetWithParameters(Sql, p1).Tables(0)
    End Function

    ''' <summary>
    ''' Binds Fr as a string under the parameter name that InsertProject fills from XiangMuMingCheng
    ''' and ProjectNameExists uses for its name argument.
    ''' </summary>
    Public Shared Function GetProjectTableByValue(Fr As Object, Optional columns As String = "") As DataTable
        Dim Sql As String
        Dim x As New ProjectRecord
        If columns = "" Then
            Sql = ResourceStrings.qjg(5798) & x.BuildRowSummary & ResourceStrings.qjg(29952)
        Else
            Sql = ResourceStrings.qjg(5798) & columns & ResourceStrings.qjg(29952)
        End If
        Dim p1() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(9272), DbType.String)}
        p1(0).Value = Fr

        Dim db As New SqliteDatabase
        Return db.ExecuteDataSetWithParameters(Sql, p1).Tables(0)
    End Function

    ''' <summary>
    ''' Binds name as a string under the parameter name that InsertProject fills from ShangJiBianHao
    ''' and ProjectHasChildren uses for varID.
    ''' </summary>
    Public Shared Function GetProjectTableByName(name As Object, Optional columns As String = "") As DataTable
        Dim Sql As String
        Dim x As New ProjectRecord
        If columns = "" Then
            Sql = ResourceStrings.qjg(5798) & x.BuildRowSummary & ResourceStrings.qjg(30078)
        Else
            Sql = ResourceStrings.qjg(5798) & columns & ResourceStrings.qjg(30078)
        End If
        Dim p1() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(16788), DbType.String)}
        p1(0).Value = name

        Dim db As New SqliteDatabase
        Return db.ExecuteDataSetWithParameters(Sql, p1).Tables(0)
    End Function

    ''' <summary>
    ''' code must be a String or Nothing, because DirectCast throws InvalidCastException for any
    ''' other runtime type. The value is bound under the id parameter name, but as a string.
    ''' </summary>
    Public Shared Function GetProjectTableByCode(code As Object, Optional columns As String = "") As DataTable
        Dim Sql As String
        Dim x As New ProjectRecord
        If columns = "" Then
            Sql = ResourceStrings.qjg(5798) & x.BuildRowSummary & ResourceStrings.qjg(30196)
        Else
            Sql = ResourceStrings.qjg(5798) & columns & ResourceStrings.qjg(30196)
        End If
        Dim p1() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(6222), DbType.String)}
        ' The same resource text goes on both sides of the value, the wrapping that
        ' GetProjectTableByLikeFilters applies to string-tagged values.
        p1(0).Value = ResourceStrings.qjg(6468) & DirectCast(code, String) & ResourceStrings.qjg(6468)

        Dim db As New SqliteDatabase
        Return db.ExecuteDataSetWithParameters(Sql, p1).Tables(0)
    End Function

    ''' <summary>
    ''' Builds a condition tail from name/value pairs. For each filter, each ProjectRecord Rows
    ''' entry whose name key equals filter.Primary adds one condition fragment and one parameter.
    ''' The first fragment starts with one joining text and later fragments with another, so two
    ''' matching filters give join1 + A + op + A + join2 + B + op + B. A filter whose Primary names
    ''' no entry adds nothing. With no match at all, the SQL equals GetProjectTable's statement and
    ''' the parameter array is empty.
    ''' </summary>
    Public Shared Function GetProjectTableByFilters(filters As List(Of StringPair), Optional columns As String = "") As DataTable
        Dim Sql As String
        Dim x As New ProjectRecord
        If columns = "" Then
            Sql = ResourceStrings.qjg(5798) & x.BuildRowSummary() & ResourceStrings.qjg(29570)
        Else
            Sql = ResourceStrings.qjg(5798) & columns & ResourceStrings.qjg(29570)
        End If
        Dim condition As String = ""
        Dim params As New List(Of SQLiteParameter)
        Dim p1() As SQLiteParameter
        Dim db As SqliteDatabase
        ' The outer loop follows the filters list, so fragments and parameters come out in filter
        ' order.
        For i As Integer = 0 To filters.Count - 1
            For Each row As Hashtable In x.Rows.ToArray()
                If row(ResourceStrings.qjg(3318)).ToString().Equals(filters(i).Primary) Then
                    ' IIf evaluates both branches before choosing, which costs nothing here
                    ' because both are plain concatenations. The entry name is written on both
                    ' sides of the operator text, pairing the column with the parameter named from
                    ' the same entry below.
                    condition = condition + IIf(condition = "", ResourceStrings.qjg(6474) & row(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(6492) & row(ResourceStrings.qjg(3318)).ToString(), ResourceStrings.qjg(6500) & row(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(6492) & row(ResourceStrings.qjg(3318)).ToString())
                    ' The type tag picks the DbType and conversion. Date, integer and decimal tags
                    ' convert Secondary with Convert, which throws FormatException on unparsable
                    ' text, e.g. "12a" for an Int32 entry. The two string tags and the binary tag
                    ' pass Secondary unchanged.
                    If row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3350) Then
                        Dim param As New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.DateTime)
                        param.Value = Convert.ToDateTime(filters(i).Secondary)
                        params.Add(param)
                    ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6520) Then
                        Dim param As New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                        param.Value = filters(i).Secondary
                        params.Add(param)
                    ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(5194) Then
                        Dim param As New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                        param.Value = filters(i).Secondary
                        params.Add(param)
                    ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3334) Then
                        Dim param As New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.Int32)
                        param.Value = Convert.ToInt32(filters(i).Secondary)
                        params.Add(param)
                    ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3342) Then
                        Dim param As New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.Decimal)
                        param.Value = Convert.ToDecimal(filters(i).Secondary)
                        params.Add(param)
                    ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6528) Then
                        Dim param As New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.Binary)
                        param.Value = filters(i).Secondary
                        params.Add(param)
                    End If
                End If
            Next
        Next
        ' The tail and the parameter array are attached only after every filter has been
        ' processed, so the text and its parameters are complete together.
        p1 = params.ToArray()
        Sql &= condition
        db = New SqliteDatabase
        Return db.ExecuteDataSetWithParameters(Sql, p1).Tables(0)
    End Function

    ''' <summary>
    ''' Same walk as GetProjectTableByFilters but with a different operator text between the names.
    ''' Date, numeric and binary values are bound exactly as in the equality version.
    ''' </summary>
    Public Shared Function GetProjectTableByLikeFilters(filters As List(Of StringPair), Optional columns As String = "") As DataTable
        Dim Sql As String
        Dim x As New ProjectRecord
        If columns = "" Then
            Sql = ResourceStrings.qjg(5798) & x.BuildRowSummary() & ResourceStrings.qjg(29570)
        Else
            Sql = ResourceStrings.qjg(5798) & columns & ResourceStrings.qjg(29570)
        End If
        Dim condition As String = ""
        Dim params As New List(Of SQLiteParameter)
        Dim p1() As SQLiteParameter
        Dim db As SqliteDatabase
        For i As Integer = 0 To filters.Count - 1
            For Each row As Hashtable In x.Rows.ToArray()
                If row(ResourceStrings.qjg(3318)).ToString().Equals(filters(i).Primary) Then
                    condition = condition + IIf(condition = "", ResourceStrings.qjg(6474) & row(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(6536) & row(ResourceStrings.qjg(3318)).ToString(), ResourceStrings.qjg(6500) & row(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(6536) & row(ResourceStrings.qjg(3318)).ToString())
                    If row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3350) Then
                        Dim param As New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.DateTime)
                        param.Value = Convert.ToDateTime(filters(i).Secondary)
                        params.Add(param)
                    ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6520) Then
                        Dim param As New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                        ' Only the two string tags are wrapped: Secondary "abc" becomes wrapper +
                        ' "abc" + wrapper, the same wrapping GetProjectTableByCode applies to its
                        ' code.
                        param.Value = ResourceStrings.qjg(6468) & filters(i).Secondary & ResourceStrings.qjg(6468)
                        params.Add(param)
                    ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(5194) Then
                        Dim param As New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                        param.Value = ResourceStrings.qjg(6468) & filters(i).Secondary & ResourceStrings.qjg(6468)
                        params.Add(param)
                    ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3334) Then
                        Dim param As New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.Int32)
                        param.Value = Convert.ToInt32(filters(i).Secondary)
                        params.Add(param)
                    ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3342) Then
                        Dim param As New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.Decimal)
                        param.Value = Convert.ToDecimal(filters(i).Secondary)
                        params.Add(param)
                    ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6528) Then
                        Dim param As New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.Binary)
                        param.Value = filters(i).Secondary
                        params.Add(param)
                    End If
                End If
            Next
        Next
        p1 = params.ToArray()
        Sql &= condition
        db = New SqliteDatabase
        Return db.ExecuteDataSetWithParameters(Sql, p1).Tables(0)
    End Function

    ''' <summary>
    ''' Reads columns 0 to 4 of the first row by position into ProjectId, XiangMuMingCheng, Remark,
    ''' ShangJiBianHao and SortOrder, so the select list in the query text must keep that order.
    ''' With no row it returns a new, unfilled ProjectRecord rather than Nothing.
    ''' </summary>
    Public Shared Function GetProjectById(ByVal id As Integer) As ProjectRecord
        Dim resulest As New ProjectRecord
        Dim Sql As String = ResourceStrings.qjg(30276)
        Dim p1() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(6222), DbType.Int32)}
        p1(0).Value = id
        Dim db As New SqliteDatabase
        Dim sdr As SQLiteDataReader
        sdr = db.ExecuteReader2(Sql, p1)

        ' The Finally block closes the reader on every path, including when one of the property
        ' assignments throws.
        Try
        If sdr.Read = True Then
            resulest.ProjectId = sdr.GetValue(0)
            resulest.XiangMuMingCheng = sdr.GetValue(1)
            resulest.Remark = sdr.GetValue(2)
            resulest.ShangJiBianHao = sdr.GetValue(3)
            resulest.SortOrder = sdr.GetValue(4)
            sdr.Close()
            Return resulest
        Else
            sdr.Close()
            Return resulest
        End If
        Finally
            sdr.Close()
        End Try

    End Function

    ''' <summary>
    ''' 记录是否存在
    ''' </summary>
    Public Shared Function ProjectExists(varID As Long) As Boolean
        ' Treats the first column of the first row as a count and reports True only when it is
        ' above zero; an empty result also gives False, and a DBNull count makes Convert.ToInt32
        ' throw.
        Dim bnx As Boolean
        Dim Sql As String = ResourceStrings.qjg(30452)
        Dim p1() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(6222), DbType.Int32)}
        p1(0).Value = varID
        Dim db As New SqliteDatabase

        Dim sdr As SQLiteDataReader = db.ExecuteReader2(Sql, p1)
        If sdr.Read = True Then
            Dim count As Integer = Convert.ToInt32(sdr.GetValue(0))
            sdr.Close()
            If count > 0 Then
                bnx = True
            Else
                bnx = False
            End If
        Else
            sdr.Close()
            bnx = False
        End If
        Return bnx

    End Function

    ''' <summary>
    ''' Same count check as ProjectExists, with varID bound under the parameter name that
    ''' InsertProject fills from ShangJiBianHao.
    ''' </summary>
    Public Shared Function ProjectHasChildren(varID As Long) As Boolean
        Dim bnx As Boolean
        Dim Sql As String = ResourceStrings.qjg(30550)
        Dim p1() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(16788), DbType.Int32)}
        p1(0).Value = varID
        Dim db As New SqliteDatabase

        Dim sdr As SQLiteDataReader = db.ExecuteReader2(Sql, p1)
        If sdr.Read = True Then
            Dim count As Integer = Convert.ToInt32(sdr.GetValue(0))
            sdr.Close()
            If count > 0 Then
                bnx = True
            Else
                bnx = False
            End If
        Else
            sdr.Close()
            bnx = False
        End If
        Return bnx

    End Function

    ''' <summary>
    ''' Same count check, binding name as a string under the parameter name that InsertProject fills
    ''' from XiangMuMingCheng.
    ''' </summary>
    Public Shared Function ProjectNameExists(name As Object) As Boolean
        Dim bnx As Boolean
        Dim Sql As String = ResourceStrings.qjg(30696)
        Dim p1() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(9272), DbType.String)}
        p1(0).Value = name
        Dim db As New SqliteDatabase

        Dim sdr As SQLiteDataReader = db.ExecuteReader2(Sql, p1)
        If sdr.Read = True Then
            Dim count As Integer = Convert.ToInt32(sdr.GetValue(0))
            sdr.Close()
            If count > 0 Then
                bnx = True
            Else
                bnx = False
            End If
        Else
            sdr.Close()
            bnx = False
        End If
        Return bnx

    End Function

#End Region

#Region "保存、更新、删除"

    ''' <summary>
    ''' Binds the four fields in a fixed order (XiangMuMingCheng, Remark, ShangJiBianHao, SortOrder)
    ''' and returns the query's scalar as Int64, where Nothing becomes 0. e must be a ProjectRecord:
    ''' other types fail the DirectCast, and Nothing fails at the first property read.
    ''' </summary>
    Public Shared Function InsertProject(e As Object) As Long
        Dim result As Long
        Dim Sql As String
        Dim p1() As SQLiteParameter
        Sql = ResourceStrings.qjg(30850)
        p1 = {New SQLiteParameter(ResourceStrings.qjg(9272), DbType.String), New SQLiteParameter(ResourceStrings.qjg(7174), DbType.String), New SQLiteParameter(ResourceStrings.qjg(16788), DbType.Int32), New SQLiteParameter(ResourceStrings.qjg(17828), DbType.Int32)}
        p1(0).Value = DirectCast(e, ProjectRecord).XiangMuMingCheng
        p1(1).Value = DirectCast(e, ProjectRecord).Remark
        p1(2).Value = DirectCast(e, ProjectRecord).ShangJiBianHao
        p1(3).Value = DirectCast(e, ProjectRecord).SortOrder

        Dim db As New SqliteDatabase
        result = Convert.ToInt64(db.ExecuteScalar2(Sql, p1))
        Return result

    End Function

    ''' <summary>
    ''' Binds the same four fields as InsertProject but no id parameter, so the resource query text
    ''' alone decides which rows change.
    ''' </summary>
    Public Shared Function UpdateProject(e As Object) As Boolean
        Dim Sql As String
        Dim p1() As SQLiteParameter
        Sql = ResourceStrings.qjg(31202)
        p1 = {New SQLiteParameter(ResourceStrings.qjg(9272), DbType.String), New SQLiteParameter(ResourceStrings.qjg(7174), DbType.String), New SQLiteParameter(ResourceStrings.qjg(16788), DbType.Int32), New SQLiteParameter(ResourceStrings.qjg(17828), DbType.Int32)}
        p1(0).Value = DirectCast(e, ProjectRecord).XiangMuMingCheng
        p1(1).Value = DirectCast(e, ProjectRecord).Remark
        p1(2).Value = DirectCast(e, ProjectRecord).ShangJiBianHao
        p1(3).Value = DirectCast(e, ProjectRecord).SortOrder
        Dim db As New SqliteDatabase
        ' The affected-row count from ExecuteNonQuery2 is compared with 0, so an update that
        ' matches no row returns False instead of throwing.
        If db.ExecuteNonQuery2(Sql, p1) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Extends UpdateProject with a fifth Int32 parameter carrying id, under the name that
    ''' MoveProject and ApplyProjectFilter also use for the target row.
    ''' </summary>
    Public Shared Function UpdateProjectParent(e As Object, id As Long) As Boolean
        Dim Sql As String
        Dim p1() As SQLiteParameter
        Sql = ResourceStrings.qjg(31462)
        p1 = {New SQLiteParameter(ResourceStrings.qjg(9272), DbType.String), New SQLiteParameter(ResourceStrings.qjg(7174), DbType.String), New SQLiteParameter(ResourceStrings.qjg(16788), DbType.Int32), New SQLiteParameter(ResourceStrings.qjg(17828), DbType.Int32), New SQLiteParameter(ResourceStrings.qjg(7686), DbType.Int32)}
        p1(0).Value = DirectCast(e, ProjectRecord).XiangMuMingCheng
        p1(1).Value = DirectCast(e, ProjectRecord).Remark
        p1(2).Value = DirectCast(e, ProjectRecord).ShangJiBianHao
        p1(3).Value = DirectCast(e, ProjectRecord).SortOrder
        p1(4).Value = id
        Dim db As New SqliteDatabase
        If db.ExecuteNonQuery2(Sql, p1) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Binds sortOrder under the name InsertProject uses for SortOrder and id under the target-row
    ''' name. Both are declared Int32 although the arguments are Long; returns True when at least
    ''' one row changed.
    ''' </summary>
    Public Shared Function MoveProject(id As Long, sortOrder As Long) As Boolean
        Dim Sql As String
        Dim p1() As SQLiteParameter
        Sql = ResourceStrings.qjg(31736)
        p1 = {New SQLiteParameter(ResourceStrings.qjg(17828), DbType.Int32), New SQLiteParameter(ResourceStrings.qjg(7686), DbType.Int32)}
        p1(0).Value = sortOrder
        p1(1).Value = id
        Dim db As New SqliteDatabase
        If db.ExecuteNonQuery2(Sql, p1) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Binds d under the same id parameter name as GetProjectTableById; returns True only for a
    ''' positive affected-row count, so an id with no row gives False.
    ''' </summary>
    Public Shared Function DeleteProject(d As Long) As Boolean
        Dim sql As String
        Dim p1() As SQLiteParameter
        sql = ResourceStrings.qjg(31848)
        p1 = {New SQLiteParameter(ResourceStrings.qjg(6222), DbType.Int32)}
        p1(0).Value = d
        Dim db As New SqliteDatabase
        If db.ExecuteNonQuery2(sql, p1) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Builds the select list from BuildValueList and reads the first row by position, so the
    ''' pairing holds only if BuildValueList lists columns in Rows order. With no row, the unfilled
    ''' record is returned.
    ''' </summary>
    Public Shared Function LoadProjectDetail(ByVal id As Long) As ProjectRecord
        Dim resulest As New ProjectRecord
        Dim t As Type = GetType(ProjectRecord)
        Dim columns As String = resulest.BuildValueList()
        Dim Sql As String = ResourceStrings.qjg(5798) & columns & ResourceStrings.qjg(29882)
        Dim p1() As SQLiteParameter = {New SQLiteParameter(ResourceStrings.qjg(6222), DbType.Int32)}
        p1(0).Value = id
        Dim db As New SqliteDatabase
        Dim sdr As SQLiteDataReader
        sdr = db.ExecuteReader2(Sql, p1)

        Try
        If sdr.Read = True Then
            Dim i As Integer = 0
            For Each row As Hashtable In resulest.Rows.ToArray()
                ' Column i goes by reflection to the property named by the i-th Rows entry, e.g.
                ' Rows [A, B, C] fills A from column 0, B from 1 and C from 2. A name with no
                ' public property makes GetProperty return Nothing, and the SetValue call then
                ' throws.
                t.GetProperty(row(ResourceStrings.qjg(3318)).ToString()).SetValue(resulest, sdr.GetValue(i), Nothing)
                i += 1
            Next
            sdr.Close()
            Return resulest
        Else
            sdr.Close()
            Return resulest
        End If
        Finally
            sdr.Close()
        End Try
    End Function

    ''' <summary>
    ''' Builds statement text from the record's own Rows in three passes over the same entries: the
    ''' column and value lists, then one typed parameter per included entry, then each value read by
    ''' reflection. An entry is included only when its flag value differs from the excluded marker.
    ''' All three passes use that same test, so index k in each pass means the same entry. Returns
    ''' True when at least one row is affected.
    ''' </summary>
    Public Shared Function SaveProjectChanges(ByVal e As Object) As Boolean
        Dim cols As String = ""
        Dim vals As String = ""
        Dim count As Integer = 0
        Dim Sql As String
        For Each row As Hashtable In DirectCast(e, ProjectRecord).Rows.ToArray()
            If row(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                ' The separator is left off only for the entry at the last position of Rows. That
                ' position is found with IndexOf on the Hashtable reference, so the same Hashtable
                ' must not appear twice in Rows.
                If Not DirectCast(e, ProjectRecord).Rows.IndexOf(row) = DirectCast(e, ProjectRecord).Rows.Count - 1 Then
                    cols = cols & row(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(5240)
                    vals = vals & ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(5240)
                Else
                    cols = cols & row(ResourceStrings.qjg(3318)).ToString()
                    vals = vals & ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString()
                End If
                count += 1
            End If
        Next
        ' Final text is prefix + column list + middle text + value list + closing text; e.g.
        ' included entries A and B give prefix + A + sep + B + middle + p + A + sep + p + B +
        ' closing, where p is the parameter prefix.
        Sql = ResourceStrings.qjg(31928) & cols & ResourceStrings.qjg(7846) & vals & ResourceStrings.qjg(7868)
        ' An upper bound of count - 1 gives exactly count slots; with no included entries the
        ' array is empty.
        Dim p1(count - 1) As SQLiteParameter
        Dim idx As Integer = 0
        For Each row As Hashtable In DirectCast(e, ProjectRecord).Rows.ToArray()
            If row(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                ' The type tag picks the DbType as in the filter methods. Each parameter name is
                ' the value-list prefix plus the entry name, so it matches the placeholder written
                ' in the first pass.
                If row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3350) Then
                    p1(idx) = New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.DateTime)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6520) Then
                    p1(idx) = New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(5194) Then
                    p1(idx) = New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3334) Then
                    p1(idx) = New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.Int32)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3342) Then
                    p1(idx) = New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.Decimal)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6528) Then
                    p1(idx) = New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.Binary)
                End If
                idx += 1
            End If
        Next
        Dim t As Type = GetType(ProjectRecord)
        Dim j As Integer = 0
        ' Values are filled in a separate pass with the same inclusion test, so j follows the
        ' order in which the parameters were created. Each value is the current property of e
        ' named by the entry.
        For Each row As Hashtable In DirectCast(e, ProjectRecord).Rows.ToArray()
            If row(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                p1(j).Value = t.GetProperty(row(ResourceStrings.qjg(3318)).ToString()).GetValue(e, Nothing)
                j += 1
            End If
        Next
        Dim db As New SqliteDatabase
        If db.ExecuteNonQuery2(Sql, p1) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Same three passes as SaveProjectChanges with the same prefix and middle text. It returns the
    ''' scalar converted to Int64 (Nothing becomes 0) rather than an affected-row flag.
    ''' </summary>
    Public Shared Function InsertProjectChanges(ByVal e As Object) As Long
        Dim result As Long
        Dim cols As String = ""
        Dim vals As String = ""
        Dim count As Integer = 0
        Dim Sql As String
        For Each row As Hashtable In DirectCast(e, ProjectRecord).Rows.ToArray()
            If row(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                If Not DirectCast(e, ProjectRecord).Rows.IndexOf(row) = DirectCast(e, ProjectRecord).Rows.Count - 1 Then
                    cols = cols & row(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(5240)
                    vals = vals & ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(5240)
                Else
                    cols = cols & row(ResourceStrings.qjg(3318)).ToString()
                    vals = vals & ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString()
                End If
                count += 1
            End If
        Next
        ' Only the closing resource text differs from SaveProjectChanges, so both statements share
        ' the column and value list layout.
        Sql = ResourceStrings.qjg(31928) & cols & ResourceStrings.qjg(7846) & vals & ResourceStrings.qjg(31984)
        Dim p1(count - 1) As SQLiteParameter
        Dim idx As Integer = 0
        For Each row As Hashtable In DirectCast(e, ProjectRecord).Rows.ToArray()
            If row(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                If row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3350) Then
                    p1(idx) = New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.DateTime)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6520) Then
                    p1(idx) = New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(5194) Then
                    p1(idx) = New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3334) Then
                    p1(idx) = New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.Int32)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3342) Then
                    p1(idx) = New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.Decimal)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6528) Then
                    p1(idx) = New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.Binary)
                End If
                idx += 1
            End If
        Next
        Dim t As Type = GetType(ProjectRecord)
        Dim j As Integer = 0
        For Each row As Hashtable In DirectCast(e, ProjectRecord).Rows.ToArray()
            If row(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                p1(j).Value = t.GetProperty(row(ResourceStrings.qjg(3318)).ToString()).GetValue(e, Nothing)
                j += 1
            End If
        Next
        Dim db As New SqliteDatabase
        ' Convert.ToInt64 turns a Nothing scalar into 0 and raises InvalidCastException for
        ' DBNull.
        result = Convert.ToInt64(db.ExecuteScalar2(Sql, p1))
        Return result
    End Function

    ''' <summary>
    ''' Builds an assignment list of name + operator + name for each included Rows entry, using the
    ''' same operator text as the equality filters, then appends one more parameter carrying id.
    ''' Parameters are created and then given values in two passes that share the inclusion test, so
    ''' slot k always pairs with the k-th included entry. Returns True when at least one row is
    ''' affected.
    ''' </summary>
    Public Shared Function ApplyProjectFilter(ByVal e As Object, ByVal id As Integer) As Boolean
        Dim sets As String = ""
        Dim count As Integer = 0
        Dim Sql As String
        For Each row As Hashtable In DirectCast(e, ProjectRecord).Rows.ToArray()
            If row(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                If Not DirectCast(e, ProjectRecord).Rows.IndexOf(row) = DirectCast(e, ProjectRecord).Rows.Count - 1 Then
                    sets = sets & row(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(6492) & row(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(5240)
                Else
                    sets = sets & row(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(6492) & row(ResourceStrings.qjg(3318)).ToString()
                End If
                count += 1
            End If
        Next
        ' The trailing resource text follows the last assignment; the extra id parameter created
        ' after the loop is bound by name.
        Sql = ResourceStrings.qjg(32082) & sets & ResourceStrings.qjg(8044)
        ' An upper bound of count, not count - 1, reserves one extra slot: with 4 included entries
        ' p1 has 5 slots, 0 to 3 for entry values and 4 for id.
        Dim p1(count) As SQLiteParameter
        Dim idx As Integer = 0
        For Each row As Hashtable In DirectCast(e, ProjectRecord).Rows.ToArray()
            If row(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                If row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3350) Then
                    p1(idx) = New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.DateTime)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6520) Then
                    p1(idx) = New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(5194) Then
                    p1(idx) = New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3334) Then
                    p1(idx) = New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.Int32)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3342) Then
                    p1(idx) = New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.Decimal)
                ElseIf row(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6528) Then
                    p1(idx) = New SQLiteParameter(ResourceStrings.qjg(6514) & row(ResourceStrings.qjg(3318)).ToString(), DbType.Binary)
                End If
                idx += 1
            End If
        Next
        ' The id parameter uses the same name as in UpdateProjectParent and MoveProject. It sits
        ' in the slot after the entries, so it never shifts their indexes.
        p1(count) = New SQLiteParameter(ResourceStrings.qjg(7686), DbType.Int32)
        Dim t As Type = GetType(ProjectRecord)
        Dim j As Integer = 0
        For Each row As Hashtable In DirectCast(e, ProjectRecord).Rows.ToArray()
            If row(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                p1(j).Value = t.GetProperty(row(ResourceStrings.qjg(3318)).ToString()).GetValue(e, Nothing)
                j += 1
            End If
        Next
        p1(count).Value = id
        Dim db As New SqliteDatabase
        If db.ExecuteNonQuery2(Sql, p1) > 0 Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

End Class
End Namespace
