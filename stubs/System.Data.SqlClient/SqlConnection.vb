' Stand-in for SQL Server: a connection to a SQLite database file. The connection string's database
' (Initial Catalog or Database) names the file <catalog>.db; it lies in the folder that Data Source
' names when that folder exists, else in the working directory. A database file that does not exist
' is made from Schema.sql (the T-SQL script beside the program, turned into SQLite); catalog "master"
' is an empty database in memory, where sp_databases lists the database files. A database detached
' by sp_detach_db is not opened until it is attached again. Any login is accepted.
Imports System.Data
Imports System.Data.Common
Imports System.IO
Imports Microsoft.Data.Sqlite

Public NotInheritable Class SqlConnection
    Inherits DbConnection

    Private _connStr As String = ""
    Friend Inner As SqliteConnection
    Private Shared ReadOnly Creating As New Object

    Public Sub New()
    End Sub

    Public Sub New(connectionString As String)
        _connStr = connectionString
    End Sub

    Public Overrides Property ConnectionString As String
        Get
            Return _connStr
        End Get
        Set(value As String)
            _connStr = If(value, "")
        End Set
    End Property

    Private Function Setting(ParamArray keys As String()) As String
        Dim b As New DbConnectionStringBuilder With {.ConnectionString = _connStr}
        Dim v As Object = Nothing
        For Each k As String In keys
            If b.TryGetValue(k, v) Then Return CStr(v).Trim
        Next
        Return ""
    End Function

    Public Overrides ReadOnly Property Database As String
        Get
            Return Setting("Initial Catalog", "Database")
        End Get
    End Property

    Public Overrides ReadOnly Property DataSource As String
        Get
            Return Setting("Data Source", "Server", "Address", "Addr")
        End Get
    End Property

    ''' <summary>The folder of the database files.</summary>
    Friend ReadOnly Property Folder As String
        Get
            Dim ds As String = DataSource
            Return If(ds.Length > 0 AndAlso Directory.Exists(ds), ds, Environment.CurrentDirectory)
        End Get
    End Property

    Public Overrides ReadOnly Property ServerVersion As String
        Get
            Return "16.00.0000"
        End Get
    End Property

    Public Overrides ReadOnly Property State As ConnectionState
        Get
            Return If(Inner Is Nothing, ConnectionState.Closed, Inner.State)
        End Get
    End Property

    Public Overrides Sub ChangeDatabase(databaseName As String)
        Throw New NotSupportedException("ChangeDatabase")
    End Sub

    Public Overrides Sub Open()
        Dim catalog As String = Database
        Dim isMaster As Boolean = catalog.Length = 0 OrElse catalog.Equals("master", StringComparison.OrdinalIgnoreCase)
        Dim csb As New SqliteConnectionStringBuilder With {.DataSource = ":memory:"}
        If Not isMaster Then
            csb.DataSource = Path.Combine(Folder, catalog & ".db")
            csb.Cache = SqliteCacheMode.Shared
            csb.Mode = SqliteOpenMode.ReadWrite
            If TSql.Detached.Contains(Path.GetFullPath(csb.DataSource)) Then
                Throw New SqlException("Cannot open database """ & catalog & """ requested by the login. The login failed.", 4060, Nothing)
            End If
            SyncLock Creating
                If Not File.Exists(csb.DataSource) Then CreateDatabase(csb.DataSource, catalog)
            End SyncLock
        End If
        If Inner IsNot Nothing Then Inner.Dispose()
        Inner = New SqliteConnection(csb.ToString)
        Try
            Inner.Open()
            TSql.AddFunctions(Inner)
            ' SQL Server's (NOLOCK) reads see what other connections have not committed yet.
            If Not isMaster Then
                Using cmd As SqliteCommand = Inner.CreateCommand()
                    cmd.CommandText = "PRAGMA read_uncommitted = 1"
                    cmd.ExecuteNonQuery()
                End Using
            End If
        Catch ex As SqliteException
            Throw SqlException.FromSqlite(ex)
        End Try
    End Sub

    ''' <summary>Makes a new database file from Schema.sql.</summary>
    Private Sub CreateDatabase(file As String, catalog As String)
        Dim script As String = Path.Combine(AppContext.BaseDirectory, "Schema.sql")
        If Not IO.File.Exists(script) Then
            Throw New SqlException("Cannot open database """ & catalog & """ requested by the login. The login failed.", 4060, Nothing)
        End If
        Dim tmp As String = file & ".new"
        IO.File.Delete(tmp)
        Using conn As New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = tmp, .Pooling = False}.ToString)
            conn.Open()
            TSql.AddFunctions(conn)
            Using tx As SqliteTransaction = conn.BeginTransaction(), cmd As SqliteCommand = conn.CreateCommand()
                cmd.Transaction = tx
                cmd.CommandText = TSql.ToSqlite(IO.File.ReadAllText(script), Folder)
                cmd.ExecuteNonQuery()
                tx.Commit()
            End Using
        End Using
        IO.File.Move(tmp, file)
    End Sub

    Public Overrides Sub Close()
        If Inner IsNot Nothing Then Inner.Close()
    End Sub

    Public Shared Sub ClearAllPools()
        SqliteConnection.ClearAllPools()
    End Sub

    Public Shadows Function BeginTransaction() As SqlTransaction
        Return New SqlTransaction(Me, Inner.BeginTransaction())
    End Function

    Public Shadows Function BeginTransaction(transactionName As String) As SqlTransaction
        Return New SqlTransaction(Me, Inner.BeginTransaction())
    End Function

    Protected Overrides Function BeginDbTransaction(isolationLevel As IsolationLevel) As DbTransaction
        Return New SqlTransaction(Me, Inner.BeginTransaction())
    End Function

    Protected Overrides Function CreateDbCommand() As DbCommand
        Return New SqlCommand("", Me)
    End Function

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing AndAlso Inner IsNot Nothing Then Inner.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
