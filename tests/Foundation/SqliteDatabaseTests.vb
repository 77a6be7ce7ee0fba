Imports System.Data.SQLite
Imports DataAccess

Namespace Foundation
    Public Class SqliteDatabaseTests
        ''' <summary>
        ''' Each test gets a fresh file from GetTempFileName, so tables made by one test never meet
        ''' another's; SQLite opens the empty file as a new database.
        ''' </summary>
        Private Shared Function NewDatabase() As SqliteDatabase
            Dim file As String = System.IO.Path.GetTempFileName()
            Return New SqliteDatabase("Data Source=" & file)
        End Function

        ''' <summary>Each command opens the connection, binds its parameters and closes it again.</summary>
        <Fact>
        Public Sub RunsParameterisedCommandsAndClosesAfterEach()
            Dim db = NewDatabase()
            ' Passing Nothing as the parameter list is how a command with no parameters is run.
            db.ExecuteNonQuery2("CREATE TABLE t (name TEXT, amount NUMERIC)", Nothing)
            Dim insert = "INSERT INTO t (name, amount) VALUES (@name, @amount)"
            ' A size of 0 leaves the parameter unsized, as the last test shows, and the single
            ' insert must report exactly one affected row.
            Assert.Equal(1, db.ExecuteNonQuery2(insert, {db.CreateInputParameter("@name", DbType.String, 0, "rent"), db.CreateInputParameter("@amount", DbType.Decimal, 0, 12.5D)}))
            db.ExecuteNonQuery2(insert, {db.CreateInputParameter("@name", DbType.String, 0, "food"), db.CreateInputParameter("@amount", DbType.Decimal, 0, 3D)})
            ' The connection is closed again after every non-query.
            Assert.Equal(ConnectionState.Closed, db.GetConnection.State)

            ' The sum is 12.5 + 3 = 15.5, and the scalar comes back as an object, so it is
            ' converted before comparing.
            Assert.Equal(15.5, CDbl(db.ExecuteScalar2("SELECT SUM(amount) FROM t", Nothing)))
            ' The provider's own SQLiteParameter is accepted too; with @min = 5 only "rent" (12.5)
            ' passes, since "food" is 3.
            Dim ds = db.ExecuteDataSetWithParameters("SELECT name FROM t WHERE amount > @min", {New SQLiteParameter("@min", DbType.Decimal) With {.Value = 5}})
            Assert.Equal("rent", ds.Tables(0).Rows.Cast(Of DataRow).Single()("name"))
            ' The parameterless overload still returns both rows, and the connection is closed
            ' afterwards.
            Assert.Equal(2, db.ExecuteDataSet("SELECT * FROM t").Tables(0).Rows.Count)
            Assert.Equal(ConnectionState.Closed, db.GetConnection.State)
        End Sub

        ''' <summary>A reader keeps the connection open until the caller closes the reader.</summary>
        <Fact>
        Public Sub ReaderClosesConnectionWhenClosed()
            Dim db = NewDatabase()
            ' "SELECT 7" needs no table; unlike the other calls, the reader's connection stays
            ' open while the reader is live.
            Dim reader = db.ExecuteReader2("SELECT 7", Nothing)
            Assert.Equal(ConnectionState.Open, db.GetConnection.State)
            Assert.True(reader.Read())
            ' SQLite hands back integer literals as 64-bit values, hence GetInt64 and 7L.
            Assert.Equal(7L, reader.GetInt64(0))
            reader.Close()
            ' Closing the reader is what closes the connection.
            Assert.Equal(ConnectionState.Closed, db.GetConnection.State)
        End Sub

        ''' <summary>Statements run in one transaction keep its connection open, so all are committed.</summary>
        <Fact>
        Public Sub TransactionSpansSeveralStatements()
            Dim db = NewDatabase()
            db.ExecuteNonQuery2("CREATE TABLE t (n INTEGER)", Nothing)
            ' The connection must be open before BeginTransaction can be called on it.
            db.OpenConnection()
            Dim tran = db.GetConnection.BeginTransaction()
            db.ExecuteNonQueryInTransaction("INSERT INTO t VALUES (1)", Nothing, tran)
            ' The scalar variant is used for an insert here; only the row it adds matters.
            db.ExecuteScalarInTransaction("INSERT INTO t VALUES (2)", Nothing, tran)
            ' The select runs in the same uncommitted transaction, so it already sees both rows.
            Assert.Equal(2, db.ExecuteDataSetInTransaction("SELECT n FROM t", Nothing, tran).Tables(0).Rows.Count)
            tran.Commit()
            db.CloseIfOpen()
            ' A fresh command after CloseIfOpen still counts 2, which proves the commit; COUNT(*)
            ' comes back as a 64-bit integer.
            Assert.Equal(2L, CLng(db.ExecuteScalar2("SELECT COUNT(*) FROM t", Nothing)))
        End Sub

        ''' <summary>A size is set only when positive; an input parameter carries its value.</summary>
        <Fact>
        Public Sub CreateInputParameterAppliesSizeAndValue()
            Dim db = NewDatabase()
            Dim sized = db.CreateInputParameter("@a", DbType.String, 8, "x")
            Assert.Equal(8, sized.Size)
            Assert.Equal(ParameterDirection.Input, sized.Direction)
            Assert.Equal("x", sized.Value)
            ' With a size of 0, Size stays at its default of 0.
            Assert.Equal(0, db.CreateInputParameter("@b", DbType.Int32, 0, 1).Size)
        End Sub

        ''' <summary>A connection that cannot open surfaces as a DataException carrying the cause.</summary>
        <Fact>
        Public Sub OpenFailureIsWrappedInDataException()
            Dim db As New SqliteDatabase("not a connection string")
            ' The open failure is wrapped, and InnerException keeps the provider's original error.
            Dim ex = Assert.Throws(Of DataException)(Sub() db.ExecuteScalar2("SELECT 1", Nothing))
            Assert.NotNull(ex.InnerException)
        End Sub

        ''' <summary>Faulty SQL reaches the caller as the provider's error.</summary>
        <Fact>
        Public Sub BadSqlThrows()
            Dim db = NewDatabase()
            ' Unlike an open failure, an SQL error is not wrapped: a missing table surfaces as
            ' SQLiteException itself.
            Assert.Throws(Of SQLiteException)(Function() db.ExecuteNonQuery2("INSERT INTO missing VALUES (1)", Nothing))
        End Sub
    End Class
End Namespace
