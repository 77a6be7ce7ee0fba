' Static helpers that run SQL against a SQLite database and return a scalar, a DataTable, a
' Boolean or a filled ProjectRecord. Each method builds its SQL either from literals or from
' ResourceStrings.qjg text, binds values through an SQLiteParameter array and runs it on a new
' SqliteDatabase. The class has no fields, so calls share no state and need no set order. When the
' optional tableName is empty, the table name comes from JoinRowEntries of a fresh ProjectRecord.
' The mapped-field methods walk ProjectRecord.Rows, a list of Hashtable descriptors: "名称" gives
' the column, placeholder and property name, and "类型" picks the DbType.
Imports System.Data.SQLite
Imports DataAccess
Imports Localization
Imports Pairing
Imports ProjectExport

Namespace App.Data2
    ''' <summary>
    ''' All members are Shared and the class has no fields. Every call opens its own SqliteDatabase,
    ''' and no method depends on another having run first.
    ''' </summary>
    Friend Class SqliteDataAccess

        ''' <summary>
        ''' Sums jine over shouzhi rows whose FaShengShiJian lies in the range, counting only rows
        ''' whose ChuZhangLeiXing matches a 收据分类表 ID that has ShouZhi=1. SQL BETWEEN includes both
        ''' ends, so rows stamped exactly at startDate or endDate are counted.
        ''' </summary>
        Public Shared Function GetTotalBetween(ByVal startDate As DateTime, ByVal endDate As DateTime) As Decimal
            Dim mySql As String
            mySql = "select sum(jine) from shouzhi where FaShengShiJian between @FaShengShiJian1 and @FaShengShiJian2 " &
            "AND EXISTS(SELECT * FROM 收据分类表 as c WHERE c.ID=shouzhi.ChuZhangLeiXing AND c.ShouZhi=1)"
            Dim sp(1) As SQLiteParameter
            sp(0) = New SQLiteParameter("@FaShengShiJian1", DbType.DateTime)

            ' The DateTime values are bound as they are, unlike the table queries below, which
            ' first format them into text with a resource pattern.
            sp(0).Value = startDate
            sp(1) = New SQLiteParameter("@FaShengShiJian2", DbType.DateTime)

            sp(1).Value = endDate
            Dim sr As New SqliteDatabase

            Dim total As Object = sr.ExecuteScalar2(mySql, sp)
            ' SUM over zero matching rows yields NULL, which arrives as DBNull. For an empty range
            ' this returns 0 rather than letting Convert.ToDecimal throw.
            If total Is Nothing OrElse IsDBNull(total) Then Return 0
            ' Convert.ToDecimal accepts both an integer and a real sum, so whole-number and
            ' fractional jine totals both convert.
            Return Convert.ToDecimal(total)

        End Function

        ''' <summary>
        ''' Counts every shouzhi row in the inclusive date range. It has no category filter, so it
        ''' can include rows that GetTotalBetween leaves out.
        ''' </summary>
        Public Shared Function CountBetween(ByVal startDate As DateTime, ByVal endDate As DateTime) As Int64
            Dim mySql As String
            Dim sp(1) As SQLiteParameter
            sp(0) = New SQLiteParameter("@FaShengShiJian1", DbType.DateTime)
            sp(1) = New SQLiteParameter("@FaShengShiJian2", DbType.DateTime)
            mySql = "select count(*) from shouzhi where FaShengShiJian between @FaShengShiJian1 and @FaShengShiJian2 "
            sp(0).Value = startDate
            sp(1).Value = endDate
            Dim sr As New SqliteDatabase
            ' count(*) always returns one non-NULL row, so an empty range gives 0 here and needs
            ' no DBNull check.
            Return Convert.ToInt64(sr.ExecuteScalar2(mySql, sp))
        End Function

        ''' <summary>
        ''' Returns the distinct 账户方向 values of zhanghu. GROUP BY yields one row per distinct value,
        ''' and each is turned into a string in row order.
        ''' </summary>
        Public Shared Function GetValueList(ByVal value As Object) As List(Of String)
            Dim mySql As String
            mySql = "SELECT 账户方向 FROM zhanghu GROUP BY 账户方向 "
            Dim sp(0) As SQLiteParameter
            sp(0) = New SQLiteParameter("@账户", DbType.String)
            sp(0).Value = value
            Dim dt As New DataTable
            Dim sr As New SqliteDatabase
            ' The result rows are read from the first table of the returned DataSet.
            dt = sr.ExecuteDataSetWithParameters(mySql, sp).Tables(0)
            Dim ls As New List(Of String)
            ' If reading a row throws, the Catch returns the strings collected so far instead of
            ' raising the error.
            Try
                For i = 0 To dt.Rows.Count - 1
                    ls.Add(dt.Rows(i).Item(0).ToString)
                Next i
                Return ls
            Catch ex As Exception
                Return ls
            End Try
        End Function

        ''' <summary>
        ''' Returns the distinct 账户 values of zhanghu, taken only from rows whose 账户方向 is '有效'. It
        ''' uses the same row-to-string loop and partial-result Catch as GetValueList.
        ''' </summary>
        Public Shared Function GetCodeList(ByVal value As Object) As List(Of String)
            Dim mySql As String
            mySql = "SELECT 账户 FROM zhanghu WHERE 账户方向='有效' GROUP BY 账户 "
            Dim sp(0) As SQLiteParameter
            sp(0) = New SQLiteParameter("@账户", DbType.String)
            sp(0).Value = value
            Dim dt As New DataTable
            Dim sr As New SqliteDatabase
            dt = sr.ExecuteDataSetWithParameters(mySql, sp).Tables(0)
            Dim ls As New List(Of String)
            Try
                For i = 0 To dt.Rows.Count - 1
                    ls.Add(dt.Rows(i).Item(0).ToString)
                Next i
                Return ls
            Catch ex As Exception
                Return ls
            End Try
        End Function

        ''' <summary>
        ''' Returns every row of either the named table or the JoinRowEntries default. The two
        ''' branches append different resource suffixes, so the default source and an explicit table
        ''' do not get identical SQL. Table names are concatenated into the text because SQLite
        ''' cannot bind identifiers as parameters.
        ''' </summary>
        Public Shared Function GetItemTable(Optional ByVal tableName As String = "") As DataTable
            Dim mySql As String
            Dim record As New ProjectRecord
            If tableName = "" Then
                mySql = "select * from " & record.JoinRowEntries & ResourceStrings.qjg(16076)
            Else
                mySql = "select * from " & tableName & ResourceStrings.qjg(16162)
            End If
            Dim sr As New SqliteDatabase
            Return sr.ExecuteDataSet(mySql).Tables(0)
        End Function

        ''' <summary>
        ''' Selects rows whose FaShengShiJian falls in the inclusive range, from tableName or from
        ''' the JoinRowEntries default when tableName is empty.
        ''' </summary>
        Public Shared Function GetTableByDateRange(ByVal startDate As DateTime, ByVal endDate As DateTime, Optional ByVal tableName As String = "") As DataTable
            Dim mySql As String
            Dim record As New ProjectRecord
            If tableName = "" Then
                mySql = "select * from " & record.JoinRowEntries & " where FaShengShiJian between @FaShengShiJian1 and @FaShengShiJian2"
            Else
                mySql = "select * from " & tableName & " where FaShengShiJian between @FaShengShiJian1 and @FaShengShiJian2"
            End If

            Dim sp(1) As SQLiteParameter
            sp(0) = New SQLiteParameter("@FaShengShiJian1", DbType.DateTime)

            ' The bound value is the date formatted as text with the qjg(1838) pattern, not the
            ' DateTime itself, even though the parameter is typed DbType.DateTime. The comparison
            ' therefore depends on that pattern matching how FaShengShiJian is stored.
            sp(0).Value = Format(startDate, ResourceStrings.qjg(1838))
            sp(1) = New SQLiteParameter("@FaShengShiJian2", DbType.DateTime)

            sp(1).Value = Format(endDate, ResourceStrings.qjg(1838))
            Dim dt As DataTable
            Dim sr As New SqliteDatabase
            dt = sr.ExecuteDataSetWithParameters(mySql, sp).Tables(0)
            Return dt
        End Function

        Public Shared Function GetTableByDateAndKey(ByVal startDate As DateTime, ByVal endDate As DateTime, ByVal account As Object, Optional ByVal tableName As String = "") As DataTable
            Dim mySql As String
            Dim dt As DataTable

            Dim record As New ProjectRecord
            If tableName = "" Then
                mySql = "select * from " & record.JoinRowEntries & ResourceStrings.qjg(16318)
            Else
                mySql = "select * from " & tableName & ResourceStrings.qjg(16318)
            End If

            Dim sp(2) As SQLiteParameter
            sp(0) = New SQLiteParameter("@FaShengShiJian1", DbType.DateTime)
            sp(1) = New SQLiteParameter("@FaShengShiJian2", DbType.DateTime)
            sp(2) = New SQLiteParameter("@账户", DbType.String)
            ' Both ends are formatted with the same qjg(1838) pattern as GetTableByDateRange, so
            ' the two queries compare dates in the same way.
            sp(0).Value = Format(startDate, ResourceStrings.qjg(1838))
            sp(1).Value = Format(endDate, ResourceStrings.qjg(1838))
            sp(2).Value = account

            Dim sr As New SqliteDatabase
            dt = sr.ExecuteDataSetWithParameters(mySql, sp).Tables(0)
            Return dt
        End Function

        ''' <summary>
        ''' Looks up rows by id using the qjg(16474) clause. CreateProjectFromMap also uses that
        ''' clause, so changing it affects both methods.
        ''' </summary>
        Public Shared Function GetTableById(ByVal id As Long, Optional ByVal tableName As String = "") As DataTable
            Dim mySql As String
            Dim record As New ProjectRecord
            If tableName = "" Then
                mySql = "select * from " & record.JoinRowEntries & ResourceStrings.qjg(16474)
            Else
                mySql = "select * from " & tableName & ResourceStrings.qjg(16474)
            End If
            Dim sp(0) As SQLiteParameter
            ' The placeholder name itself comes from qjg(6222). It must match the name used inside
            ' qjg(16474), and the other id-based reads and DeleteById use the same name.
            sp(0) = New SQLiteParameter(ResourceStrings.qjg(6222), DbType.Int32)
            sp(0).Value = id
            Dim sr As New SqliteDatabase
            Return sr.ExecuteDataSetWithParameters(mySql, sp).Tables(0)

        End Function

        ''' <summary>
        ''' Returns the rows whose 项目名称 equals name exactly. The value is bound, so quotes in name
        ''' cannot change the SQL text.
        ''' </summary>
        Public Shared Function GetTableByValue(ByVal name As Object, Optional ByVal tableName As String = "") As DataTable
            Dim mySql As String
            Dim dt As DataTable
            Dim record As New ProjectRecord
            If tableName = "" Then
                mySql = "select * from " & record.JoinRowEntries & " WHERE 项目名称=@XiangMuMingCheng"
            Else
                mySql = "select * from " & tableName & " WHERE 项目名称=@XiangMuMingCheng"
            End If
            Dim sp(0) As SQLiteParameter
            sp(0) = New SQLiteParameter("@XiangMuMingCheng", DbType.String)
            sp(0).Value = name

            Dim sr As New SqliteDatabase
            dt = sr.ExecuteDataSetWithParameters(mySql, sp).Tables(0)
            Return dt
        End Function

        Public Shared Function GetTableByName(ByVal parentCode As Object, Optional ByVal tableName As String = "") As DataTable
            Dim mySql As String
            Dim dt As DataTable
            Dim record As New ProjectRecord
            If tableName = "" Then
                mySql = "select * from " & record.JoinRowEntries & ResourceStrings.qjg(16670)
            Else
                mySql = "select * from " & tableName & ResourceStrings.qjg(16670)
            End If
            Dim sp(0) As SQLiteParameter
            sp(0) = New SQLiteParameter("@ShangJiBianHao", DbType.String)
            sp(0).Value = parentCode

            Dim sr As New SqliteDatabase
            dt = sr.ExecuteDataSetWithParameters(mySql, sp).Tables(0)
            Return dt
        End Function

        ''' <summary>
        ''' Substring search: code is wrapped in % wildcards before binding, so "ab" becomes "%ab%".
        ''' Nothing becomes "%%". DirectCast throws InvalidCastException when code is not a String.
        ''' </summary>
        Public Shared Function GetTableByCode(ByVal code As Object, Optional ByVal tableName As String = "") As DataTable
            Dim mySql As String
            Dim dt As DataTable
            Dim record As New ProjectRecord
            If tableName = "" Then
                mySql = "select * from " & record.JoinRowEntries & ResourceStrings.qjg(16822)
            Else
                mySql = "select * from " & tableName & ResourceStrings.qjg(16822)
            End If
            Dim sp(0) As SQLiteParameter
            ' This reuses the qjg(6222) placeholder name from the id lookups, here typed as a
            ' string. The qjg(16822) clause must reference that same name.
            sp(0) = New SQLiteParameter(ResourceStrings.qjg(6222), DbType.String)
            sp(0).Value = "%" & DirectCast(code, String) & "%"

            Dim sr As New SqliteDatabase
            dt = sr.ExecuteDataSetWithParameters(mySql, sp).Tables(0)
            Return dt
        End Function

        Public Shared Function QueryWithFilters(ByVal conditions As List(Of StringPair), Optional ByVal tableName As String = "") As DataTable
            Dim mySql As String
            Dim record As New ProjectRecord
            If tableName = "" Then
                mySql = "select * from " & record.JoinRowEntries & " WHERE "
            Else
                mySql = "select * from " & tableName & " WHERE "
            End If
            Dim dd As String
            dd = ""
            Dim zp As New List(Of SQLiteParameter)
            For i = 0 To conditions.Count - 1

                ' Each condition scans every descriptor, so if a name appears in several
                ' descriptors, each match adds its own clause and parameter.
                For Each CT As Hashtable In record.Rows.ToArray
                    If CT.Item("名称").ToString.Equals(DirectCast(conditions(i).Primary, String)) Then
                        ' The column written into SQL is the descriptor name with the 字段 prefix,
                        ' while the placeholder is the bare name. Only clauses after the first get
                        ' " and ".
                        dd += IIf(dd = "", "字段" & CT.Item("名称").ToString & "=@" & CT.Item("名称").ToString, " and 字段" & CT.Item("名称").ToString & "=@" & CT.Item("名称").ToString)
                        Select Case CT.Item("类型").ToString
                            Case "日期型"
                                Dim nx As New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.DateTime)
                                ' Date, integer and decimal values arrive as strings in Secondary
                                ' and are parsed here. Text that cannot be parsed, such as "1.5"
                                ' for 数值型, throws before the query runs.
                                nx.Value = Convert.ToDateTime(DirectCast(conditions(i).Secondary, String))
                                zp.Add(nx)
                            Case "字符型"
                                Dim cx As New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.String)
                                cx.Value = conditions(i).Secondary
                                zp.Add(cx)
                            Case "备注"
                                Dim bz As New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.String)
                                bz.Value = conditions(i).Secondary
                                zp.Add(bz)
                            Case "数值型"
                                Dim sz As New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.Int32)
                                sz.Value = Convert.ToInt32(DirectCast(conditions(i).Secondary, String))
                                zp.Add(sz)
                            Case "小数型"
                                Dim xs As New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.Decimal)
                                ' Convert.ToDecimal(String) parses with the current culture, so
                                ' the decimal separator expected in Secondary follows that
                                ' culture.
                                xs.Value = Convert.ToDecimal(DirectCast(conditions(i).Secondary, String))
                                zp.Add(xs)
                            Case "二进制"
                                Dim bt As New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.Binary)
                                ' Binary values are passed through unchanged, so Secondary must
                                ' already hold the bytes.
                                bt.Value = conditions(i).Secondary
                                zp.Add(bt)
                        End Select
                    End If
                Next CT
            Next i
            Dim pra As SQLiteParameter()
            pra = zp.ToArray
            ' When no pair matched a descriptor, "1=1" keeps "WHERE" valid and every row is
            ' returned.
            mySql += IIf(dd = "", "1=1", dd)
            Dim gl As New SqliteDatabase
            Return gl.ExecuteDataSetWithParameters(mySql, pra).Tables(0)

        End Function

        ''' <summary>
        ''' Same matching as QueryWithFilters, but the comparison text between column and
        ''' placeholder comes from qjg(6536). Text types get % wildcards, while dates and numbers
        ''' are still bound as exact parsed values.
        ''' </summary>
        Public Shared Function QueryWithLikeFilters(ByVal conditions As List(Of StringPair), Optional ByVal tableName As String = "") As DataTable
            Dim mySql As String
            Dim record As New ProjectRecord
            If tableName = "" Then
                mySql = "select * from " & record.JoinRowEntries & " WHERE "
            Else
                mySql = "select * from " & tableName & " WHERE "
            End If
            Dim dd As String
            dd = ""
            Dim zp As New List(Of SQLiteParameter)
            For i = 0 To conditions.Count - 1

                For Each CT As Hashtable In record.Rows.ToArray
                    If CT.Item("名称").ToString.Equals(DirectCast(conditions(i).Primary, String)) Then
                        dd += IIf(dd = "", "字段" & CT.Item("名称").ToString & ResourceStrings.qjg(6536) & CT.Item("名称").ToString, " and 字段" & CT.Item("名称").ToString & ResourceStrings.qjg(6536) & CT.Item("名称").ToString)
                        Select Case CT.Item("类型").ToString
                            Case "日期型"
                                Dim nx As New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.DateTime)
                                nx.Value = Convert.ToDateTime(DirectCast(conditions(i).Secondary, String))
                                zp.Add(nx)
                            Case "字符型"
                                Dim cx As New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.String)
                                ' "ab" is bound as "%ab%", giving a substring match. DirectCast
                                ' requires Secondary to be a String here, unlike the plain copy in
                                ' QueryWithFilters.
                                cx.Value = "%" & DirectCast(conditions(i).Secondary, String) & "%"
                                zp.Add(cx)
                            Case "备注"
                                Dim bz As New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.String)
                                bz.Value = "%" & DirectCast(conditions(i).Secondary, String) & "%"
                                zp.Add(bz)
                            Case "数值型"
                                Dim sz As New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.Int32)
                                sz.Value = Convert.ToInt32(DirectCast(conditions(i).Secondary, String))
                                zp.Add(sz)
                            Case "小数型"
                                Dim xs As New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.Decimal)
                                xs.Value = Convert.ToDecimal(DirectCast(conditions(i).Secondary, String))
                                zp.Add(xs)
                            Case "二进制"
                                Dim bt As New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.Binary)
                                bt.Value = conditions(i).Secondary
                                zp.Add(bt)
                        End Select
                    End If
                Next CT
            Next i
            Dim pra As SQLiteParameter()
            pra = zp.ToArray
            mySql += IIf(dd = "", "1=1", dd)
            Dim gl As New SqliteDatabase
            Return gl.ExecuteDataSetWithParameters(mySql, pra).Tables(0)

        End Function

        ''' <summary>
        ''' Reads one record by id with the qjg(16902) query and copies columns 0 to 4 by position
        ''' into RecordId, XiangMuMingCheng, Remark, ShangJiBianHao and SortOrder. The select list
        ''' must keep that order. When no row matches, an empty ProjectRecord is returned, not
        ''' Nothing.
        ''' </summary>
        Public Shared Function ReadProject(ByVal id As Integer) As ProjectRecord
            Dim record As New ProjectRecord
            Dim mySql As String
            mySql = ResourceStrings.qjg(16902)
            Dim sp(0) As SQLiteParameter
            sp(0) = New SQLiteParameter(ResourceStrings.qjg(6222), DbType.Int32)
            sp(0).Value = id
            Dim sr As New SqliteDatabase
            Dim dr As SQLiteDataReader = sr.ExecuteReader2(mySql, sp)
            Try
            If dr.Read Then
                record.RecordId = CLng(dr.GetValue(0))
                ' CStr and CLng throw InvalidCastException on a DBNull value, so a NULL in any of
                ' these five columns raises an exception instead of producing a default.
                record.XiangMuMingCheng = CStr(dr.GetValue(1))
                record.Remark = CStr(dr.GetValue(2))
                record.ShangJiBianHao = CLng(dr.GetValue(3))
                record.SortOrder = CLng(dr.GetValue(4))
                dr.Close()
                Return record
            Else
                dr.Close()
                Return record
            End If
            Finally
                ' The Finally closes the reader on every path, including when one of the casts
                ' above throws.
                dr.Close()
            End Try
        End Function

        ''' <summary>
        ''' Treats the first column of the qjg(17078) query as a count: any value above 0 gives
        ''' True. A query returning no row also gives False.
        ''' </summary>
        Public Shared Function ExistsById(ByVal id As Long) As Boolean
            Dim mySql As String
            mySql = ResourceStrings.qjg(17078)
            Dim sp(0) As SQLiteParameter
            sp(0) = New SQLiteParameter(ResourceStrings.qjg(6222), DbType.Int32)
            sp(0).Value = id
            Dim sr As New SqliteDatabase
            Dim dr As SQLiteDataReader = sr.ExecuteReader2(mySql, sp)
            If dr.Read Then
                Dim ii As Integer = Convert.ToInt32(dr.GetValue(0))
                dr.Close()
                If ii > 0 Then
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
        ''' True when at least one xiangmu row has ShangJiBianHao equal to parentCode.
        ''' </summary>
        Public Shared Function HasRecord(ByVal parentCode As Long) As Boolean
            Dim mySql As String
            mySql = "select count(*) from xiangmu where ShangJiBianHao=@ShangJiBianHao"
            Dim sp(0) As SQLiteParameter
            sp(0) = New SQLiteParameter("@ShangJiBianHao", DbType.Int32)
            sp(0).Value = parentCode
            Dim sr As New SqliteDatabase
            ' The count comes through a reader, not a scalar call. Both branches close it before
            ' returning.
            Dim dr As SQLiteDataReader = sr.ExecuteReader2(mySql, sp)
            If dr.Read Then
                Dim ii As Integer = Convert.ToInt32(dr.GetValue(0))
                dr.Close()
                If ii > 0 Then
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
        ''' Despite taking a value called name, it matches on 项目名称 only, returning True when one or
        ''' more xiangmu rows carry that exact value.
        ''' </summary>
        Public Shared Function ExistsByCode(ByVal name As Object) As Boolean
            Dim mySql As String
            mySql = "SELECT count(*) FROM xiangmu WHERE 项目名称=@XiangMuMingCheng"
            Dim sp(0) As SQLiteParameter
            sp(0) = New SQLiteParameter("@XiangMuMingCheng", DbType.String)
            sp(0).Value = name
            Dim sr As New SqliteDatabase
            Dim dr As SQLiteDataReader = sr.ExecuteReader2(mySql, sp)
            If dr.Read Then
                Dim ii As Integer = Convert.ToInt32(dr.GetValue(0))
                dr.Close()
                If ii > 0 Then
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
        ''' Inserts a record using the qjg(17476) SQL and the four fixed fields. The method returns
        ''' whatever that SQL yields as a scalar, converted to Int64. A Nothing scalar converts to
        ''' 0, and DBNull throws.
        ''' </summary>
        Public Shared Function InsertProject(ByVal item As Object) As Long
            Dim mySql As String
            mySql = ResourceStrings.qjg(17476)

            Dim sp(3) As SQLiteParameter
            sp(0) = New SQLiteParameter("@XiangMuMingCheng", DbType.String)
            sp(1) = New SQLiteParameter("@BeiZhu", DbType.String)
            sp(2) = New SQLiteParameter("@ShangJiBianHao", DbType.Int32)
            sp(3) = New SQLiteParameter("@PaiXu", DbType.Int32)

            ' The implicit conversion from Object throws InvalidCastException when item is not a
            ' ProjectRecord.
            Dim record As ProjectRecord = item
            sp(0).Value = record.XiangMuMingCheng
            sp(1).Value = record.Remark
            sp(2).Value = record.ShangJiBianHao
            sp(3).Value = record.SortOrder

            Dim sr As New SqliteDatabase
            Return Convert.ToInt64(sr.ExecuteScalar2(mySql, sp))
        End Function

        ''' <summary>
        ''' Binds the same four fields as InsertProject but no id. Which rows change is decided
        ''' entirely by the qjg(17844) text. Returns True when one or more rows were affected.
        ''' </summary>
        Public Shared Function UpdateProject(ByVal item As Object) As Boolean
            Dim mySql As String
            mySql = ResourceStrings.qjg(17844)

            Dim sp(3) As SQLiteParameter
            sp(0) = New SQLiteParameter("@XiangMuMingCheng", DbType.String)
            sp(1) = New SQLiteParameter("@BeiZhu", DbType.String)
            sp(2) = New SQLiteParameter("@ShangJiBianHao", DbType.Int32)
            sp(3) = New SQLiteParameter("@PaiXu", DbType.Int32)

            Dim record As ProjectRecord = item
            sp(0).Value = record.XiangMuMingCheng
            sp(1).Value = record.Remark
            sp(2).Value = record.ShangJiBianHao
            sp(3).Value = record.SortOrder

            Dim sr As New SqliteDatabase
            Return sr.ExecuteNonQuery2(mySql, sp) > 0
        End Function

        ''' <summary>
        ''' The id is bound under the qjg(7686) name, not the qjg(6222) name used by the reads, so
        ''' qjg(18104) must use the qjg(7686) placeholder. An id that matches no row returns False.
        ''' </summary>
        Public Shared Function UpdateProjectWithId(ByVal item As Object, ByVal id As Long) As Boolean
            Dim mySql As String
            mySql = ResourceStrings.qjg(18104)

            Dim sp(4) As SQLiteParameter
            sp(0) = New SQLiteParameter("@XiangMuMingCheng", DbType.String)
            sp(1) = New SQLiteParameter("@BeiZhu", DbType.String)
            sp(2) = New SQLiteParameter("@ShangJiBianHao", DbType.Int32)
            sp(3) = New SQLiteParameter("@PaiXu", DbType.Int32)
            sp(4) = New SQLiteParameter(ResourceStrings.qjg(7686), DbType.Int32)

            Dim record As ProjectRecord = item
            sp(0).Value = record.XiangMuMingCheng
            sp(1).Value = record.Remark
            sp(2).Value = record.ShangJiBianHao
            sp(3).Value = record.SortOrder
            sp(4).Value = id

            Dim sr As New SqliteDatabase
            Return sr.ExecuteNonQuery2(mySql, sp) > 0
        End Function

        Public Shared Function UpdateParentLink(ByVal id As Long, ByVal sortOrder As Long) As Boolean
            Dim mySql As String
            mySql = ResourceStrings.qjg(18378)
            Dim sp(1) As SQLiteParameter
            sp(0) = New SQLiteParameter("@PaiXu", DbType.Int32)
            sp(1) = New SQLiteParameter(ResourceStrings.qjg(7686), DbType.Int32)
            sp(0).Value = sortOrder
            sp(1).Value = id
            Dim sr As New SqliteDatabase
            Return sr.ExecuteNonQuery2(mySql, sp) > 0
        End Function

        ''' <summary>
        ''' Runs the qjg(18490) statement for the id. An id that matches nothing returns False
        ''' rather than throwing.
        ''' </summary>
        Public Shared Function DeleteById(ByVal id As Long) As Boolean
            Dim mySql As String
            mySql = ResourceStrings.qjg(18490)
            Dim sp(0) As SQLiteParameter
            sp(0) = New SQLiteParameter(ResourceStrings.qjg(6222), DbType.Int32)
            sp(0).Value = id
            Dim sr As New SqliteDatabase
            Return sr.ExecuteNonQuery2(mySql, sp) > 0
        End Function

        ''' <summary>
        ''' Reads the row by id from the table that CollectValues returns, then copies column i into
        ''' the ProjectRecord property named by Rows(i)'s "名称", using reflection. The table's column
        ''' order must match the order of Rows. When no row matches, a blank record is returned.
        ''' </summary>
        Public Shared Function CreateProjectFromMap(ByVal id As Long) As ProjectRecord
            Dim record As New ProjectRecord
            Dim recordType As Type = GetType(ProjectRecord)
            Dim tableName As String = record.CollectValues()
            Dim mySql As String
            mySql = "select * from " & tableName & ResourceStrings.qjg(16474)
            Dim sp(0) As SQLiteParameter
            sp(0) = New SQLiteParameter(ResourceStrings.qjg(6222), DbType.Int32)
            sp(0).Value = id
            Dim sr As New SqliteDatabase
            Dim dr As SQLiteDataReader = sr.ExecuteReader2(mySql, sp)
            If dr.Read Then
                Dim col As Integer = 0
                For Each CT As Hashtable In record.Rows.ToArray
                    ' GetProperty returns Nothing for a name that has no matching property, and
                    ' the SetValue call then throws NullReferenceException.
                    recordType.GetProperty(CT.Item("名称").ToString).SetValue(record, dr.GetValue(col), Nothing)
                    col += 1
                Next CT
                dr.Close()
                Return record
            Else
                dr.Close()
                Return record
            End If
        End Function

        ''' <summary>
        ''' Builds SQL from the same prefix and middle pieces as InsertWithMappedFields, with a
        ''' different closing piece (qjg(7868)). It runs as a non-query and returns True when it
        ''' affects a row. Descriptors whose qjg(5114) entry equals qjg(5108) are left out of the
        ''' fields, placeholders and parameters.
        ''' </summary>
        Public Shared Function HasMatchingRecord(ByVal item As Object) As Boolean
            Dim fields As String = ""
            Dim values As String = ""
            Dim count As Integer = 0
            For Each CT As Hashtable In CType(item, ProjectRecord).Rows.ToArray
                If CT.Item(ResourceStrings.qjg(5114)).ToString <> ResourceStrings.qjg(5108) Then
                    ' The qjg(5240) separator follows each included name unless its descriptor is
                    ' last in Rows. For Rows A, B (excluded), C, the result is fields "A"+sep+"C",
                    ' values "@A"+sep+"@C" and count 2.
                    If CType(item, ProjectRecord).Rows.IndexOf(CT) <> CType(item, ProjectRecord).Rows.Count - 1 Then
                        fields = fields & CT.Item("名称").ToString & ResourceStrings.qjg(5240)
                        values = values & "@" & CT.Item("名称").ToString & ResourceStrings.qjg(5240)
                    Else
                        fields = fields & CT.Item("名称").ToString
                        values = values & "@" & CT.Item("名称").ToString
                    End If
                    count += 1
                End If
            Next CT

            Dim mySql As String
            mySql = ResourceStrings.qjg(18570) & fields & ResourceStrings.qjg(7846) & values & ResourceStrings.qjg(7868)
            ' The array is sized to the number of included descriptors. A count of 0 gives sp(-1),
            ' which is an empty array.
            Dim sp(count - 1) As SQLiteParameter
            Dim j As Integer = 0
            ' The three loops must apply the same exclusion test in the same order, so the j-th
            ' parameter created here matches the j-th placeholder and the k-th value filled below.
            For Each CT As Hashtable In CType(item, ProjectRecord).Rows.ToArray
                If CT.Item(ResourceStrings.qjg(5114)).ToString <> ResourceStrings.qjg(5108) Then
                    Select Case CT.Item("类型").ToString
                        Case "日期型"
                            sp(j) = New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.DateTime)
                        Case "字符型"
                            sp(j) = New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.String)
                        Case "备注"
                            sp(j) = New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.String)
                        Case "数值型"
                            sp(j) = New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.Int32)
                        Case "小数型"
                            sp(j) = New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.Decimal)
                        Case "二进制"
                            sp(j) = New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.Binary)
                    End Select
                    j += 1
                End If
            Next CT

            Dim recordType As Type = GetType(ProjectRecord)
            Dim k As Integer = 0
            For Each CT As Hashtable In CType(item, ProjectRecord).Rows.ToArray
                If CT.Item(ResourceStrings.qjg(5114)).ToString <> ResourceStrings.qjg(5108) Then
                    ' Each value is read by reflection from the ProjectRecord property whose name
                    ' matches the descriptor name, so every included name must exist as a
                    ' property.
                    sp(k).Value = recordType.GetProperty(CT.Item("名称").ToString).GetValue(item, Nothing)
                    k += 1
                End If
            Next CT

            Dim sr As New SqliteDatabase
            Return sr.ExecuteNonQuery2(mySql, sp) > 0
        End Function

        ''' <summary>
        ''' Same field and parameter building as HasMatchingRecord, but closed with qjg(18626) and
        ''' run as a scalar. The scalar is converted to Int64, where Nothing becomes 0.
        ''' </summary>
        Public Shared Function InsertWithMappedFields(ByVal item As Object) As Long
            Dim fields As String = ""
            Dim values As String = ""
            Dim count As Integer = 0
            For Each CT As Hashtable In CType(item, ProjectRecord).Rows.ToArray
                If CT.Item(ResourceStrings.qjg(5114)).ToString <> ResourceStrings.qjg(5108) Then
                    If CType(item, ProjectRecord).Rows.IndexOf(CT) <> CType(item, ProjectRecord).Rows.Count - 1 Then
                        fields = fields & CT.Item("名称").ToString & ResourceStrings.qjg(5240)
                        values = values & "@" & CT.Item("名称").ToString & ResourceStrings.qjg(5240)
                    Else
                        fields = fields & CT.Item("名称").ToString
                        values = values & "@" & CT.Item("名称").ToString
                    End If
                    count += 1
                End If
            Next CT

            Dim mySql As String
            ' Only the closing resource string differs from HasMatchingRecord.
            mySql = ResourceStrings.qjg(18570) & fields & ResourceStrings.qjg(7846) & values & ResourceStrings.qjg(18626)
            Dim sp(count - 1) As SQLiteParameter
            Dim j As Integer = 0
            For Each CT As Hashtable In CType(item, ProjectRecord).Rows.ToArray
                If CT.Item(ResourceStrings.qjg(5114)).ToString <> ResourceStrings.qjg(5108) Then
                    Select Case CT.Item("类型").ToString
                        Case "日期型"
                            sp(j) = New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.DateTime)
                        Case "字符型"
                            sp(j) = New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.String)
                        Case "备注"
                            sp(j) = New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.String)
                        Case "数值型"
                            sp(j) = New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.Int32)
                        Case "小数型"
                            sp(j) = New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.Decimal)
                        Case "二进制"
                            sp(j) = New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.Binary)
                    End Select
                    j += 1
                End If
            Next CT

            Dim recordType As Type = GetType(ProjectRecord)
            Dim k As Integer = 0
            For Each CT As Hashtable In CType(item, ProjectRecord).Rows.ToArray
                If CT.Item(ResourceStrings.qjg(5114)).ToString <> ResourceStrings.qjg(5108) Then
                    sp(k).Value = recordType.GetProperty(CT.Item("名称").ToString).GetValue(item, Nothing)
                    k += 1
                End If
            Next CT

            Dim sr As New SqliteDatabase
            Return Convert.ToInt64(sr.ExecuteScalar2(mySql, sp))
        End Function

        Public Shared Function UpdateWithMappedFields(ByVal item As Object, ByVal id As Integer) As Boolean
            Dim assignments As String = ""
            Dim count As Integer = 0
            For Each CT As Hashtable In CType(item, ProjectRecord).Rows.ToArray
                If CT.Item(ResourceStrings.qjg(5114)).ToString <> ResourceStrings.qjg(5108) Then
                    If CType(item, ProjectRecord).Rows.IndexOf(CT) <> CType(item, ProjectRecord).Rows.Count - 1 Then
                        assignments = assignments & CT.Item("名称").ToString & "=@" & CT.Item("名称").ToString & ResourceStrings.qjg(5240)
                    Else
                        assignments = assignments & CT.Item("名称").ToString & "=@" & CT.Item("名称").ToString
                    End If
                    count += 1
                End If
            Next CT

            Dim mySql As String
            mySql = ResourceStrings.qjg(18724) & assignments & ResourceStrings.qjg(8044)
            ' A VB upper bound of count gives count+1 slots: one for each included field plus the
            ' final slot for the id.
            Dim sp(count) As SQLiteParameter
            Dim j As Integer = 0
            For Each CT As Hashtable In CType(item, ProjectRecord).Rows.ToArray
                If CT.Item(ResourceStrings.qjg(5114)).ToString <> ResourceStrings.qjg(5108) Then
                    Select Case CT.Item("类型").ToString
                        Case "日期型"
                            sp(j) = New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.DateTime)
                        Case "字符型"
                            sp(j) = New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.String)
                        Case "备注"
                            sp(j) = New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.String)
                        Case "数值型"
                            sp(j) = New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.Int32)
                        Case "小数型"
                            sp(j) = New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.Decimal)
                        Case "二进制"
                            sp(j) = New SQLiteParameter("@" & CT.Item("名称").ToString, DbType.Binary)
                    End Select
                    j += 1
                End If
            Next CT
            ' The id slot uses the qjg(7686) name, the same one UpdateProjectWithId uses, so
            ' qjg(8044) must reference that placeholder.
            sp(count) = New SQLiteParameter(ResourceStrings.qjg(7686), DbType.Int32)

            Dim recordType As Type = GetType(ProjectRecord)
            Dim k As Integer = 0
            For Each CT As Hashtable In CType(item, ProjectRecord).Rows.ToArray
                If CT.Item(ResourceStrings.qjg(5114)).ToString <> ResourceStrings.qjg(5108) Then
                    sp(k).Value = recordType.GetProperty(CT.Item("名称").ToString).GetValue(item, Nothing)
                    k += 1
                End If
            Next CT
            ' The id is set last, after the reflection loop fills slots 0 to count-1, and only
            ' then is the statement run.
            sp(count).Value = id

            Dim sr As New SqliteDatabase
            Return sr.ExecuteNonQuery2(mySql, sp) > 0
        End Function

    End Class
End Namespace
