' Wraps one SQLite connection held in a field and runs text SQL on it as non-queries, scalars,
' readers or filled DataSets. The plain helpers go through the two-argument CreateCommand, which
' opens the connection on demand. Most of them close it again in a Finally block; the reader
' variant instead leaves closing to the reader through CommandBehavior.CloseConnection. The
' InTransaction variants build commands with a caller-supplied transaction and never open the
' connection, so the caller must already have it open; they close it only when the transaction is
' Nothing. Parameters come from the CreateParameter family and are passed as arrays.
Imports System.Configuration
Imports System.Data.SQLite

Namespace DataAccess
Partial Friend Class SqliteDatabase

    ''' <summary>
    ''' The connection string comes from BuildConnectionString, so this targets a database file
    ''' under the application's startup folder; the connection is created here but not opened.
    ''' </summary>
    Public Sub New()
        InitializeInstance(Me)
        MYCONNSTR = ""
        conn = New SQLiteConnection(BuildConnectionString())
    End Sub
    ''' <summary>
    ''' The caller's string is used as given; if conn is later reset to Nothing, OpenConnection and
    ''' TryOpen rebuild it from BuildConnectionString, not from this string.
    ''' </summary>
    Public Sub New(ByVal connstr As String)
        InitializeInstance(Me)
        '直接使用传入的connstr
        MYCONNSTR = ""
        conn = New SQLiteConnection(connstr)
    End Sub

    ''' <summary>
    ''' 生成连接字符串
    ''' </summary>
    Public Function BuildConnectionString() As String
        ' The path is the startup folder with a resource string appended, and the connection
        ' string places that path between two further resource strings.
        Dim dbPath As String = Application.StartupPath & Localization.ResourceStrings.GetString(39346)
        Dim connstr As String = Localization.ResourceStrings.GetString(39370) & dbPath & Localization.ResourceStrings.GetString(39400)
        Return connstr
    End Function

    ''' <summary>
    ''' Opens the running executable's configuration and returns the appSettings value whose key
    ''' matches, or an empty string when no key matches.
    ''' </summary>
    Public Shared Function GetConfigSetting(ByVal key As Object) As String
        Dim exePath As String = Application.ExecutablePath
        Dim cfa As System.Configuration.Configuration = ConfigurationManager.OpenExeConfiguration(exePath)

        ' Scanning AllKeys first means Item is only indexed with a key known to exist, so the
        ' .Value access does not hit a missing entry.
        Dim setting = cfa.AppSettings.[Settings].AllKeys
        For kindex = 0 To setting.Length - 1

            If setting(kindex) = CStr(key) Then
                Return cfa.AppSettings.Settings.Item(CStr(key)).Value.ToString
            End If
        Next
        Return ""
    End Function
#Region "字段"

    ''' <summary>
    ''' One connection shared by every helper; it is Nothing after ResetConnection until
    ''' OpenConnection or TryOpen recreates it.
    ''' </summary>
    Private conn As SQLiteConnection


    Private MYCONNSTR As String

#End Region
#Region "数据库连接操作"

    ''' <summary>
    ''' Returns the live field, so callers can open it and begin the transactions the InTransaction
    ''' methods expect; it can be Nothing after ResetConnection.
    ''' </summary>
    Public ReadOnly Property GetConnection As SQLiteConnection
        Get
            Return conn
        End Get
    End Property

    ''' <summary>
    ''' 打开连接
    ''' </summary>
    Public Sub OpenConnection()
        ' Recreates conn if it was reset and opens it only when Closed, so a second call on an
        ' open connection does nothing; any failure is rethrown as a DataException with a resource
        ' message and the original as inner exception.
        Try
            Dim isClose As Boolean = conn Is Nothing

            If isClose Then
                conn = New SQLiteConnection(BuildConnectionString())

            End If
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
        Catch ex As Exception
            Throw New DataException(Localization.ResourceStrings.GetString(39466), ex)
        End Try
    End Sub
    ''' <summary>
    ''' 测试连接（能打开返回true，出错返回false），之后关闭连接
    ''' </summary>
    Public Function TryOpen() As Boolean
        ' Same recreate-and-open path as OpenConnection, but the connection is closed on both
        ' outcomes, so a successful probe leaves it closed and any exception becomes False.
        Try
            Dim isClose As Boolean = conn Is Nothing
            If isClose Then
                conn = New SQLiteConnection(BuildConnectionString())
            End If
            If conn.State = ConnectionState.Closed Then
                conn.Open()
            End If
            CloseIfOpen()
            Return True
        Catch ex As Exception
            CloseIfOpen()
            Return False
        End Try

    End Function
    ''' <summary>
    ''' 关闭连接
    ''' </summary>
    Public Sub CloseIfOpen()
        ' Called from Finally blocks and error paths, so it tolerates a Nothing conn and simply
        ' does nothing then.
        If conn IsNot Nothing Then
            conn.Close()

        End If

    End Sub
    ''' <summary>
    ''' 清理数据
    ''' </summary>
    Public Sub ResetConnection()
        ' After disposal the field is cleared, so the next OpenConnection or TryOpen builds a
        ' fresh connection.
        If conn IsNot Nothing Then
            conn.Dispose()
            conn = Nothing
        End If
    End Sub
#End Region
#Region " CreateCommand函数"

    ''' <summary>
    ''' 创建参数
    ''' </summary>
    Public Function CreateInputParameter(ByVal ParameterName As String, ByVal DbType As DbType, ByVal Size As Integer, ByVal ParameterValue As Object) As SQLiteParameter
        Return CreateParameter(ParameterName, DbType, Size, ParameterDirection.Input, CObj(ParameterValue))
    End Function
    ''' <summary>
    ''' No value is passed, so CreateParameter leaves Value unset for this Output parameter.
    ''' </summary>
    Public Function CreateOutputParameter(ByVal ParameterName As String, ByVal DbType As DbType, ByVal Size As Integer) As SQLiteParameter
        Return CreateParameter(ParameterName, DbType, Size, ParameterDirection.Output, Nothing)
    End Function

    Public Function CreateReturnParameter(ByVal ParameterName As String, ByVal DbType As DbType, ByVal Size As Integer) As SQLiteParameter
        Return CreateParameter(ParameterName, DbType, Size, ParameterDirection.ReturnValue, Nothing)
    End Function
    ''' <summary>
    ''' A Size of 0 or less uses the constructor without a size; for example 50 gives a size of 50,
    ''' while 0 leaves the size unset.
    ''' </summary>
    Public Function CreateParameter(ByVal ParameterName As String, ByVal DbType As DbType, ByVal Size As Integer, ByVal Direction As ParameterDirection, ByVal Value As Object) As SQLiteParameter
        Dim param As SQLiteParameter
        If Size > 0 Then
            param = New SQLiteParameter(ParameterName, DbType, Size)
        Else
            param = New SQLiteParameter(ParameterName, DbType)
        End If

        param.Direction = Direction
        ' Value is assigned for every case except Output with Nothing; an Input or ReturnValue
        ' parameter with Nothing still gets Value set to Nothing.
        If Direction <> ParameterDirection.Output OrElse Value IsNot Nothing Then
            param.Value = CObj(Value)
        End If
        Return param
    End Function

    ''' <summary>
    ''' Opens conn before building the command, so callers of this overload always run on an open
    ''' connection and must close it themselves.
    ''' </summary>
    Private Function CreateCommand(ByVal CommandText As String, ByVal Parameters As SQLiteParameter()) As SQLiteCommand

        Dim cmd As SQLiteCommand
        Try
            OpenConnection()
            cmd = New SQLiteCommand()
            '分配COMMAND对象
            cmd.Connection = conn
            cmd.CommandType = CommandType.Text
            cmd.CommandText = CommandText
            If Parameters IsNot Nothing Then
                For Each p In Parameters
                    cmd.Parameters.Add(p)
                Next
            End If
            Return cmd
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Runs on conn as it stands, with a transaction that may be Nothing; nothing here opens the
    ''' connection.
    ''' </summary>
    Private Function CreateCommand(ByVal CommandText As String, ByVal Parameters As SQLiteParameter(), ByVal transaction As SQLiteTransaction) As SQLiteCommand
        Dim cmd As SQLiteCommand

        cmd = New SQLiteCommand()
        '分配COMMAND对象
        cmd.Connection = conn
        cmd.Transaction = transaction
        cmd.CommandType = CommandType.Text
        cmd.CommandText = CommandText

        If Parameters IsNot Nothing Then
            For Each p In Parameters
                cmd.Parameters.Add(p)
            Next
        End If
        Return cmd
    End Function


#End Region


#Region "增删改"

    Public Function ExecuteNonQuery2(ByVal sql As String, ByVal parameters As SQLiteParameter()) As Integer
        Dim result As Integer
        Try
            Dim cmd = CreateCommand(sql, parameters)

            result = cmd.ExecuteNonQuery()
        Catch ex As Exception
            Throw ex
        Finally
            ' The Finally closes the connection even when execution throws, so each call opens and
            ' closes the connection once.
            CloseIfOpen()
        End Try
        Return result

    End Function

    Public Function ExecuteNonQueryInTransaction(ByVal sql As String, ByVal parameters As SQLiteParameter(), ByVal tran As SQLiteTransaction) As Integer
        Dim result As Integer
        Try
            Dim cmd = CreateCommand(sql, parameters, tran)
            result = cmd.ExecuteNonQuery()
            ' With a transaction the connection stays open so later statements can join it, and
            ' the transaction owner commits and closes; without one it is closed only when
            ' execution succeeds.
            If tran Is Nothing Then CloseIfOpen()
        Catch ex As Exception
            Throw ex
        End Try
        Return result

    End Function

#End Region
#Region "单值查询"
    Public Function ExecuteScalar2(ByVal sql As String, ByVal parameters As SQLiteParameter()) As Object
        Dim result As Object
        Try

            Dim cmd = CreateCommand(sql, parameters)


            result = cmd.ExecuteScalar
        Catch ex As Exception
            Throw ex
        Finally
            CloseIfOpen()
        End Try
        Return result

    End Function
    Public Function ExecuteScalarInTransaction(ByVal sql As String, ByVal parameters As SQLiteParameter(), ByVal tran As SQLiteTransaction) As Object
        Dim result As Object
        Try
            Dim cmd = CreateCommand(sql, parameters, tran)

            result = cmd.ExecuteScalar
            ' Same closing rule as ExecuteNonQueryInTransaction: it stays open under a transaction
            ' and closes only on success otherwise.
            If tran Is Nothing Then CloseIfOpen()
        Catch ex As Exception
            Throw ex
        End Try
        Return result

    End Function
#End Region
#Region "DataReader查询"
    Public Function ExecuteReader2(ByVal sql As String, ByVal parameters As SQLiteParameter()) As SQLiteDataReader
        Dim result As SQLiteDataReader
        Try
            Dim cmd = CreateCommand(sql, parameters)


            ' The connection stays open while the reader is in use and closes when the caller
            ' closes the reader; if execution fails, it is closed here at once.
            result = cmd.ExecuteReader(CommandBehavior.CloseConnection)
        Catch ex As Exception
            CloseIfOpen()
            Throw ex
        End Try

        Return result
    End Function
    Public Function ExecuteReaderInTransaction(ByVal sql As String, ByVal parameters As SQLiteParameter(), ByVal tran As SQLiteTransaction) As SQLiteDataReader
        Dim result As SQLiteDataReader
        Try
            Dim cmd = CreateCommand(sql, parameters, tran)

            ' Plain ExecuteReader does not tie the connection to the reader, so it stays open
            ' until CloseIfOpen is called or the transaction owner closes it.
            result = cmd.ExecuteReader()
        Catch ex As Exception
            Throw ex
        End Try
        Return result

    End Function
#End Region
#Region "DataSet 操作"


    Public Function ExecuteDataSet(ByVal sql As String) As DataSet
        Dim result As DataSet
        Dim dataA As SQLiteDataAdapter
        result = New DataSet
        ' The command is created, and the connection opened, before the Try; the Finally then
        ' closes the connection and disposes the adapter and command.
        Dim cmd = CreateCommand(sql, Nothing)
        Try
            dataA = New SQLiteDataAdapter(cmd)
            dataA.Fill(result)
        Finally
            CloseIfOpen()
            If dataA IsNot Nothing Then dataA.Dispose()
            cmd.Dispose()
        End Try
        Return result

    End Function
    Public Function ExecuteDataSetWithParameters(ByVal sql As String, ByVal parameters As SQLiteParameter()) As DataSet
        Dim result As DataSet
        result = New DataSet
        Dim cmd = CreateCommand(sql, parameters)
        ' Unlike ExecuteDataSet, the Finally here closes only the connection and disposes neither
        ' the adapter nor the command.
        Dim dataA = New SQLiteDataAdapter(cmd)
        Try
            dataA.Fill(result)
        Finally
            CloseIfOpen()
        End Try
        Return result

    End Function
    Public Function ExecuteDataSetInTransaction(ByVal sql As String, ByVal parameters As SQLiteParameter(), ByVal tran As SQLiteTransaction) As DataSet
        Dim result As DataSet
        Dim dataA As SQLiteDataAdapter
        result = New DataSet
        Dim cmd = CreateCommand(sql, parameters, tran)
        dataA = New SQLiteDataAdapter(cmd)
        dataA.Fill(result)

        ' Only when no transaction is given is the connection closed, and only after Fill
        ' succeeds; with a transaction it stays open for the caller.
        If tran Is Nothing Then CloseIfOpen()
        Return result

    End Function
#End Region

End Class
End Namespace
