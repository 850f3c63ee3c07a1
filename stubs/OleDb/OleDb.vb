' Stand-in for System.Data.OleDb (JET) on non-Windows: the JET file named by Data Source is a SQLite file.
Namespace Global.System.Data.OleDb
    Public Class OleDbConnection
        Implements IDbConnection
        Friend ReadOnly Db As New Mono.Data.Sqlite.SqliteConnection
        Private Cs As String = ""

        ' "Provider=...;Data Source=<file>;..." -> the SQLite file; JET fails on a missing file, so does this.
        Public Property ConnectionString As String Implements IDbConnection.ConnectionString
            Get
                Return Cs
            End Get
            Set(value As String)
                Dim b As New Common.DbConnectionStringBuilder With {.ConnectionString = value}
                ' Only Data Source is read; Provider and every other key are ignored, unlike
                ' OleDbConnection, which refuses a connection string without Provider. Backslashes
                ' become the platform's separator, so a path such as daten\wws.mdb opens
                ' daten/wws.mdb here.
                Db.ConnectionString = "Data Source=" & CStr(b("Data Source")).Replace("\"c, IO.Path.DirectorySeparatorChar) & ";FailIfMissing=True"
                Cs = value
            End Set
        End Property
        Public ReadOnly Property State As ConnectionState Implements IDbConnection.State
            Get
                Return Db.State
            End Get
        End Property
        Public Sub Open() Implements IDbConnection.Open
            Db.Open()
        End Sub
        Public Sub Close() Implements IDbConnection.Close
            Db.Close()
        End Sub
        Private ReadOnly Property ConnectionTimeout As Integer Implements IDbConnection.ConnectionTimeout
            Get
                Return Db.ConnectionTimeout
            End Get
        End Property
        Private ReadOnly Property Database As String Implements IDbConnection.Database
            Get
                Return Db.Database
            End Get
        End Property
        Private Function BeginTransaction() As IDbTransaction Implements IDbConnection.BeginTransaction
            Return Db.BeginTransaction()
        End Function
        Private Function BeginTransaction(il As IsolationLevel) As IDbTransaction Implements IDbConnection.BeginTransaction
            Return Db.BeginTransaction(il)
        End Function
        Private Sub ChangeDatabase(name As String) Implements IDbConnection.ChangeDatabase
            Db.ChangeDatabase(name)
        End Sub
        Private Function CreateCommand() As IDbCommand Implements IDbConnection.CreateCommand
            Return Db.CreateCommand()
        End Function
        Public Sub Dispose() Implements IDisposable.Dispose
            Db.Dispose()
        End Sub
    End Class

    Public Class OleDbCommand
        Public Property CommandText As String
        Public Property Connection As OleDbConnection

        Public Sub New(Optional query As String = "", Optional conn As OleDbConnection = Nothing)
            CommandText = query
            Connection = conn
        End Sub
        Public Function ExecuteNonQuery() As Integer
            ' Unlike OleDbCommand, the text first goes through ToSqlite, so ISNULL( is run as
            ' SQLite's IFNULL(.
            Using c As New Mono.Data.Sqlite.SqliteCommand(ToSqlite(CommandText), Connection.Db)
                Return c.ExecuteNonQuery()
            End Using
        End Function
    End Class

    Public Class OleDbDataAdapter
        Private ReadOnly Cmd As OleDbCommand

        Public Sub New(selectCommand As OleDbCommand)
            Cmd = selectCommand
        End Sub
        ' Like DbDataAdapter.Fill: opens a closed connection itself and closes it again.
        Public Function Fill(dt As DataTable) As Integer
            Using a As New Mono.Data.Sqlite.SqliteDataAdapter(ToSqlite(Cmd.CommandText), Cmd.Connection.Db)
                Return a.Fill(dt)
            End Using
        End Function
    End Class
End Namespace
