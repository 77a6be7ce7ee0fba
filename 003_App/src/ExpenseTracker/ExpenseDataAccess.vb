' Reads and writes expense records in SQLite through shared methods: sums and counts over date
' ranges, filtered row queries returned as DataTables, single-record lookups, and insert, update
' and delete. Every SQL text and every parameter name is fetched from ResourceStrings by numeric
' index, and each shared method works only through its locals and a new SqliteDatabase. Row
' queries build their SQL from a fixed head, a column list and a fixed tail, where the column list
' is the caller's fields text or ExpenseReport.BuildTextRows. The criteria, reflective and
' object-based methods walk ExpenseReport.Records, whose Hashtable entries give each column's name
' and type tag, to build SQL fragments and typed parameters in matching order. The constructor
' runs database initialization before it registers the instance.
Imports System.Data.SQLite
Imports Bootstrap2
Imports DataAccess
Imports Expenses
Imports Localization
Imports Pairing

Namespace ExpenseTracker
    Partial Friend Class ExpenseDataAccess
        ''' <summary>
        ''' InitializeDatabase runs before RegisterInstance, so the instance is registered only
        ''' after AppStartup.Initialize has returned. An exception during initialization ends the
        ''' constructor before the instance is registered.
        ''' </summary>
        Public Sub New()
            InitializeDatabase()
            RegisterInstance(Me)
        End Sub

        ''' <summary>
        ''' Totals amounts with one scalar query filtered by category, item name and a start and end
        ''' date. The dates are bound as DateTime values directly. The QueryRecords*BetweenDates
        ''' methods further down pass their dates through Format first.
        ''' </summary>
        Public Shared Function SumAmountBetween(ByVal startDate As DateTime, ByVal endDate As DateTime, ByVal category As Object, ByVal itemName As Object) As Decimal
            Dim sql As String
            Dim parameters As SQLiteParameter()
            Dim db As SqliteDatabase
            '获取 时间段 类型 消费的 和
            sql = ResourceStrings.GetString(8952)
            ' The four parameter names come from ResourceStrings and must match the placeholders
            ' in the SQL text loaded just above. The Value assignments below index this array by
            ' position, so the order category, itemName, startDate, endDate has to stay the same.
            parameters = {
                New SQLiteParameter(ResourceStrings.GetString(9252), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(9272), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(5450), DbType.DateTime),
                New SQLiteParameter(ResourceStrings.GetString(5462), DbType.DateTime)
            }
            ' category and itemName are typed Object, so the caller decides what gets bound.
            ' DbType.String declares the parameter type, and nothing here converts the values to
            ' String.
            parameters(0).Value = category
            parameters(1).Value = itemName
            parameters(2).Value = startDate
            parameters(3).Value = endDate
            ' A new SqliteDatabase is created for this single call and nothing from it is kept
            ' afterwards.
            db = New SqliteDatabase
            Try
                Dim total As Decimal
                ' Convert.ToDecimal throws on DBNull, and the catch turns that into 0. An empty
                ' range and an unknown category therefore look like a zero total. Other errors
                ' reach the caller.
                total = Convert.ToDecimal(db.ExecuteScalar2(sql, parameters))
                Return total
            Catch ex As InvalidCastException
                ' If the scalar comes back as Nothing instead of DBNull, Convert.ToDecimal returns
                ' 0 without throwing and this catch is not reached. A FormatException or
                ' OverflowException from the conversion is not caught.
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' Returns the total for one category within the date range. It returns 0 when there is
        ''' nothing to sum, like SumAmountBetween.
        ''' </summary>
        Public Shared Function SumAmountByItemBetween(ByVal startDate As DateTime, ByVal endDate As DateTime, ByVal category As Object) As Decimal
            Dim sql As String
            Dim parameters As SQLiteParameter()
            Dim db As SqliteDatabase
            '获取 时间段 类型 消费的 和
            sql = ResourceStrings.GetString(9310)
            ' The same names and the same three slots as in SumAmountBetween are used, minus the
            ' item-name slot. The order is category, then the start date, then the end date.
            parameters = {
                New SQLiteParameter(ResourceStrings.GetString(9252), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(5450), DbType.DateTime),
                New SQLiteParameter(ResourceStrings.GetString(5462), DbType.DateTime)
            }
            parameters(0).Value = category
            parameters(1).Value = startDate
            parameters(2).Value = endDate
            db = New SqliteDatabase
            Try
                Dim total As Decimal
                ' The null handling matches SumAmountBetween. Nothing converts to 0 directly, and
                ' DBNull raises InvalidCastException, which the catch below maps to 0.
                total = Convert.ToDecimal(db.ExecuteScalar2(sql, parameters))
                Return total
            Catch ex As InvalidCastException
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' Returns the total for one category over all dates. It returns 0 when there is nothing to
        ''' sum. Query errors reach the caller.
        ''' </summary>
        Public Shared Function SumAmountByName(ByVal category As Object) As Decimal
            Dim sql As String
            Dim parameters As SQLiteParameter()
            Dim db As SqliteDatabase
            ' No date parameters are bound, so the total covers every row the SQL text matches for
            ' the given category.
            sql = ResourceStrings.GetString(9534)
            parameters = {
                New SQLiteParameter(ResourceStrings.GetString(9252), DbType.String)
            }
            parameters(0).Value = category
            db = New SqliteDatabase
            Try
                Dim total As Decimal
                ' Only InvalidCastException is mapped to 0 below. Connection or SQL errors from
                ' ExecuteScalar2 propagate.
                total = Convert.ToDecimal(db.ExecuteScalar2(sql, parameters))
                Return total
            Catch ex As InvalidCastException
                Return 0
            End Try
        End Function

        Public Shared Function CountBetweenDates(ByVal startDate As DateTime, ByVal endDate As DateTime) As Long
            Dim sql As String
            Dim parameters As SQLiteParameter()
            Dim db As SqliteDatabase
            sql = ResourceStrings.GetString(9676)
            parameters = {
                New SQLiteParameter(ResourceStrings.GetString(5450), DbType.DateTime),
                New SQLiteParameter(ResourceStrings.GetString(5462), DbType.DateTime)
            }
            ' These dates are bound unformatted as DateTime, as in the sum methods. The row
            ' queries over date ranges bind Format text instead.
            parameters(0).Value = startDate
            parameters(1).Value = endDate
            db = New SqliteDatabase
            ' Nothing here catches exceptions: a failed query or a non-numeric result reaches the
            ' caller, whereas the sum methods return 0 for a null result.
            Return Convert.ToInt64(db.ExecuteScalar2(sql, parameters))
        End Function

        ''' <summary>
        ''' 载入指定类型的值列表
        ''' </summary>
        Public Shared Function GetDistinctValues(ByVal category As Object) As List(Of String)
            Dim sql As String
            sql = ResourceStrings.GetString(9852)
            Dim parameters As SQLiteParameter()
            ' The parameter name here is GetString(5766), the same one
            ' QueryRecordsByItemBetweenDates uses for its keyword. It is not GetString(9252),
            ' which the category filters elsewhere use.
            parameters = {
                New SQLiteParameter(ResourceStrings.GetString(5766), DbType.String)
            }
            parameters(0).Value = category
            ' This empty DataTable is replaced on the next line by the first table of the returned
            ' DataSet. That query and the Tables(0) access run before the Try, so their exceptions
            ' reach the caller.
            Dim table As New DataTable
            Dim db As New SqliteDatabase
            table = db.ExecuteDataSetWithParameters(sql, parameters).Tables(0)
            Dim values As New List(Of String)
            '读取数据
            Try
                ' Only the first column of each row is read and turned into text with ToString. A
                ' DBNull cell becomes an empty string, and duplicate values are kept in the order
                ' the rows arrive.
                For i As Integer = 0 To table.Rows.Count - 1
                    values.Add(table.Rows(i)(0).ToString)
                Next
                Return values
            Catch ex As Exception
                ' An exception inside the loop returns the values gathered up to that row, so the
                ' caller may receive a partial list without any signal.
                Return values
            End Try
        End Function

        ''' <summary>
        ''' Returns the rows selected by the head GetString(5798), a column list and the tail
        ''' GetString(9990), with no parameters. An empty fields uses the column list from
        ''' BuildTextRows on a new ExpenseReport. Otherwise fields is spliced verbatim into the SQL
        ''' between head and tail.
        ''' </summary>
        Public Shared Function QueryRecords(Optional ByVal fields As String = "") As DataTable
            Dim sql As String
            ' The report is created on both branches but is only read when fields is empty, to
            ' obtain BuildTextRows.
            Dim report As New ExpenseReport
            Dim db As SqliteDatabase
            ' VB string equality treats Nothing as equal to "", so passing Nothing for fields also
            ' takes the full-column branch.
            If fields = "" Then
                '载入全部字段
                sql = ResourceStrings.GetString(5798) & report.BuildTextRows() & ResourceStrings.GetString(9990)
            Else
                '载入特定字段
                sql = ResourceStrings.GetString(5798) & fields & ResourceStrings.GetString(9990)
            End If
            db = New SqliteDatabase
            ' Tables(0) is the only table read. Any further result tables in the DataSet are
            ' ignored.
            Return db.ExecuteDataSet(sql).Tables(0)
        End Function

        ''' <summary>
        ''' Uses the same head, column list and tail pattern as QueryRecords, with tail
        ''' GetString(10044) and a single category parameter named GetString(9252).
        ''' </summary>
        Public Shared Function QueryRecordsByKeyword(ByVal category As Object, Optional ByVal fields As String = "") As DataTable
            Dim sql As String
            Dim report As New ExpenseReport
            If fields = "" Then
                '载入全部字段
                sql = ResourceStrings.GetString(5798) & report.BuildTextRows() & ResourceStrings.GetString(10044)
            Else
                '载入特定字段
                sql = ResourceStrings.GetString(5798) & fields & ResourceStrings.GetString(10044)
            End If
            Dim parameters As SQLiteParameter()
            parameters = {
                New SQLiteParameter(ResourceStrings.GetString(9252), DbType.String)
            }
            ' category is bound as passed. A Nothing here becomes the parameter's value, with no
            ' conversion.
            parameters(0).Value = category
            Dim db As New SqliteDatabase
            Return db.ExecuteDataSetWithParameters(sql, parameters).Tables(0)
        End Function

        ''' <summary>
        ''' Filters on category and itemName with tail GetString(10178). It binds them under the
        ''' same two names, in the same order, as SumAmountBetween.
        ''' </summary>
        Public Shared Function QueryRecordsByItemAndName(ByVal category As Object, ByVal itemName As Object, Optional ByVal fields As String = "") As DataTable
            Dim sql As String
            Dim report As New ExpenseReport
            If fields = "" Then
                '载入全部字段
                sql = ResourceStrings.GetString(5798) & report.BuildTextRows() & ResourceStrings.GetString(10178)
            Else
                '载入特定字段
                sql = ResourceStrings.GetString(5798) & fields & ResourceStrings.GetString(10178)
            End If
            Dim parameters As SQLiteParameter()
            parameters = {
                New SQLiteParameter(ResourceStrings.GetString(9252), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(9272), DbType.String)
            }
            ' The order of these two values must follow the order of the parameter array above,
            ' since the assignments are by index.
            parameters(0).Value = category
            parameters(1).Value = itemName
            Dim db As New SqliteDatabase
            Return db.ExecuteDataSetWithParameters(sql, parameters).Tables(0)
        End Function

        ''' <summary>
        ''' Uses tail GetString(10390) with category plus a second Int32 parameter. GetString(7160)
        ''' is the same name the insert and update methods bind Amount to as a Decimal.
        ''' </summary>
        Public Shared Function QueryRecordsByNumber(ByVal category As Object, Optional ByVal fields As String = "") As DataTable
            Dim sql As String
            Dim report As New ExpenseReport
            If fields = "" Then
                '载入全部字段
                sql = ResourceStrings.GetString(5798) & report.BuildTextRows() & ResourceStrings.GetString(10390)
            Else
                '载入特定字段
                sql = ResourceStrings.GetString(5798) & fields & ResourceStrings.GetString(10390)
            End If
            Dim parameters As SQLiteParameter()
            parameters = {
                New SQLiteParameter(ResourceStrings.GetString(9252), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(7160), DbType.Int32)
            }
            parameters(0).Value = category
            ' The second parameter is bound to the constant 0 on every call. Callers cannot change
            ' it, so whatever the tail SQL compares it with sees 0.
            parameters(1).Value = 0
            Dim db As New SqliteDatabase
            Return db.ExecuteDataSetWithParameters(sql, parameters).Tables(0)
        End Function

        ''' <summary>
        ''' Combines the item-name filter with the fixed 0 parameter, using tail GetString(10556).
        ''' The slots are category, itemName, then 0.
        ''' </summary>
        Public Shared Function QueryRecordsByNameAndNumber(ByVal category As Object, ByVal itemName As Object, Optional ByVal fields As String = "") As DataTable
            Dim sql As String
            Dim report As New ExpenseReport
            If fields = "" Then
                '载入全部字段
                sql = ResourceStrings.GetString(5798) & report.BuildTextRows() & ResourceStrings.GetString(10556)
            Else
                '载入特定字段
                sql = ResourceStrings.GetString(5798) & fields & ResourceStrings.GetString(10556)
            End If
            Dim parameters As SQLiteParameter()
            parameters = {
                New SQLiteParameter(ResourceStrings.GetString(9252), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(9272), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(7160), DbType.Int32)
            }
            parameters(0).Value = category
            parameters(1).Value = itemName
            ' This 0 is hard-coded here just as in QueryRecordsByNumber.
            parameters(2).Value = 0
            Dim db As New SqliteDatabase
            Return db.ExecuteDataSetWithParameters(sql, parameters).Tables(0)
        End Function

        ''' <summary>
        ''' Selects rows between two dates with tail GetString(10800). Unlike the sum and count
        ''' methods, it binds the dates as text.
        ''' </summary>
        Public Shared Function QueryRecordsBetweenDates(ByVal startDate As DateTime, ByVal endDate As DateTime, Optional ByVal fields As String = "") As DataTable
            Dim sql As String
            Dim report As New ExpenseReport
            If fields = "" Then
                '载入全部字段
                sql = ResourceStrings.GetString(5798) & report.BuildTextRows() & ResourceStrings.GetString(10800)
            Else
                '载入特定字段
                sql = ResourceStrings.GetString(5798) & fields & ResourceStrings.GetString(10800)
            End If
            Dim parameters As SQLiteParameter()
            parameters = {
                New SQLiteParameter(ResourceStrings.GetString(5450), DbType.DateTime),
                New SQLiteParameter(ResourceStrings.GetString(5462), DbType.DateTime)
            }
            ' Format with the pattern from GetString(1838) produces a String, so the bound value
            ' is text even though the parameter is declared DbType.DateTime. The end bound gets
            ' the same pattern on the next line.
            parameters(0).Value = Format(startDate, ResourceStrings.GetString(1838))
            parameters(1).Value = Format(endDate, ResourceStrings.GetString(1838))
            Dim db As New SqliteDatabase
            Return db.ExecuteDataSetWithParameters(sql, parameters).Tables(0)
        End Function

        ''' <summary>
        ''' Filters on category and a date range with tail GetString(10936). The category goes in
        ''' slot 0 and the formatted start and end dates in slots 1 and 2.
        ''' </summary>
        Public Shared Function QueryRecordsByNameBetweenDates(ByVal category As Object, ByVal startDate As DateTime, ByVal endDate As DateTime, Optional ByVal fields As String = "") As DataTable
            Dim sql As String
            Dim report As New ExpenseReport
            If fields = "" Then
                '载入全部字段
                sql = ResourceStrings.GetString(5798) & report.BuildTextRows() & ResourceStrings.GetString(10936)
            Else
                '载入特定字段
                sql = ResourceStrings.GetString(5798) & fields & ResourceStrings.GetString(10936)
            End If
            Dim parameters As SQLiteParameter()
            parameters = {
                New SQLiteParameter(ResourceStrings.GetString(9252), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(5450), DbType.DateTime),
                New SQLiteParameter(ResourceStrings.GetString(5462), DbType.DateTime)
            }
            parameters(0).Value = category
            ' The dates are formatted with the same GetString(1838) pattern as
            ' QueryRecordsBetweenDates, so every range query in this family binds identical text
            ' for the same DateTime.
            parameters(1).Value = Format(startDate, ResourceStrings.GetString(1838))
            parameters(2).Value = Format(endDate, ResourceStrings.GetString(1838))
            Dim db As New SqliteDatabase
            Return db.ExecuteDataSetWithParameters(sql, parameters).Tables(0)
        End Function

        ''' <summary>
        ''' Filters on category, itemName and a date range with tail GetString(11148). The parameter
        ''' slots are category, itemName, start and end, in that order.
        ''' </summary>
        Public Shared Function QueryRecordsByNameAndDates(ByVal category As Object, ByVal itemName As Object, ByVal startDate As DateTime, ByVal endDate As DateTime, Optional ByVal fields As String = "") As DataTable
            Dim sql As String
            Dim report As New ExpenseReport
            If fields = "" Then
                '载入全部字段
                sql = ResourceStrings.GetString(5798) & report.BuildTextRows() & ResourceStrings.GetString(11148)
            Else
                '载入特定字段
                sql = ResourceStrings.GetString(5798) & fields & ResourceStrings.GetString(11148)
            End If
            Dim parameters As SQLiteParameter()
            parameters = {
                New SQLiteParameter(ResourceStrings.GetString(9252), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(9272), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(5450), DbType.DateTime),
                New SQLiteParameter(ResourceStrings.GetString(5462), DbType.DateTime)
            }
            parameters(0).Value = category
            parameters(1).Value = itemName
            parameters(2).Value = Format(startDate, ResourceStrings.GetString(1838))
            parameters(3).Value = Format(endDate, ResourceStrings.GetString(1838))
            Dim db As New SqliteDatabase
            Return db.ExecuteDataSetWithParameters(sql, parameters).Tables(0)
        End Function

        ''' <summary>
        ''' Filters on category, the fixed 0 and a date range with tail GetString(11438). The slots
        ''' are category, the Int32 GetString(7160) parameter, then the two formatted dates.
        ''' </summary>
        Public Shared Function QueryRecordsByNumberBetweenDates(ByVal category As Object, ByVal startDate As DateTime, ByVal endDate As DateTime, Optional ByVal fields As String = "") As DataTable
            Dim sql As String
            Dim report As New ExpenseReport
            If fields = "" Then
                '载入全部字段
                sql = ResourceStrings.GetString(5798) & report.BuildTextRows() & ResourceStrings.GetString(11438)
            Else
                '载入特定字段
                sql = ResourceStrings.GetString(5798) & fields & ResourceStrings.GetString(11438)
            End If
            Dim parameters As SQLiteParameter()
            parameters = {
                New SQLiteParameter(ResourceStrings.GetString(9252), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(7160), DbType.Int32),
                New SQLiteParameter(ResourceStrings.GetString(5450), DbType.DateTime),
                New SQLiteParameter(ResourceStrings.GetString(5462), DbType.DateTime)
            }
            parameters(0).Value = category
            ' As in QueryRecordsByNumber, the Int32 slot is hard-coded to 0.
            parameters(1).Value = 0
            parameters(2).Value = Format(startDate, ResourceStrings.GetString(1838))
            parameters(3).Value = Format(endDate, ResourceStrings.GetString(1838))
            Dim db As New SqliteDatabase
            Return db.ExecuteDataSetWithParameters(sql, parameters).Tables(0)
        End Function

        ''' <summary>
        ''' Uses all five filters with tail GetString(11682): category, itemName, the fixed 0, and
        ''' the formatted start and end dates. Each Value assignment below indexes this five-slot
        ''' order.
        ''' </summary>
        Public Shared Function QueryRecordsByFullCriteria(ByVal category As Object, ByVal itemName As Object, ByVal startDate As DateTime, ByVal endDate As DateTime, Optional ByVal fields As String = "") As DataTable
            Dim sql As String
            Dim report As New ExpenseReport
            If fields = "" Then
                '载入全部字段
                sql = ResourceStrings.GetString(5798) & report.BuildTextRows() & ResourceStrings.GetString(11682)
            Else
                '载入特定字段
                sql = ResourceStrings.GetString(5798) & fields & ResourceStrings.GetString(11682)
            End If
            Dim parameters As SQLiteParameter()
            parameters = {
                New SQLiteParameter(ResourceStrings.GetString(9252), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(9272), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(7160), DbType.Int32),
                New SQLiteParameter(ResourceStrings.GetString(5450), DbType.DateTime),
                New SQLiteParameter(ResourceStrings.GetString(5462), DbType.DateTime)
            }
            parameters(0).Value = category
            parameters(1).Value = itemName
            parameters(2).Value = 0
            parameters(3).Value = Format(startDate, ResourceStrings.GetString(1838))
            parameters(4).Value = Format(endDate, ResourceStrings.GetString(1838))
            Dim db As New SqliteDatabase
            Return db.ExecuteDataSetWithParameters(sql, parameters).Tables(0)
        End Function

        ''' <summary>
        ''' The dates come first in both the signature and the parameter slots, followed by keyword
        ''' under GetString(5766), the name GetDistinctValues uses. The tail is GetString(12004).
        ''' </summary>
        Public Shared Function QueryRecordsByItemBetweenDates(ByVal startDate As DateTime, ByVal endDate As DateTime, ByVal keyword As Object, Optional ByVal fields As String = "") As DataTable
            Dim sql As String
            Dim report As New ExpenseReport
            If fields = "" Then
                '载入全部字段
                sql = ResourceStrings.GetString(5798) & report.BuildTextRows() & ResourceStrings.GetString(12004)
            Else
                '载入特定字段
                sql = ResourceStrings.GetString(5798) & fields & ResourceStrings.GetString(12004)
            End If
            Dim parameters As SQLiteParameter()
            parameters = {
                New SQLiteParameter(ResourceStrings.GetString(5450), DbType.DateTime),
                New SQLiteParameter(ResourceStrings.GetString(5462), DbType.DateTime),
                New SQLiteParameter(ResourceStrings.GetString(5766), DbType.String)
            }
            parameters(0).Value = Format(startDate, ResourceStrings.GetString(1838))
            parameters(1).Value = Format(endDate, ResourceStrings.GetString(1838))
            parameters(2).Value = keyword
            Dim db As New SqliteDatabase
            Return db.ExecuteDataSetWithParameters(sql, parameters).Tables(0)
        End Function

        ''' <summary>
        ''' Selects by id with tail GetString(12184), which FindRecordByIdReflective also uses. id
        ''' is a Long, while the parameter named GetString(6222) is declared Int32.
        ''' </summary>
        Public Shared Function QueryRecordsById(ByVal id As Long, Optional ByVal fields As String = "") As DataTable
            Dim sql As String
            Dim report As New ExpenseReport
            If fields = "" Then
                '载入全部字段
                sql = ResourceStrings.GetString(5798) & report.BuildTextRows() & ResourceStrings.GetString(12184)
            Else
                '载入特定字段
                sql = ResourceStrings.GetString(5798) & fields & ResourceStrings.GetString(12184)
            End If
            Dim parameters As SQLiteParameter()
            parameters = {
                New SQLiteParameter(ResourceStrings.GetString(6222), DbType.Int32)
            }
            parameters(0).Value = id
            Dim db As New SqliteDatabase
            Return db.ExecuteDataSetWithParameters(sql, parameters).Tables(0)
        End Function

        ''' <summary>
        ''' Uses tail GetString(12264) with a single String parameter named GetString(6222), the
        ''' same name the id lookups bind as Int32.
        ''' </summary>
        Public Shared Function QueryRecordsByCategory(ByVal keyword As Object, Optional ByVal fields As String = "") As DataTable
            Dim sql As String
            Dim report As New ExpenseReport
            If fields = "" Then
                '载入全部字段
                sql = ResourceStrings.GetString(5798) & report.BuildTextRows() & ResourceStrings.GetString(12264)
            Else
                '载入特定字段
                sql = ResourceStrings.GetString(5798) & fields & ResourceStrings.GetString(12264)
            End If
            Dim parameters As SQLiteParameter()
            parameters = {
                New SQLiteParameter(ResourceStrings.GetString(6222), DbType.String)
            }
            ' keyword is wrapped on both sides with GetString(6468), the same wrapping
            ' QueryRecordsByCriteriaLike applies to text columns. A Nothing keyword concatenates
            ' as empty, so the value becomes the two wrappers alone.
            parameters(0).Value = ResourceStrings.GetString(6468) & CStr(keyword) & ResourceStrings.GetString(6468)
            Dim db As New SqliteDatabase
            Return db.ExecuteDataSetWithParameters(sql, parameters).Tables(0)
        End Function

        ''' <summary>
        ''' Builds a condition from caller-supplied name/value pairs plus a date range. For each
        ''' pair, every column in report.Records whose name entry equals Primary adds one SQL
        ''' fragment and one typed parameter named GetString(6514) followed by the column name. A
        ''' pair that matches no column adds nothing. A Primary listed twice adds the fragment and
        ''' an identically named parameter twice.
        ''' </summary>
        Public Shared Function QueryRecordsByCriteria(ByVal criteria As List(Of StringPair), ByVal startDate As DateTime, ByVal endDate As DateTime, Optional ByVal fields As String = "") As DataTable
            Dim sql As String
            Dim report As New ExpenseReport
            If fields = "" Then
                ' The base SQL uses the same tail as QueryRecords. The condition built below is
                ' appended after that tail at the end.
                sql = ResourceStrings.GetString(5798) & report.BuildTextRows() & ResourceStrings.GetString(9990)
            Else
                sql = ResourceStrings.GetString(5798) & fields & ResourceStrings.GetString(9990)
            End If
            ' condition starts empty, and the IIf calls below use that emptiness to tell the first
            ' fragment from later ones.
            Dim condition As String
            condition = ""
            Dim parameters As New List(Of SQLiteParameter)
            Dim startParameter As SQLiteParameter
            Dim endParameter As SQLiteParameter
            Dim parameterArray As SQLiteParameter()
            Dim db As SqliteDatabase
            ' Criteria are visited in list order, and inside each pair the columns in Records
            ' order. Fragments and parameters are therefore appended in the same sequence.
            For i As Integer = 0 To criteria.Count - 1
                For Each column As Hashtable In report.Records.ToArray
                    '遍历列名
                    If column(ResourceStrings.GetString(3318)).ToString.Equals(criteria(i).Primary) Then
                        ' The first fragment starts with GetString(6474) and later ones with
                        ' GetString(6500). Each then adds the column name, GetString(6492) and the
                        ' column name again. IIf evaluates both branches on every match, but both
                        ' only build strings.
                        condition += IIf(condition = "", ResourceStrings.GetString(6474) & column(ResourceStrings.GetString(3318)).ToString & ResourceStrings.GetString(6492) & column(ResourceStrings.GetString(3318)).ToString, ResourceStrings.GetString(6500) & column(ResourceStrings.GetString(3318)).ToString & ResourceStrings.GetString(6492) & column(ResourceStrings.GetString(3318)).ToString)
                        ' The type entry, under key GetString(3326), selects the DbType and how
                        ' Secondary is converted. One tag gives DateTime, one Int32 and one
                        ' Decimal. Two tags pass the text unchanged as String, and one passes it
                        ' as Binary.
                        If column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(3350) Then
                            Dim dateParameter As New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.DateTime)
                            ' Convert.ToDateTime parses text with the current culture and throws
                            ' FormatException on text it cannot parse. Nothing here catches that,
                            ' so the query is never run.
                            dateParameter.Value = Convert.ToDateTime(criteria(i).Secondary)
                            parameters.Add(dateParameter)
                        ElseIf column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(6520) Then
                            Dim textParameter As New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.String)
                            textParameter.Value = criteria(i).Secondary
                            parameters.Add(textParameter)
                        ElseIf column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(5194) Then
                            Dim stringParameter As New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.String)
                            stringParameter.Value = criteria(i).Secondary
                            parameters.Add(stringParameter)
                        ElseIf column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(3334) Then
                            Dim intParameter As New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.Int32)
                            ' Convert.ToInt32 on "12" gives 12, but "12.5" or an empty string
                            ' throws FormatException before the query runs.
                            intParameter.Value = Convert.ToInt32(criteria(i).Secondary)
                            parameters.Add(intParameter)
                        ElseIf column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(3342) Then
                            Dim decimalParameter As New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.Decimal)
                            ' Convert.ToDecimal follows the current culture. For example, "12.5"
                            ' becomes 12.5 where the dot is the decimal separator.
                            decimalParameter.Value = Convert.ToDecimal(criteria(i).Secondary)
                            parameters.Add(decimalParameter)
                        ElseIf column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(6528) Then
                            Dim binaryParameter As New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.Binary)
                            ' Secondary is assigned unchanged to the Binary parameter. No
                            ' conversion is made here.
                            binaryParameter.Value = criteria(i).Secondary
                            parameters.Add(binaryParameter)
                        End If
                    End If
                Next
            Next
            ' The date bounds are added after every criteria parameter and formatted with
            ' GetString(1838), as in the other range queries.
            startParameter = New SQLiteParameter(ResourceStrings.GetString(5450), DbType.DateTime)
            startParameter.Value = Format(startDate, ResourceStrings.GetString(1838))
            parameters.Add(startParameter)
            endParameter = New SQLiteParameter(ResourceStrings.GetString(5462), DbType.DateTime)
            endParameter.Value = Format(endDate, ResourceStrings.GetString(1838))
            parameters.Add(endParameter)
            ' The date clause is appended on every call. With no matching criteria it begins the
            ' condition as GetString(12354). Otherwise it extends it as GetString(12440). For
            ' example, one matching pair yields the GetString(6474) fragment followed by
            ' GetString(12440), while an empty list yields GetString(12354) alone.
            condition += IIf(condition = "", ResourceStrings.GetString(12354), ResourceStrings.GetString(12440))
            parameterArray = parameters.ToArray
            ' The finished condition goes after the tail GetString(9990), so the tail and the
            ' condition fragments have to fit together as one statement.
            sql &= condition
            db = New SqliteDatabase
            Return db.ExecuteDataSetWithParameters(sql, parameterArray).Tables(0)
        End Function

        ''' <summary>
        ''' Builds its condition the same way as QueryRecordsByCriteria, with two differences.
        ''' Fragments join with GetString(6536) instead of GetString(6492). The two string-typed
        ''' tags wrap Secondary on both sides with GetString(6468). Date, integer, decimal and
        ''' binary columns are bound exactly as in QueryRecordsByCriteria.
        ''' </summary>
        Public Shared Function QueryRecordsByCriteriaLike(ByVal criteria As List(Of StringPair), ByVal startDate As DateTime, ByVal endDate As DateTime, Optional ByVal fields As String = "") As DataTable
            Dim sql As String
            Dim report As New ExpenseReport
            If fields = "" Then
                sql = ResourceStrings.GetString(5798) & report.BuildTextRows() & ResourceStrings.GetString(9990)
            Else
                sql = ResourceStrings.GetString(5798) & fields & ResourceStrings.GetString(9990)
            End If
            Dim condition As String
            condition = ""
            Dim parameters As New List(Of SQLiteParameter)
            Dim startParameter As SQLiteParameter
            Dim endParameter As SQLiteParameter
            Dim parameterArray As SQLiteParameter()
            Dim db As SqliteDatabase
            For i As Integer = 0 To criteria.Count - 1
                For Each column As Hashtable In report.Records.ToArray
                    '遍历列名
                    If column(ResourceStrings.GetString(3318)).ToString.Equals(criteria(i).Primary) Then
                        ' The fragment is the prefix, the column name, GetString(6536) and the
                        ' column name again. The first fragment gets GetString(6474) and later
                        ' ones GetString(6500).
                        condition += IIf(condition = "", ResourceStrings.GetString(6474) & column(ResourceStrings.GetString(3318)).ToString & ResourceStrings.GetString(6536) & column(ResourceStrings.GetString(3318)).ToString, ResourceStrings.GetString(6500) & column(ResourceStrings.GetString(3318)).ToString & ResourceStrings.GetString(6536) & column(ResourceStrings.GetString(3318)).ToString)
                        If column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(3350) Then
                            Dim dateParameter As New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.DateTime)
                            dateParameter.Value = Convert.ToDateTime(criteria(i).Secondary)
                            parameters.Add(dateParameter)
                        ElseIf column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(6520) Then
                            Dim textParameter As New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.String)
                            ' The same wrapper string goes on both sides of the value, as in
                            ' QueryRecordsByCategory. The wrapping applies only to the two String
                            ' tags and not to numeric or date columns.
                            textParameter.Value = ResourceStrings.GetString(6468) & criteria(i).Secondary & ResourceStrings.GetString(6468)
                            parameters.Add(textParameter)
                        ElseIf column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(5194) Then
                            Dim stringParameter As New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.String)
                            stringParameter.Value = ResourceStrings.GetString(6468) & criteria(i).Secondary & ResourceStrings.GetString(6468)
                            parameters.Add(stringParameter)
                        ElseIf column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(3334) Then
                            Dim intParameter As New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.Int32)
                            ' Integer criteria are not wrapped and are converted exactly as in
                            ' QueryRecordsByCriteria, so non-integer text throws FormatException.
                            intParameter.Value = Convert.ToInt32(criteria(i).Secondary)
                            parameters.Add(intParameter)
                        ElseIf column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(3342) Then
                            Dim decimalParameter As New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.Decimal)
                            decimalParameter.Value = Convert.ToDecimal(criteria(i).Secondary)
                            parameters.Add(decimalParameter)
                        ElseIf column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(6528) Then
                            Dim binaryParameter As New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.Binary)
                            binaryParameter.Value = criteria(i).Secondary
                            parameters.Add(binaryParameter)
                        End If
                    End If
                Next
            Next
            startParameter = New SQLiteParameter(ResourceStrings.GetString(5450), DbType.DateTime)
            startParameter.Value = Format(startDate, ResourceStrings.GetString(1838))
            parameters.Add(startParameter)
            endParameter = New SQLiteParameter(ResourceStrings.GetString(5462), DbType.DateTime)
            endParameter.Value = Format(endDate, ResourceStrings.GetString(1838))
            parameters.Add(endParameter)
            ' As in QueryRecordsByCriteria, the date clause is appended on every call and is
            ' chosen by whether any fragment came before it.
            condition += IIf(condition = "", ResourceStrings.GetString(12354), ResourceStrings.GetString(12440))
            parameterArray = parameters.ToArray
            sql &= condition
            db = New SqliteDatabase
            Return db.ExecuteDataSetWithParameters(sql, parameterArray).Tables(0)
        End Function

        ''' <summary>
        ''' Reads one row by id, using SQL text GetString(12522), into a new ExpenseReport by column
        ''' position. When no row matches, the result is an ExpenseReport straight from its
        ''' constructor, and RecordExistsById is the call that reports a miss.
        ''' </summary>
        Public Shared Function FindRecordById(ByVal id As Integer) As ExpenseReport
            Dim record As New ExpenseReport
            Dim sql As String
            sql = ResourceStrings.GetString(12522)
            Dim parameters As SQLiteParameter()
            parameters = {
                New SQLiteParameter(ResourceStrings.GetString(6222), DbType.Int32)
            }
            parameters(0).Value = id
            Dim db As New SqliteDatabase
            Dim reader As SQLiteDataReader
            reader = db.ExecuteReader2(sql, parameters)
            Try
            Dim found As Boolean
            found = reader.Read
            If found Then
                ' Columns 0 to 7 fill Id, TianJiaRiQi, FaShengRiQi, XiangMuMingCheng, LeiXing,
                ' Amount, Remark and RemarkRtf, so the select list in GetString(12522) must keep
                ' that order. A DBNull in any column makes CLng, CDate, CStr or CDec throw
                ' InvalidCastException.
                record.Id = CLng(reader.GetValue(0))
                record.TianJiaRiQi = CDate(reader.GetValue(1))
                record.FaShengRiQi = CDate(reader.GetValue(2))
                record.XiangMuMingCheng = CStr(reader.GetValue(3))
                record.LeiXing = CStr(reader.GetValue(4))
                record.Amount = CDec(reader.GetValue(5))
                record.Remark = CStr(reader.GetValue(6))
                record.RemarkRtf = CStr(reader.GetValue(7))
                reader.Close()
                Return record
            Else
                reader.Close()
            End If
            Finally
                ' Finally runs on every path, including the Return above and any exception from
                ' the casts.
                reader.Close()
            End Try
            Return record
        End Function

        ''' <summary>
        ''' Reads the first column of the first row as an Int32 count. The result is True only when
        ''' that count is above 0, and a query with no rows also gives False. For example, a count
        ''' of 3 returns True and 0 returns False.
        ''' </summary>
        Public Shared Function RecordExistsById(ByVal id As Long) As Boolean
            Dim sql As String
            sql = ResourceStrings.GetString(12760)
            Dim parameters As SQLiteParameter()
            parameters = {
                New SQLiteParameter(ResourceStrings.GetString(6222), DbType.Int32)
            }
            parameters(0).Value = id
            Dim db As New SqliteDatabase
            Dim reader As SQLiteDataReader
            reader = db.ExecuteReader2(sql, parameters)
            Dim found As Boolean
            found = reader.Read
            Dim count As Integer
            If found Then
                ' Convert.ToInt32 accepts the Int64 that SQLite typically returns for a count. A
                ' value beyond the Int32 range would throw OverflowException here.
                count = Convert.ToInt32(reader.GetValue(0))
                reader.Close()
                If count > 0 Then
                    '此记录存在
                    Return True
                Else
                    '此记录不存在
                    Return False
                End If
            Else
                reader.Close()
                Return False
            End If
        End Function

        ''' <summary>
        ''' Returns the scalar produced by SQL text GetString(12868), converted to Int64.
        ''' InsertRecord binds the same seven values but uses another SQL text and reports the
        ''' affected row count instead.
        ''' </summary>
        Public Shared Function InsertRecordAndGetId(ByVal record As Object) As Long
            Dim sql As String
            sql = ResourceStrings.GetString(12868)
            Dim parameters As SQLiteParameter()
            ' Id is not bound. The seven parameters cover TianJiaRiQi, FaShengRiQi,
            ' XiangMuMingCheng, LeiXing, Amount, Remark and RemarkRtf, in that order, matching the
            ' assignments below.
            parameters = {
                New SQLiteParameter(ResourceStrings.GetString(13350), DbType.DateTime),
                New SQLiteParameter(ResourceStrings.GetString(13378), DbType.DateTime),
                New SQLiteParameter(ResourceStrings.GetString(9272), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(9252), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(7160), DbType.Decimal),
                New SQLiteParameter(ResourceStrings.GetString(7174), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(7192), DbType.String)
            }
            ' Each field access casts record to ExpenseReport. An object of another type throws
            ' InvalidCastException here, before any SQL is sent.
            parameters(0).Value = CType(record, ExpenseReport).TianJiaRiQi
            parameters(1).Value = CType(record, ExpenseReport).FaShengRiQi
            parameters(2).Value = CType(record, ExpenseReport).XiangMuMingCheng
            parameters(3).Value = CType(record, ExpenseReport).LeiXing
            parameters(4).Value = CType(record, ExpenseReport).Amount
            parameters(5).Value = CType(record, ExpenseReport).Remark
            parameters(6).Value = CType(record, ExpenseReport).RemarkRtf
            Dim db As New SqliteDatabase
            ' Convert.ToInt64 turns a Nothing scalar into 0 and throws InvalidCastException on
            ' DBNull. That exception is not caught here.
            Return Convert.ToInt64(db.ExecuteScalar2(sql, parameters))
        End Function

        ''' <summary>
        ''' Inserts with the same seven parameters as InsertRecordAndGetId but SQL text
        ''' GetString(13406), and reports success as a Boolean.
        ''' </summary>
        Public Shared Function InsertRecord(ByVal record As Object) As Boolean
            Dim sql As String
            sql = ResourceStrings.GetString(13406)
            Dim parameters As SQLiteParameter()
            parameters = {
                New SQLiteParameter(ResourceStrings.GetString(13350), DbType.DateTime),
                New SQLiteParameter(ResourceStrings.GetString(13378), DbType.DateTime),
                New SQLiteParameter(ResourceStrings.GetString(9272), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(9252), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(7160), DbType.Decimal),
                New SQLiteParameter(ResourceStrings.GetString(7174), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(7192), DbType.String)
            }
            parameters(0).Value = CType(record, ExpenseReport).TianJiaRiQi
            parameters(1).Value = CType(record, ExpenseReport).FaShengRiQi
            parameters(2).Value = CType(record, ExpenseReport).XiangMuMingCheng
            parameters(3).Value = CType(record, ExpenseReport).LeiXing
            parameters(4).Value = CType(record, ExpenseReport).Amount
            parameters(5).Value = CType(record, ExpenseReport).Remark
            parameters(6).Value = CType(record, ExpenseReport).RemarkRtf
            Dim db As New SqliteDatabase
            ' Returns True when at least one row was affected. Exceptions from ExecuteNonQuery2
            ' are not caught and reach the caller.
            If db.ExecuteNonQuery2(sql, parameters) > 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Binds the same seven field parameters as InsertRecord plus id under GetString(7686).
        ''' That name differs from the GetString(6222) used by the id lookups and DeleteRecord.
        ''' </summary>
        Public Shared Function UpdateRecord(ByVal record As Object, ByVal id As Long) As Boolean
            Dim sql As String
            sql = ResourceStrings.GetString(13786)
            Dim parameters As SQLiteParameter()
            parameters = {
                New SQLiteParameter(ResourceStrings.GetString(13350), DbType.DateTime),
                New SQLiteParameter(ResourceStrings.GetString(13378), DbType.DateTime),
                New SQLiteParameter(ResourceStrings.GetString(9272), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(9252), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(7160), DbType.Decimal),
                New SQLiteParameter(ResourceStrings.GetString(7174), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(7192), DbType.String),
                New SQLiteParameter(ResourceStrings.GetString(7686), DbType.Int32)
            }
            parameters(0).Value = CType(record, ExpenseReport).TianJiaRiQi
            parameters(1).Value = CType(record, ExpenseReport).FaShengRiQi
            parameters(2).Value = CType(record, ExpenseReport).XiangMuMingCheng
            parameters(3).Value = CType(record, ExpenseReport).LeiXing
            parameters(4).Value = CType(record, ExpenseReport).Amount
            parameters(5).Value = CType(record, ExpenseReport).Remark
            parameters(6).Value = CType(record, ExpenseReport).RemarkRtf
            parameters(7).Value = id
            Dim db As New SqliteDatabase
            ' Returns False when no row matched, for example when the id is not present. It
            ' returns True when one or more rows were changed.
            If db.ExecuteNonQuery2(sql, parameters) > 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Changes only Amount for one id, binding Amount under the GetString(7160) name and id
        ''' under GetString(7686), as UpdateRecord does.
        ''' </summary>
        Public Shared Function UpdateAmountById(ByVal amount As Decimal, ByVal id As Long) As Boolean
            Dim sql As String
            sql = ResourceStrings.GetString(14180)
            Dim parameters As SQLiteParameter()
            parameters = {
                New SQLiteParameter(ResourceStrings.GetString(7160), DbType.Decimal),
                New SQLiteParameter(ResourceStrings.GetString(7686), DbType.Int32)
            }
            parameters(0).Value = amount
            parameters(1).Value = id
            Dim db As New SqliteDatabase
            If db.ExecuteNonQuery2(sql, parameters) > 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Deletes by id bound under GetString(6222), the name FindRecordById and RecordExistsById
        ''' use. It returns False when no row was removed.
        ''' </summary>
        Public Shared Function DeleteRecord(ByVal id As Long) As Boolean
            Dim sql As String
            sql = ResourceStrings.GetString(14298)
            Dim parameters As SQLiteParameter()
            parameters = {
                New SQLiteParameter(ResourceStrings.GetString(6222), DbType.Int32)
            }
            parameters(0).Value = id
            Dim db As New SqliteDatabase
            If db.ExecuteNonQuery2(sql, parameters) > 0 Then
                '此记录已被删除
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Performs the lookup FindRecordById does, but reflectively. The select list comes from
        ''' BuildKeyedText, and the value at reader position i is written to the property named by
        ''' the i-th entry of Records. The SQL column order must therefore follow Records order.
        ''' </summary>
        Public Shared Function FindRecordByIdReflective(ByVal id As Long) As ExpenseReport
            Dim record As New ExpenseReport
            Dim recordType As Type
            recordType = GetType(ExpenseReport)
            Dim columns As String
            columns = record.BuildKeyedText()
            Dim sql As String
            sql = ResourceStrings.GetString(5798) & columns & ResourceStrings.GetString(12184)
            Dim parameters As SQLiteParameter()
            parameters = {
                New SQLiteParameter(ResourceStrings.GetString(6222), DbType.Int32)
            }
            parameters(0).Value = id
            Dim db As New SqliteDatabase
            Dim reader As SQLiteDataReader
            reader = db.ExecuteReader2(sql, parameters)
            Try
            ' When no row matches, the method falls through and returns the ExpenseReport as
            ' constructed, as FindRecordById does.
            If reader.Read Then
                Dim index As Integer
                index = 0
                For Each column As Hashtable In record.Records.ToArray
                    ' SetValue receives the raw reader value with no conversion, so the value must
                    ' already fit the property type. A DBNull, or an Int64 for an Integer
                    ' property, makes SetValue throw ArgumentException. A column name with no
                    ' public property makes GetProperty return Nothing and the call throw
                    ' NullReferenceException.
                    recordType.GetProperty(column(ResourceStrings.GetString(3318)).ToString).SetValue(record, reader.GetValue(index), Nothing)
                    index += 1
                Next
                reader.Close()
                Return record
            Else
                reader.Close()
            End If
            Finally
                reader.Close()
            End Try
            Return record
        End Function

        ''' <summary>
        ''' Builds the INSERT from ExpenseReport.Records in three passes over the same list: column
        ''' names and placeholders, then parameter objects with their DbTypes, then values read by
        ''' reflection. Entries whose GetString(5114) entry equals GetString(5108) are skipped in
        ''' every pass, which keeps the passes aligned by index.
        ''' </summary>
        Public Shared Function InsertRecordFromObject(ByVal record As Object) As Boolean
            Dim columnNames As String
            Dim valueNames As String
            Dim count As Integer
            columnNames = ""
            valueNames = ""
            count = 0
            For Each column As Hashtable In CType(record, ExpenseReport).Records.ToArray
                If column(ResourceStrings.GetString(5114)).ToString <> ResourceStrings.GetString(5108) Then
                    ' The separator GetString(5240) follows every kept column except the one at
                    ' the last position of Records. For example, with Records A, B, C and none
                    ' skipped, the columns read A, separator, B, separator, C, and the values read
                    ' GetString(6514) plus A, separator, and so on.
                    If Not CType(record, ExpenseReport).Records.IndexOf(column) = CType(record, ExpenseReport).Records.Count - 1 Then
                        columnNames = columnNames & column(ResourceStrings.GetString(3318)).ToString & ResourceStrings.GetString(5240)
                        valueNames = valueNames & ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString & ResourceStrings.GetString(5240)
                    Else
                        columnNames = columnNames & column(ResourceStrings.GetString(3318)).ToString
                        valueNames = valueNames & ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString
                    End If
                    ' count ends as the number of kept columns. It sizes the parameter array
                    ' below.
                    count += 1
                End If
            Next
            Dim sql As String
            ' The SQL is GetString(14388), the column names, GetString(7846), the placeholders,
            ' then GetString(7868). InsertRecordFromObjectGetId changes only the last piece.
            sql = ResourceStrings.GetString(14388) & columnNames & ResourceStrings.GetString(7846) & valueNames & ResourceStrings.GetString(7868)
            ' In VB the upper bound count - 1 gives exactly count slots. With zero kept columns
            ' the array is empty.
            Dim parameters(count - 1) As SQLiteParameter
            Dim index As Integer
            index = 0
            For Each column As Hashtable In CType(record, ExpenseReport).Records.ToArray
                If column(ResourceStrings.GetString(5114)).ToString <> ResourceStrings.GetString(5108) Then
                    ' The same type tags used by the criteria queries select the DbType. The
                    ' parameter name is GetString(6514) plus the column name, which matches the
                    ' placeholder built in the first pass.
                    If column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(3350) Then
                        parameters(index) = New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.DateTime)
                    ElseIf column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(6520) Then
                        parameters(index) = New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.String)
                    ElseIf column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(5194) Then
                        parameters(index) = New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.String)
                    ElseIf column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(3334) Then
                        parameters(index) = New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.Int32)
                    ElseIf column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(3342) Then
                        parameters(index) = New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.Decimal)
                    ElseIf column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(6528) Then
                        parameters(index) = New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.Binary)
                    End If
                    index += 1
                End If
            Next
            Dim recordType As Type
            recordType = GetType(ExpenseReport)
            Dim valueIndex As Integer
            valueIndex = 0
            For Each column As Hashtable In CType(record, ExpenseReport).Records.ToArray
                If column(ResourceStrings.GetString(5114)).ToString <> ResourceStrings.GetString(5108) Then
                    ' GetValue reads the property named by the column entry. Because this pass
                    ' skips the same entries, slot i receives the value of the i-th kept column.
                    parameters(valueIndex).Value = recordType.GetProperty(column(ResourceStrings.GetString(3318)).ToString).GetValue(record, Nothing)
                    valueIndex += 1
                End If
            Next
            Dim db As New SqliteDatabase
            ' Returns True when the insert affected at least one row. Command errors propagate to
            ' the caller.
            If db.ExecuteNonQuery2(sql, parameters) > 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Works the same way as InsertRecordFromObject, except the SQL ends with GetString(14454)
        ''' instead of GetString(7868) and the scalar result is returned as Int64.
        ''' </summary>
        Public Shared Function InsertRecordFromObjectGetId(ByVal record As Object) As Long
            Dim columnNames As String
            Dim valueNames As String
            Dim count As Integer
            columnNames = ""
            valueNames = ""
            count = 0
            For Each column As Hashtable In CType(record, ExpenseReport).Records.ToArray
                If column(ResourceStrings.GetString(5114)).ToString <> ResourceStrings.GetString(5108) Then
                    ' The separator rule is the same as in InsertRecordFromObject: a separator
                    ' after every kept column except the one at the last position of Records.
                    If Not CType(record, ExpenseReport).Records.IndexOf(column) = CType(record, ExpenseReport).Records.Count - 1 Then
                        columnNames = columnNames & column(ResourceStrings.GetString(3318)).ToString & ResourceStrings.GetString(5240)
                        valueNames = valueNames & ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString & ResourceStrings.GetString(5240)
                    Else
                        columnNames = columnNames & column(ResourceStrings.GetString(3318)).ToString
                        valueNames = valueNames & ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString
                    End If
                    count += 1
                End If
            Next
            Dim sql As String
            ' The closing text GetString(14454) is the only part of the SQL that differs from
            ' InsertRecordFromObject.
            sql = ResourceStrings.GetString(14388) & columnNames & ResourceStrings.GetString(7846) & valueNames & ResourceStrings.GetString(14454)
            ' This array has count slots, filled in the same Records order as the placeholders in
            ' the SQL.
            Dim parameters(count - 1) As SQLiteParameter
            Dim index As Integer
            index = 0
            For Each column As Hashtable In CType(record, ExpenseReport).Records.ToArray
                If column(ResourceStrings.GetString(5114)).ToString <> ResourceStrings.GetString(5108) Then
                    If column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(3350) Then
                        parameters(index) = New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.DateTime)
                    ElseIf column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(6520) Then
                        parameters(index) = New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.String)
                    ElseIf column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(5194) Then
                        parameters(index) = New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.String)
                    ElseIf column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(3334) Then
                        parameters(index) = New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.Int32)
                    ElseIf column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(3342) Then
                        parameters(index) = New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.Decimal)
                    ElseIf column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(6528) Then
                        parameters(index) = New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.Binary)
                    End If
                    index += 1
                End If
            Next
            Dim recordType As Type
            recordType = GetType(ExpenseReport)
            Dim valueIndex As Integer
            valueIndex = 0
            For Each column As Hashtable In CType(record, ExpenseReport).Records.ToArray
                If column(ResourceStrings.GetString(5114)).ToString <> ResourceStrings.GetString(5108) Then
                    ' Values are read by reflection in the same order the parameter objects were
                    ' created, so names and values line up by index.
                    parameters(valueIndex).Value = recordType.GetProperty(column(ResourceStrings.GetString(3318)).ToString).GetValue(record, Nothing)
                    valueIndex += 1
                End If
            Next
            Dim db As New SqliteDatabase
            ' Convert.ToInt64 turns a Nothing scalar into 0. A DBNull result throws
            ' InvalidCastException, which is not caught.
            Return Convert.ToInt64(db.ExecuteScalar2(sql, parameters))
        End Function

        ''' <summary>
        ''' Builds an UPDATE over the same kept columns as InsertRecordFromObject, each written as
        ''' the column name, GetString(6492) and the column name. It then binds id in one extra
        ''' trailing slot.
        ''' </summary>
        Public Shared Function UpdateRecordFromObject(ByVal record As Object, ByVal id As Integer) As Boolean
            Dim assignments As String
            Dim count As Integer
            assignments = ""
            count = 0
            For Each column As Hashtable In CType(record, ExpenseReport).Records.ToArray
                If column(ResourceStrings.GetString(5114)).ToString <> ResourceStrings.GetString(5108) Then
                    If Not CType(record, ExpenseReport).Records.IndexOf(column) = CType(record, ExpenseReport).Records.Count - 1 Then
                        ' The separator rule follows the insert builders: GetString(5240) after
                        ' each kept column unless that column is last in Records.
                        assignments = assignments & column(ResourceStrings.GetString(3318)).ToString & ResourceStrings.GetString(6492) & column(ResourceStrings.GetString(3318)).ToString & ResourceStrings.GetString(5240)
                    Else
                        assignments = assignments & column(ResourceStrings.GetString(3318)).ToString & ResourceStrings.GetString(6492) & column(ResourceStrings.GetString(3318)).ToString
                    End If
                    count += 1
                End If
            Next
            Dim sql As String
            ' The SQL is GetString(14562), the assignments, then GetString(8044). The id
            ' placeholder must be in GetString(8044) under the GetString(7686) name.
            sql = ResourceStrings.GetString(14562) & assignments & ResourceStrings.GetString(8044)
            ' The upper bound count gives count + 1 slots. Slots 0 to count - 1 hold the columns,
            ' and slot count holds id. For example, 7 kept columns give an array of 8 with id at
            ' index 7.
            Dim parameters(count) As SQLiteParameter
            Dim index As Integer
            index = 0
            For Each column As Hashtable In CType(record, ExpenseReport).Records.ToArray
                If column(ResourceStrings.GetString(5114)).ToString <> ResourceStrings.GetString(5108) Then
                    If column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(3350) Then
                        parameters(index) = New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.DateTime)
                    ElseIf column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(6520) Then
                        parameters(index) = New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.String)
                    ElseIf column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(5194) Then
                        parameters(index) = New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.String)
                    ElseIf column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(3334) Then
                        parameters(index) = New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.Int32)
                    ElseIf column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(3342) Then
                        parameters(index) = New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.Decimal)
                    ElseIf column(ResourceStrings.GetString(3326)).ToString = ResourceStrings.GetString(6528) Then
                        parameters(index) = New SQLiteParameter(ResourceStrings.GetString(6514) & column(ResourceStrings.GetString(3318)).ToString, DbType.Binary)
                    End If
                    index += 1
                End If
            Next
            ' The id parameter is created separately because it is not part of Records. It uses
            ' the same GetString(7686) name as UpdateRecord.
            parameters(count) = New SQLiteParameter(ResourceStrings.GetString(7686), DbType.Int32)
            Dim recordType As Type
            recordType = GetType(ExpenseReport)
            Dim valueIndex As Integer
            valueIndex = 0
            For Each column As Hashtable In CType(record, ExpenseReport).Records.ToArray
                If column(ResourceStrings.GetString(5114)).ToString <> ResourceStrings.GetString(5108) Then
                    ' Each kept column's property value fills its slot in Records order, matching
                    ' the parameter objects created in the previous pass.
                    parameters(valueIndex).Value = recordType.GetProperty(column(ResourceStrings.GetString(3318)).ToString).GetValue(record, Nothing)
                    valueIndex += 1
                End If
            Next
            ' id is assigned last, after all column values, into the slot reserved above.
            parameters(count).Value = id
            Dim db As New SqliteDatabase
            ' Returns True when at least one row was updated and False when the id matched none.
            If db.ExecuteNonQuery2(sql, parameters) > 0 Then
                Return True
            Else
                Return False
            End If
        End Function

        ''' <summary>
        ''' Shared so it can run without an instance. The constructor calls it before
        ''' RegisterInstance.
        ''' </summary>
        Friend Shared Sub InitializeDatabase()
            AppStartup.Initialize()
        End Sub
    End Class
End Namespace
