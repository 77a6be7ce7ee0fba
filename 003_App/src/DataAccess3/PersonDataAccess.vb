' Reads and writes rows of the zhongyao_shouzhichu table in a SQLite database and maps them to and
' from AddressBook.Contact objects. Every method is Shared and opens its own
' DataAccess.SqliteDatabase, so no connection or state is kept between calls. Most queries take an
' optional column list; when it is empty, the list comes from Contact.ExportAll. The generic
' query, load, save and update methods walk Contact.Records, a list of Hashtables that each
' describe one field. They use the field's name for SQL text, parameter names and reflection on
' Contact properties, and its type entry to choose the parameter's DbType.
Imports Localization

Namespace DataAccess3
''' <summary>
''' Has no instance members; callers use the Shared functions directly, and each call builds its own
''' SQL text and parameter array.
''' </summary>
Class PersonDataAccess
#Region "报表"
    ''' <summary>
    ''' Sums JinEr over income/expense rows whose category, joined through
    ''' zhongyao_shouzhichuzhinan, has LeiXing_ID 1 and whose CrtTime lies strictly between the two
    ''' dates. A row stamped exactly at startDate or endDate is not counted.
    ''' </summary>
    Public Shared Function SumInDateRange(startDate As Date, endDate As Date) As Decimal
        Dim s_sql As String
        ' The Date arguments are bound directly as DateTime values, unlike the Query methods
        ' below, which bind strings formatted from a resource pattern.
        Dim ob_arr() As SQLite.SQLiteParameter = {New SQLite.SQLiteParameter("@CrtTime1", DbType.DateTime), _
                                                  New SQLite.SQLiteParameter("@CrtTime2", DbType.DateTime)}
        s_sql = "SELECT sum(zhongyao_shouzhichu.JinEr) AS 总金额" & _
                " FROM zhongyao_shouzhichu INNER JOIN zhongyao_shouzhichuzhinan ON zhongyao_shouzhichu.LeiBie_ID = zhongyao_shouzhichuzhinan.ID " & _
                "where zhongyao_shouzhichuzhinan.LeiXing_ID=1 and  zhongyao_shouzhichu.CrtTime>@CrtTime1  and  zhongyao_shouzhichu.CrtTime<@CrtTime2 ; "

        ob_arr(0).Value = startDate
        ob_arr(1).Value = endDate

        Dim ob_sql As New DataAccess.SqliteDatabase
        Dim o_sum As Object = ob_sql.ExecuteScalar2(s_sql, ob_arr)
        ' SQL SUM over zero matching rows yields NULL, which reaches .NET as DBNull; returning 0
        ' here keeps Convert.ToDecimal from throwing on an empty range.
        If IsDBNull(o_sum) Then Return 0D
        Return Convert.ToDecimal(o_sum)
    End Function
    ''' <summary>
    ''' 查询某段日期的总个数
    ''' </summary>
    ''' <param name="startDate">第一个日期</param>
    ''' <param name="endDate">第二个日期</param>
    ''' <returns>long</returns>
    Public Shared Function CountInDateRange(startDate As Date, endDate As Date) As Int64
        Dim s_sql As String

        Dim ob_arr() As SQLite.SQLiteParameter = {New SQLite.SQLiteParameter("@CrtTime1", DbType.DateTime), _
                                                 New SQLite.SQLiteParameter("@CrtTime2", DbType.DateTime)}
        ' No category join here, so every row in the range is counted whatever its LeiXing_ID.
        ' Both bounds are exclusive, and COUNT returns 0 rather than NULL when nothing matches, so
        ' the conversion below needs no DBNull check.
        s_sql = "SELECT COUNT(ID) AS 总个数 FROM  zhongyao_shouzhichu " & _
                " WHERE   CrtTime>@CrtTime1  and  CrtTime<@CrtTime2 ; "
        ob_arr(0).Value = startDate
        ob_arr(1).Value = endDate
        Dim ob_sql As New DataAccess.SqliteDatabase
        Return Convert.ToInt64(ob_sql.ExecuteScalar2(s_sql, ob_arr))
    End Function
    ''' <summary>
    ''' Returns the ORM_Columu_Names value of every zhongyao_ziduanzhidaobiao row registered for the
    ''' given table name, in the order the rows come back. With no matching rows the list is empty,
    ''' never Nothing.
    ''' </summary>
    Public Shared Function FindValuesByCode(tableName As Object) As List(Of String)
        Dim s_sql As String = "SELECT ORM_Columu_Names FROM zhongyao_ziduanzhidaobiao where ORM_TableName=@ORM_TableName;"
        Dim ob_arr() As SQLite.SQLiteParameter = {New SQLite.SQLiteParameter("@ORM_TableName", DbType.String)}
        ob_arr(0).Value = tableName
        Dim dt As New DataTable
        Dim ob_sql As New DataAccess.SqliteDatabase
        dt = ob_sql.ExecuteDataSetWithParameters(s_sql, ob_arr).Tables(0)
        Dim list1 As New List(Of String)
        ' If reading a row fails partway, the values gathered so far are still returned instead of
        ' the exception being raised.
        Try
            For rowIndex As Integer = 0 To dt.Rows.Count - 1
                list1.Add(dt.Rows(rowIndex)(0).ToString)
            Next
            Return list1
        Catch ex As Exception
            Return list1
        End Try
    End Function
    ''' <summary>
    ''' Same loop as FindValuesByCode, but it reads the 字段默认值 column from the ziduanzhidaobiao table
    ''' rather than zhongyao_ziduanzhidaobiao.
    ''' </summary>
    Public Shared Function FindValuesByLabel(tableName As Object) As List(Of String)
        Dim s_sql As String = "SELECT 字段默认值 FROM ziduanzhidaobiao where ORM_TableName=@ORM_TableName;"
        Dim ob_arr() As SQLite.SQLiteParameter = {New SQLite.SQLiteParameter("@ORM_TableName", DbType.String)}
        ob_arr(0).Value = tableName
        Dim dt As New DataTable
        Dim ob_sql As New DataAccess.SqliteDatabase
        dt = ob_sql.ExecuteDataSetWithParameters(s_sql, ob_arr).Tables(0)
        Dim list1 As New List(Of String)
        Try
            For rowIndex As Integer = 0 To dt.Rows.Count - 1
                list1.Add(dt.Rows(rowIndex)(0).ToString)
            Next
            Return list1
        Catch ex As Exception
            Return list1
        End Try
    End Function
#End Region

#Region "收支"
    ''' <summary>
    ''' Returns every row of zhongyao_shouzhichu without any filter.
    ''' </summary>
    Public Shared Function QueryPersons(Optional s_oql As String = "") As DataTable
        Dim s_sql As String

        Dim ob_sql As New AddressBook.Contact
        ' s_oql is pasted into the SELECT list as raw SQL text, not bound as a parameter. An empty
        ' string falls back to the Contact's full exported column list.
        If s_oql = "" Then
            s_sql = "SELECT " & ob_sql.ExportAll() & " From zhongyao_shouzhichu;"
        Else
            s_sql = "SELECT " & s_oql & " From zhongyao_shouzhichu;"
        End If

        Dim dt As DataTable
        Dim ob_op As New DataAccess.SqliteDatabase
        dt = ob_op.ExecuteDataSet(s_sql).Tables(0)
        Return dt
    End Function
    ''' <summary>
    ''' Returns rows whose CrtTime lies strictly between the two dates, with both endpoints
    ''' excluded.
    ''' </summary>
    Public Shared Function QueryPersonsByDateRange(startDate As Date, endDate As Date, Optional s_oql As String = "") As DataTable
        Dim s_sql As String
        Dim ob_person As New AddressBook.Contact
        If s_oql = "" Then
            s_sql = "SELECT " & ob_person.ExportAll() & "  FROM zhongyao_shouzhichu where  CrtTime>@CrtTime1  and  CrtTime<@CrtTime2 ;"
        Else
            s_sql = "SELECT " & s_oql & "  FROM zhongyao_shouzhichu where  CrtTime>@CrtTime1  and  CrtTime<@CrtTime2 ;"
        End If
        Dim ob_arr() As SQLite.SQLiteParameter = {New SQLite.SQLiteParameter("@CrtTime1", DbType.DateTime), _
                                                  New SQLite.SQLiteParameter("@CrtTime2", DbType.DateTime)}
        ' The parameters are declared DateTime but receive strings from Format with a pattern held
        ' in ResourceStrings. The comparison with CrtTime therefore depends on that pattern
        ' matching the way CrtTime is stored.
        ob_arr(0).Value = Format(startDate, ResourceStrings.qjg(1838))
        ob_arr(1).Value = Format(endDate, ResourceStrings.qjg(1838))
        Dim dt As DataTable
        Dim ob_sql As New DataAccess.SqliteDatabase
        dt = ob_sql.ExecuteDataSetWithParameters(s_sql, ob_arr).Tables(0)
        Return dt
    End Function
    ''' <summary>
    ''' Combines the strict CrtTime range of QueryPersonsByDateRange with an exact match on
    ''' LeiXing_ID.
    ''' </summary>
    Public Shared Function QueryPersonsByDateRangeAndKeyword(startDate As Date, endDate As Date, keyword As Object, Optional ByVal s_oql As String = "") As DataTable
        Dim s_sql As String
        Dim ob_person As New AddressBook.Contact
        If s_oql = "" Then
            ' LeiXing_ID is compared with the keyword, so only rows whose LeiXing_ID equals it
            ' are kept.
            s_sql = "SELECT " & ob_person.ExportAll() & "  FROM zhongyao_shouzhichu where  CrtTime>@CrtTime1  and  CrtTime<@CrtTime2  and LeiXing_ID=@LeiXing_ID;"
        Else
            s_sql = "SELECT " & s_oql & "  FROM zhongyao_shouzhichu where  CrtTime>@CrtTime1  and  CrtTime<@CrtTime2  and LeiXing_ID=@LeiXing_ID;"
        End If
        Dim ob_arr() As SQLite.SQLiteParameter = {New SQLite.SQLiteParameter("@CrtTime1", DbType.DateTime), _
                                           New SQLite.SQLiteParameter("@CrtTime2", DbType.DateTime), _
                                           New SQLite.SQLiteParameter("@LeiXing_ID", DbType.String)}

        ob_arr(0).Value = Format(startDate, ResourceStrings.qjg(1838))
        ob_arr(1).Value = Format(endDate, ResourceStrings.qjg(1838))
        ' The keyword is bound as given, with String DbType. A numeric keyword reaches SQLite
        ' through the parameter's conversion rather than through any conversion here.
        ob_arr(2).Value = keyword
        Dim dt As DataTable
        Dim ob_sql As New DataAccess.SqliteDatabase
        dt = ob_sql.ExecuteDataSetWithParameters(s_sql, ob_arr).Tables(0)
        Return dt
    End Function
    ''' <summary>
    ''' Looks up a row by ID and returns it as a DataTable. The table has one row when the ID exists
    ''' and none when it does not.
    ''' </summary>
    Public Shared Function QueryPersonById(ByVal ID As Long, Optional s_oql As String = "") As DataTable
        Dim s_sql As String
        Dim ob_person As New AddressBook.Contact
        If s_oql = "" Then
            s_sql = "SELECT " & ob_person.ExportAll() & "  FROM zhongyao_shouzhichu where ID=@ID;"
        Else
            s_sql = "SELECT " & s_oql & "  FROM zhongyao_shouzhichu where ID=@ID;"
        End If
        Dim ob_arr() As SQLite.SQLiteParameter = {New SQLite.SQLiteParameter("@ID", DbType.Int32)}
        ob_arr(0).Value = ID
        Dim dt As DataTable
        Dim ob_sql As New DataAccess.SqliteDatabase
        dt = ob_sql.ExecuteDataSetWithParameters(s_sql, ob_arr).Tables(0)
        Return dt
    End Function
    ''' <summary>
    ''' Exact, whole-value match on XingMing. Unlike the two pattern methods below, no wildcards are
    ''' added.
    ''' </summary>
    Public Shared Function QueryPersonByField(ByVal xingming As Object, Optional s_oql As String = "") As DataTable
        Dim s_sql As String
        Dim ob_person As New AddressBook.Contact
        If s_oql = "" Then
            s_sql = "SELECT " & ob_person.ExportAll() & "  FROM zhongyao_shouzhichu where XingMing=@XingMing;"
        Else
            s_sql = "SELECT " & s_oql & "  FROM zhongyao_shouzhichu where XingMing=@XingMing;"
        End If
        Dim ob_arr() As SQLite.SQLiteParameter = {New SQLite.SQLiteParameter("@XingMing", DbType.String)}
        ob_arr(0).Value = xingming
        Dim dt As DataTable
        Dim ob_sql As New DataAccess.SqliteDatabase
        dt = ob_sql.ExecuteDataSetWithParameters(s_sql, ob_arr).Tables(0)
        Return dt
    End Function
    ''' <summary>
    ''' Substring search on BianHao: the value is wrapped in % on both sides, so "12" matches "A12B"
    ''' as well as "12".
    ''' </summary>
    Public Shared Function QueryPersonsByPattern(ByVal bianhao As Object, Optional s_oql As String = "") As DataTable
        Dim s_sql As String
        Dim ob_person As New AddressBook.Contact
        If s_oql = "" Then
            s_sql = "SELECT " & ob_person.ExportAll() & "  FROM zhongyao_shouzhichu where BianHao like @BianHao;"
        Else
            s_sql = "SELECT " & s_oql & "  FROM zhongyao_shouzhichu where BianHao like @BianHao;"
        End If
        Dim ob_arr() As SQLite.SQLiteParameter = {New SQLite.SQLiteParameter("@BianHao", DbType.String)}
        ' DirectCast requires bianhao to be a String at run time; any other type throws
        ' InvalidCastException. Nothing concatenates as an empty string, giving "%%".
        ob_arr(0).Value = "%" & DirectCast(bianhao, String) & "%"
        Dim dt As DataTable
        Dim ob_sql As New DataAccess.SqliteDatabase
        dt = ob_sql.ExecuteDataSetWithParameters(s_sql, ob_arr).Tables(0)
        Return dt
    End Function
    ''' <summary>
    ''' Same substring search as QueryPersonsByPattern, applied to the MingCheng column.
    ''' </summary>
    Public Shared Function QueryPersonsByNamePattern(ByVal mingcheng As Object, Optional s_oql As String = "") As DataTable
        Dim s_sql As String
        Dim ob_person As New AddressBook.Contact
        If s_oql = "" Then
            s_sql = "SELECT " & ob_person.ExportAll() & "  FROM zhongyao_shouzhichu where MingCheng like @MingCheng;"
        Else
            s_sql = "SELECT " & s_oql & "  FROM zhongyao_shouzhichu where MingCheng like @MingCheng;"
        End If
        Dim ob_arr() As SQLite.SQLiteParameter = {New SQLite.SQLiteParameter("@MingCheng", DbType.String)}
        ob_arr(0).Value = "%" & DirectCast(mingcheng, String) & "%"
        Dim dt As DataTable
        Dim ob_sql As New DataAccess.SqliteDatabase
        dt = ob_sql.ExecuteDataSetWithParameters(s_sql, ob_arr).Tables(0)
        Return dt
    End Function
    ''' <summary>
    ''' Builds an exact-match filter from name/value pairs. Each pair's Primary names a Contact
    ''' field and its Secondary holds the value as text, which is converted to the field's declared
    ''' type before binding.
    ''' </summary>
    Public Shared Function QueryPersonsByConditions(ByVal conditions As List(Of Pairing.StringPair), Optional s_oql As String = "") As DataTable
        Dim s_sql As String
        Dim ob_person As New AddressBook.Contact
        If s_oql = "" Then
            s_sql = "SELECT " & ob_person.ExportAll() & " From zhongyao_shouzhichu;"
        Else
            s_sql = "SELECT " & s_oql & " From zhongyao_shouzhichu;"
        End If
        Dim s_where As String = ""
        Dim list1 As New List(Of SQLite.SQLiteParameter)
        Dim ob_arr() As SQLite.SQLiteParameter
        Dim ob_op As DataAccess.SqliteDatabase
        ' For each condition, every field descriptor is scanned. A condition whose Primary matches
        ' no field name adds no clause and no parameter. If none match, the query returns the
        ' whole table.
        For i As Integer = 0 To conditions.Count - 1
            For Each field As Hashtable In ob_person.Records.ToArray()
                ' The field name is looked up in each Records Hashtable under a fixed resource
                ' key. Matching uses String.Equals, so it is case-sensitive.
                If field(ResourceStrings.qjg(3318)).ToString().Equals(conditions(i).Primary) Then
                    ' The first clause gets one resource prefix and every later clause a different
                    ' one, so the first condition opens the filter and later ones are appended to
                    ' it. The column name appears twice in each clause and must line up with the
                    ' parameter name built below from the shared prefix resource plus the same
                    ' column name.
                    s_where = s_where + IIf(s_where = "", ResourceStrings.qjg(6474) & field(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(6492) & field(ResourceStrings.qjg(3318)).ToString(), _
                                                          ResourceStrings.qjg(6500) & field(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(6492) & field(ResourceStrings.qjg(3318)).ToString())
                    ' The field's type entry selects the DbType and the conversion. Date and
                    ' numeric conversions throw FormatException when Secondary text cannot be
                    ' parsed. Text and binary values are bound as the raw Secondary string.
                    If field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3350) Then
                        Dim ob_par As New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.DateTime)
                        ob_par.Value = Convert.ToDateTime(conditions(i).Secondary)
                        list1.Add(ob_par)
                    ElseIf field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6520) Then
                        Dim ob_par As New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                        ob_par.Value = conditions(i).Secondary
                        list1.Add(ob_par)
                    ElseIf field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(5194) Then
                        Dim ob_par As New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                        ob_par.Value = conditions(i).Secondary
                        list1.Add(ob_par)
                    ElseIf field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3334) Then
                        Dim ob_par As New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.Int32)
                        ob_par.Value = Convert.ToInt32(conditions(i).Secondary)
                        list1.Add(ob_par)
                    ElseIf field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3342) Then
                        Dim ob_par As New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.Decimal)
                        ob_par.Value = Convert.ToDecimal(conditions(i).Secondary)
                        list1.Add(ob_par)
                    ElseIf field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6528) Then
                        Dim ob_par As New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.Binary)
                        ob_par.Value = conditions(i).Secondary
                        list1.Add(ob_par)
                    End If
                End If
            Next
        Next
        ' Parameters were added in condition order, matching the order of the clauses in s_where.
        ob_arr = list1.ToArray()
        ' The base SELECT ends with ";". Trimming it lets the filter attach directly after the
        ' FROM clause, for example "…From zhongyao_shouzhichu" followed by the first clause.
        s_sql = s_sql.TrimEnd(";"c) & s_where
        ob_op = New DataAccess.SqliteDatabase
        Return ob_op.ExecuteDataSetWithParameters(s_sql, ob_arr).Tables(0)
    End Function
    ''' <summary>
    ''' Same construction as QueryPersonsByConditions, but each clause is built with a separate
    ''' resource operator string. Text-typed values are also wrapped in % so they match anywhere in
    ''' the column.
    ''' </summary>
    Public Shared Function QueryPersonsByConditionsLike(ByVal conditions As List(Of Pairing.StringPair), Optional s_oql As String = "") As DataTable
        Dim s_sql As String
        Dim ob_person As New AddressBook.Contact
        If s_oql = "" Then
            s_sql = "SELECT " & ob_person.ExportAll() & " From zhongyao_shouzhichu;"
        Else
            s_sql = "SELECT " & s_oql & " From zhongyao_shouzhichu;"
        End If
        Dim s_where As String = ""
        Dim list1 As New List(Of SQLite.SQLiteParameter)
        Dim ob_arr() As SQLite.SQLiteParameter
        Dim ob_op As DataAccess.SqliteDatabase
        For i As Integer = 0 To conditions.Count - 1
            For Each field As Hashtable In ob_person.Records.ToArray()
                If field(ResourceStrings.qjg(3318)).ToString().Equals(conditions(i).Primary) Then
                    ' Uses a separate operator resource from the exact-match version. The prefixes
                    ' for the first and later clauses, and the parameter naming, are the same as
                    ' in QueryPersonsByConditions.
                    s_where = s_where + IIf(s_where = "", ResourceStrings.qjg(6474) & field(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(6536) & field(ResourceStrings.qjg(3318)).ToString(), _
                                                          ResourceStrings.qjg(6500) & field(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(6536) & field(ResourceStrings.qjg(3318)).ToString())
                    If field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3350) Then
                        Dim ob_par As New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.DateTime)
                        ob_par.Value = Convert.ToDateTime(conditions(i).Secondary)
                        list1.Add(ob_par)
                    ElseIf field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6520) Then
                        Dim ob_par As New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                        ' Only the two text-like field types get the % wrapping. Dates, numbers
                        ' and binary values are still bound exactly as converted.
                        ob_par.Value = "%" & conditions(i).Secondary & "%"
                        list1.Add(ob_par)
                    ElseIf field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(5194) Then
                        Dim ob_par As New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                        ob_par.Value = "%" & conditions(i).Secondary & "%"
                        list1.Add(ob_par)
                    ElseIf field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3334) Then
                        Dim ob_par As New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.Int32)
                        ob_par.Value = Convert.ToInt32(conditions(i).Secondary)
                        list1.Add(ob_par)
                    ElseIf field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3342) Then
                        Dim ob_par As New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.Decimal)
                        ob_par.Value = Convert.ToDecimal(conditions(i).Secondary)
                        list1.Add(ob_par)
                    ElseIf field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6528) Then
                        Dim ob_par As New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.Binary)
                        ob_par.Value = conditions(i).Secondary
                        list1.Add(ob_par)
                    End If
                End If
            Next
        Next
        ob_arr = list1.ToArray()
        s_sql = s_sql.TrimEnd(";"c) & s_where
        ob_op = New DataAccess.SqliteDatabase
        Return ob_op.ExecuteDataSetWithParameters(s_sql, ob_arr).Tables(0)
    End Function
    ''' <summary>
    ''' The SELECT text comes from a resource string. The fields are then filled by column position,
    ''' so that query must return ID, XingMing, DiZhi, DianHua, NianLing, TianJiaRiQi and BeiZhu in
    ''' exactly this order.
    ''' </summary>
    Public Shared Function LoadPersonById(ByVal ID As Integer) As AddressBook.Contact
        Dim ob_person As New AddressBook.Contact
        Dim s_sql As String = ResourceStrings.qjg(34672)
        Dim ob_arr() As SQLite.SQLiteParameter = {New SQLite.SQLiteParameter("@ID", DbType.Int32)}
        ob_arr(0).Value = ID
        Dim ob_op As New DataAccess.SqliteDatabase
        Dim reader As SQLite.SQLiteDataReader = ob_op.ExecuteReader2(s_sql, ob_arr)
        Try
        ' When no row matches, the method returns a freshly constructed Contact that still holds
        ' its default property values; callers cannot tell a miss apart from this.
        If reader.Read() Then
            ' CLng, CStr and CDate throw on DBNull, so a NULL in any of these seven columns makes
            ' the load fail instead of leaving the property unset.
            ob_person.ID = CLng(reader.GetValue(0))
            ob_person.XingMing = CStr(reader.GetValue(1))
            ob_person.DiZhi = CStr(reader.GetValue(2))
            ob_person.DianHua = CStr(reader.GetValue(3))
            ob_person.NianLing = CLng(reader.GetValue(4))
            ob_person.TianJiaRiQi = CDate(reader.GetValue(5))
            ob_person.BeiZhu = CStr(reader.GetValue(6))
            reader.Close()
            Return ob_person
        End If
        reader.Close()
        Return ob_person
        Finally
            reader.Close()
        End Try
    End Function
    ''' <summary>
    ''' The resource SQL is expected to return a single count in its first column. The result is
    ''' true only when that count is above zero. An empty result also yields false.
    ''' </summary>
    Public Shared Function PersonExists(ByVal ID As Long) As Boolean
        Dim s_sql As String = ResourceStrings.qjg(34864)
        Dim ob_arr() As SQLite.SQLiteParameter = {New SQLite.SQLiteParameter("@ID", DbType.Int32)}
        ob_arr(0).Value = ID
        Dim ob_op As New DataAccess.SqliteDatabase
        Dim reader As SQLite.SQLiteDataReader = ob_op.ExecuteReader2(s_sql, ob_arr)
        If reader.Read() Then
            Dim i_count As Integer = Convert.ToInt32(reader.GetValue(0))
            reader.Close()
            If i_count > 0 Then
                Return True
            Else
                Return False
            End If
        End If
        reader.Close()
        Return False
    End Function

    ''' <summary>
    ''' Inserts the six Contact fields and returns the new row's ID. The trailing "select
    ''' last_insert_rowid()" in the same batch supplies that ID as the scalar result.
    ''' </summary>
    Public Shared Function AddPersonGetId(ByVal person As Object) As Long
        Dim s_sql As String
        s_sql = "insert into zhongyao_shouzhichu(XingMing,DiZhi,DianHua,NianLing,TianJiaRiQi,BeiZhu)" & _
                "values(@XingMing,@DiZhi,@DianHua,@NianLing,@TianJiaRiQi,@BeiZhu);select last_insert_rowid();"
        Dim ob_arr() As SQLite.SQLiteParameter = {New SQLite.SQLiteParameter("@XingMing", DbType.String), _
                                                  New SQLite.SQLiteParameter("@DiZhi", DbType.String), _
                                                  New SQLite.SQLiteParameter("@DianHua", DbType.String), _
                                                  New SQLite.SQLiteParameter("@NianLing", DbType.Int32), _
                                                  New SQLite.SQLiteParameter("@TianJiaRiQi", DbType.DateTime), _
                                          New SQLite.SQLiteParameter("@BeiZhu", DbType.String)}
        ' The argument must be an AddressBook.Contact; DirectCast throws InvalidCastException for
        ' any other type. ID and BianHao are not written, so the database assigns or defaults
        ' them.
        ob_arr(0).Value = DirectCast(person, AddressBook.Contact).XingMing
        ob_arr(1).Value = DirectCast(person, AddressBook.Contact).DiZhi
        ob_arr(2).Value = DirectCast(person, AddressBook.Contact).DianHua
        ob_arr(3).Value = DirectCast(person, AddressBook.Contact).NianLing
        ob_arr(4).Value = DirectCast(person, AddressBook.Contact).TianJiaRiQi
        ob_arr(5).Value = DirectCast(person, AddressBook.Contact).BeiZhu

        Dim ob_op As New DataAccess.SqliteDatabase
        Return Convert.ToInt64(ob_op.ExecuteScalar2(s_sql, ob_arr))
    End Function


    ''' <summary>
    ''' Overwrites the six editable fields of the row with the given ID. It returns true when at
    ''' least one row changed and false when no row has that ID.
    ''' </summary>
    Public Shared Function UpdatePerson(ByVal person As Object, ByVal ID As Long) As Boolean
        Dim s_sql As String
        ' "BianHao=BianHao" assigns the column to itself, so BianHao keeps its stored value
        ' whatever the Contact holds.
        s_sql = "update zhongyao_shouzhichu set BianHao=BianHao,XingMing=@XingMing,DiZhi=@DiZhi,DianHua=@DianHua,NianLing=@NianLing,TianJiaRiQi=@TianJiaRiQi,BeiZhu=@BeiZhu WHERE ID=@ID;"
        Dim ob_arr() As SQLite.SQLiteParameter = {New SQLite.SQLiteParameter("@XingMing", DbType.String), _
                                                  New SQLite.SQLiteParameter("@DiZhi", DbType.String), _
                                                  New SQLite.SQLiteParameter("@DianHua", DbType.String), _
                                                  New SQLite.SQLiteParameter("@NianLing", DbType.Int32), _
                                                  New SQLite.SQLiteParameter("@TianJiaRiQi", DbType.DateTime), _
                                                  New SQLite.SQLiteParameter("@BeiZhu", DbType.String), _
                                                 New SQLite.SQLiteParameter("@ID", DbType.Int32)}
        ob_arr(0).Value = DirectCast(person, AddressBook.Contact).XingMing
        ob_arr(1).Value = DirectCast(person, AddressBook.Contact).DiZhi
        ob_arr(2).Value = DirectCast(person, AddressBook.Contact).DianHua
        ob_arr(3).Value = DirectCast(person, AddressBook.Contact).NianLing
        ob_arr(4).Value = DirectCast(person, AddressBook.Contact).TianJiaRiQi
        ob_arr(5).Value = DirectCast(person, AddressBook.Contact).BeiZhu
        ob_arr(6).Value = ID

        Dim ob_op As New DataAccess.SqliteDatabase
        Return ob_op.ExecuteNonQuery2(s_sql, ob_arr) > 0
    End Function

    ''' <summary>
    ''' Returns true when a row with this ID was removed and false when none existed.
    ''' </summary>
    Public Shared Function DeletePerson(ByVal ID As Long) As Boolean
        Dim s_sql As String
        s_sql = "delete from zhongyao_shouzhichu where id =@ID;"
        Dim ob_arr() As SQLite.SQLiteParameter = {New SQLite.SQLiteParameter("@ID", DbType.Int32)}
        ob_arr(0).Value = ID
        Dim ob_op As New DataAccess.SqliteDatabase
        Return ob_op.ExecuteNonQuery2(s_sql, ob_arr) > 0
    End Function


    ''' <summary>
    ''' Same insert as AddPersonGetId without the ID query. Success is reported as affected rows
    ''' greater than zero.
    ''' </summary>
    Public Shared Function AddPerson(ByVal person As Object) As Boolean
        Dim s_sql As String = "insert into zhongyao_shouzhichu(XingMing,DiZhi,DianHua,NianLing,TianJiaRiQi,BeiZhu)" & _
                "values(@XingMing,@DiZhi,@DianHua,@NianLing,@TianJiaRiQi,@BeiZhu);"
        Dim ob_arr() As SQLite.SQLiteParameter = {New SQLite.SQLiteParameter("@XingMing", DbType.String), _
                                                  New SQLite.SQLiteParameter("@DiZhi", DbType.String), _
                                                  New SQLite.SQLiteParameter("@DianHua", DbType.String), _
                                                  New SQLite.SQLiteParameter("@NianLing", DbType.Int32), _
                                                  New SQLite.SQLiteParameter("@TianJiaRiQi", DbType.DateTime), _
                                          New SQLite.SQLiteParameter("@BeiZhu", DbType.String)}
        ob_arr(0).Value = DirectCast(person, AddressBook.Contact).XingMing
        ob_arr(1).Value = DirectCast(person, AddressBook.Contact).DiZhi
        ob_arr(2).Value = DirectCast(person, AddressBook.Contact).DianHua
        ob_arr(3).Value = DirectCast(person, AddressBook.Contact).NianLing
        ob_arr(4).Value = DirectCast(person, AddressBook.Contact).TianJiaRiQi
        ob_arr(5).Value = DirectCast(person, AddressBook.Contact).BeiZhu

        Dim ob_op As New DataAccess.SqliteDatabase
        Return ob_op.ExecuteNonQuery2(s_sql, ob_arr) > 0
    End Function

    ''' <summary>
    ''' Loads a row by mapping columns to properties through reflection instead of fixed positions.
    ''' </summary>
    Public Shared Function LoadPersonByIdMapped(ByVal ID As Long) As AddressBook.Contact
        Dim ob_person As New AddressBook.Contact
        Dim ob_type As Type = GetType(AddressBook.Contact)
        ' The column list comes from ExportFiltered. The loop below assigns the i-th column to the
        ' property named by the i-th Records entry, so this list must follow Records order and
        ' have at least as many columns.
        Dim s_oql As String = ob_person.ExportFiltered()
        Dim s_sql As String = "SELECT " & s_oql & "  FROM zhongyao_shouzhichu where ID=@ID;"
        Dim ob_arr() As SQLite.SQLiteParameter = {New SQLite.SQLiteParameter("@ID", DbType.Int32)}
        ob_arr(0).Value = ID
        Dim ob_op As New DataAccess.SqliteDatabase
        Dim reader As SQLite.SQLiteDataReader = ob_op.ExecuteReader2(s_sql, ob_arr)
        Try
        If reader.Read() Then
            Dim i_index As Integer = 0
            ' SetValue receives the raw reader value. A column whose SQLite type differs from the
            ' property type, or a DBNull, makes SetValue throw ArgumentException.
            For Each field As Hashtable In ob_person.Records.ToArray()
                ob_type.GetProperty(field(ResourceStrings.qjg(3318)).ToString()).SetValue(ob_person, reader.GetValue(i_index), Nothing)
                i_index += 1
            Next
            reader.Close()
            Return ob_person
        End If
        reader.Close()
        Return ob_person
        Finally
            reader.Close()
        End Try
    End Function

    ''' <summary>
    ''' Builds an INSERT from Contact.Records instead of fixed column names. Three passes over
    ''' Records use the same inclusion test, so the column list, the parameter array and the values
    ''' all share one index order.
    ''' </summary>
    Public Shared Function SavePersonRecord(ByVal person As Object) As Boolean
        Dim ob_person As AddressBook.Contact = DirectCast(person, AddressBook.Contact)
        Dim s_cols As String = ""
        Dim s_vals As String = ""
        Dim i_count As Integer = 0
        ' A field is skipped when its entry under one resource key equals a particular resource
        ' value; every other field is included in the insert.
        For Each field As Hashtable In ob_person.Records.ToArray()
            If field(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                ' The separator resource is appended after every included field except the one
                ' that is last in the whole Records list. The check uses the field's position in
                ' Records, not its position among included fields.
                If Not (ob_person.Records.IndexOf(field) = ob_person.Records.Count - 1) Then
                    s_cols = s_cols & field(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(5240)
                    s_vals = s_vals & ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(5240)
                Else
                    s_cols = s_cols & field(ResourceStrings.qjg(3318)).ToString()
                    s_vals = s_vals & ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString()
                End If
                i_count += 1
            End If
        Next
        ' The statement is assembled from resource fragments around the generated column list and
        ' placeholder list; the placeholders use the same prefix-plus-name form as the parameters
        ' created below.
        Dim s_sql As String = ResourceStrings.qjg(36094) & s_cols & ResourceStrings.qjg(7846) & s_vals & ResourceStrings.qjg(7868)
        ' VB arrays take an upper bound, so i_count - 1 gives exactly i_count slots, one for each
        ' included field.
        Dim ob_arr(i_count - 1) As SQLite.SQLiteParameter
        Dim i_par As Integer = 0
        ' Second pass: creates each parameter in the same order as the column list, choosing its
        ' DbType from the field's type entry.
        For Each field As Hashtable In ob_person.Records.ToArray()
            If field(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                If field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3350) Then
                    ob_arr(i_par) = New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.DateTime)
                ElseIf field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6520) Then
                    ob_arr(i_par) = New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                ElseIf field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(5194) Then
                    ob_arr(i_par) = New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                ElseIf field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3334) Then
                    ob_arr(i_par) = New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.Int32)
                ElseIf field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3342) Then
                    ob_arr(i_par) = New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.Decimal)
                ElseIf field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6528) Then
                    ob_arr(i_par) = New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.Binary)
                End If
                i_par += 1
            End If
        Next
        Dim ob_type As Type = GetType(AddressBook.Contact)
        Dim i_value As Integer = 0
        ' Third pass: reads each included property from the Contact by reflection and stores it in
        ' the matching slot. i_value advances exactly as i_par did, so values line up with the
        ' parameters.
        For Each field As Hashtable In ob_person.Records.ToArray()
            If field(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                ob_arr(i_value).Value = ob_type.GetProperty(field(ResourceStrings.qjg(3318)).ToString()).GetValue(person, Nothing)
                i_value += 1
            End If
        Next
        Dim ob_op As New DataAccess.SqliteDatabase
        Return ob_op.ExecuteNonQuery2(s_sql, ob_arr) > 0
    End Function

    ''' <summary>
    ''' Identical to SavePersonRecord except for the closing resource fragment of the SQL, and it
    ''' returns the scalar produced by that fragment as an Int64.
    ''' </summary>
    Public Shared Function SavePersonRecordGetId(ByVal person As Object) As Long
        Dim ob_person As AddressBook.Contact = DirectCast(person, AddressBook.Contact)
        Dim s_cols As String = ""
        Dim s_vals As String = ""
        Dim i_count As Integer = 0
        For Each field As Hashtable In ob_person.Records.ToArray()
            If field(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                If Not (ob_person.Records.IndexOf(field) = ob_person.Records.Count - 1) Then
                    s_cols = s_cols & field(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(5240)
                    s_vals = s_vals & ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(5240)
                Else
                    s_cols = s_cols & field(ResourceStrings.qjg(3318)).ToString()
                    s_vals = s_vals & ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString()
                End If
                i_count += 1
            End If
        Next
        ' The closing fragment differs from SavePersonRecord's and must make the batch return the
        ' new row's ID as its first value; Convert.ToInt64 throws if it returns nothing
        ' convertible.
        Dim s_sql As String = ResourceStrings.qjg(36094) & s_cols & ResourceStrings.qjg(7846) & s_vals & ResourceStrings.qjg(36154)
        Dim ob_arr(i_count - 1) As SQLite.SQLiteParameter
        Dim i_par As Integer = 0
        For Each field As Hashtable In ob_person.Records.ToArray()
            If field(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                If field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3350) Then
                    ob_arr(i_par) = New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.DateTime)
                ElseIf field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6520) Then
                    ob_arr(i_par) = New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                ElseIf field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(5194) Then
                    ob_arr(i_par) = New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                ElseIf field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3334) Then
                    ob_arr(i_par) = New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.Int32)
                ElseIf field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3342) Then
                    ob_arr(i_par) = New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.Decimal)
                ElseIf field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6528) Then
                    ob_arr(i_par) = New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.Binary)
                End If
                i_par += 1
            End If
        Next
        Dim ob_type As Type = GetType(AddressBook.Contact)
        Dim i_value As Integer = 0
        For Each field As Hashtable In ob_person.Records.ToArray()
            If field(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                ob_arr(i_value).Value = ob_type.GetProperty(field(ResourceStrings.qjg(3318)).ToString()).GetValue(person, Nothing)
                i_value += 1
            End If
        Next
        Dim ob_op As New DataAccess.SqliteDatabase
        Return Convert.ToInt64(ob_op.ExecuteScalar2(s_sql, ob_arr))
    End Function

    ''' <summary>
    ''' Builds an UPDATE of all included Records fields for one ID. It uses the same three-pass
    ''' pattern as SavePersonRecord, plus an extra trailing ID parameter.
    ''' </summary>
    Public Shared Function UpdatePersonRecord(ByVal person As Object, ByVal ID As Integer) As Boolean
        Dim ob_person As AddressBook.Contact = DirectCast(person, AddressBook.Contact)
        Dim s_set As String = ""
        Dim i_count As Integer = 0
        For Each field As Hashtable In ob_person.Records.ToArray()
            If field(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                If Not (ob_person.Records.IndexOf(field) = ob_person.Records.Count - 1) Then
                    ' Each assignment puts the column name on both sides of the operator resource,
                    ' so the right side forms the parameter placeholder named after that column.
                    s_set = s_set & field(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(6492) & field(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(5240)
                Else
                    s_set = s_set & field(ResourceStrings.qjg(3318)).ToString() & ResourceStrings.qjg(6492) & field(ResourceStrings.qjg(3318)).ToString()
                End If
                i_count += 1
            End If
        Next
        Dim s_sql As String = ResourceStrings.qjg(36256) & s_set & ResourceStrings.qjg(8044)
        ' Upper bound i_count gives i_count + 1 slots. Indexes 0 to i_count - 1 hold the field
        ' parameters and the last slot holds @ID; with six included fields, @ID goes at index 6.
        Dim ob_arr(i_count) As SQLite.SQLiteParameter
        Dim i_par As Integer = 0
        For Each field As Hashtable In ob_person.Records.ToArray()
            If field(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                If field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3350) Then
                    ob_arr(i_par) = New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.DateTime)
                ElseIf field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6520) Then
                    ob_arr(i_par) = New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                ElseIf field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(5194) Then
                    ob_arr(i_par) = New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.String)
                ElseIf field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3334) Then
                    ob_arr(i_par) = New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.Int32)
                ElseIf field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(3342) Then
                    ob_arr(i_par) = New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.Decimal)
                ElseIf field(ResourceStrings.qjg(3326)).ToString() = ResourceStrings.qjg(6528) Then
                    ob_arr(i_par) = New SQLite.SQLiteParameter(ResourceStrings.qjg(6514) & field(ResourceStrings.qjg(3318)).ToString(), DbType.Binary)
                End If
                i_par += 1
            End If
        Next
        ' The closing resource fragment is expected to contain the ID filter that this @ID
        ' parameter binds.
        ob_arr(i_count) = New SQLite.SQLiteParameter("@ID", DbType.Int32)
        Dim ob_type As Type = GetType(AddressBook.Contact)
        Dim i_value As Integer = 0
        For Each field As Hashtable In ob_person.Records.ToArray()
            If field(ResourceStrings.qjg(5114)).ToString() <> ResourceStrings.qjg(5108) Then
                ob_arr(i_value).Value = ob_type.GetProperty(field(ResourceStrings.qjg(3318)).ToString()).GetValue(person, Nothing)
                i_value += 1
            End If
        Next
        ' The ID argument is bound last; it is not read from the Contact, so the Contact's own ID
        ' property does not choose the row.
        ob_arr(i_count).Value = ID
        Dim ob_op As New DataAccess.SqliteDatabase
        Return ob_op.ExecuteNonQuery2(s_sql, ob_arr) > 0
    End Function
#End Region

End Class
End Namespace
