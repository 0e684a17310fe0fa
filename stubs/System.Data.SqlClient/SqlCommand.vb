' Stand-in for SQL Server: a command whose T-SQL runs on SQLite once TSql has turned it into SQLite;
' database upkeep (BACKUP, RESTORE, detach, attach) runs through TSql.RunUpkeep.
Imports System.Data
Imports System.Data.Common
Imports Microsoft.Data.Sqlite

''' <summary>
''' Every execution goes through Build, which translates the text with TSql.ToSqlite and passes each
''' parameter's name and SqliteValue only. CommandType is never read, so a procedure name runs as
''' plain SQL, and output parameters are never filled, unlike SqlClient.
''' </summary>
Public NotInheritable Class SqlCommand
    Inherits DbCommand

    Private _text As String = ""
    Private _type As CommandType = CommandType.Text
    Private _timeout As Integer = 30
    Private _conn As SqlConnection
    Private _trans As SqlTransaction
    Private ReadOnly _params As New SqlParameterCollection

    Public Sub New()
    End Sub

    Public Sub New(cmdText As String)
        _text = cmdText
    End Sub

    Public Sub New(cmdText As String, connection As SqlConnection)
        _text = cmdText
        _conn = connection
    End Sub

    Public Sub New(cmdText As String, connection As SqlConnection, transaction As SqlTransaction)
        _text = cmdText
        _conn = connection
        _trans = transaction
    End Sub

    Public Overrides Property CommandText As String
        Get
            Return _text
        End Get
        Set(value As String)
            _text = If(value, "")
        End Set
    End Property

    Public Overrides Property CommandTimeout As Integer
        Get
            Return _timeout
        End Get
        Set(value As Integer)
            _timeout = value
        End Set
    End Property

    Public Overrides Property CommandType As CommandType
        Get
            Return _type
        End Get
        Set(value As CommandType)
            _type = value
        End Set
    End Property

    Public Shadows Property Connection As SqlConnection
        Get
            Return _conn
        End Get
        Set(value As SqlConnection)
            _conn = value
        End Set
    End Property

    Public Shadows Property Transaction As SqlTransaction
        Get
            Return _trans
        End Get
        Set(value As SqlTransaction)
            _trans = value
        End Set
    End Property

    Public Shadows ReadOnly Property Parameters As SqlParameterCollection
        Get
            Return _params
        End Get
    End Property

    Protected Overrides Property DbConnection As DbConnection
        Get
            Return _conn
        End Get
        Set(value As DbConnection)
            _conn = CType(value, SqlConnection)
        End Set
    End Property

    Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
        Get
            Return _params
        End Get
    End Property

    Protected Overrides Property DbTransaction As DbTransaction
        Get
            Return _trans
        End Get
        Set(value As DbTransaction)
            _trans = CType(value, SqlTransaction)
        End Set
    End Property

    Public Overrides Property DesignTimeVisible As Boolean

    Public Overrides Property UpdatedRowSource As UpdateRowSource

    ''' <summary>
    ''' Does nothing here, where SqlClient tries to stop the running command.
    ''' </summary>
    Public Overrides Sub Cancel()
    End Sub

    ''' <summary>
    ''' Does nothing here, where SqlClient prepares the statement on the server.
    ''' </summary>
    Public Overrides Sub Prepare()
    End Sub

    Protected Overrides Function CreateDbParameter() As DbParameter
        Return New SqlParameter()
    End Function

    ''' <summary>The SQLite command for this T-SQL, on the open connection.</summary>
    Private Function Build() As SqliteCommand
        If _conn Is Nothing OrElse _conn.State <> ConnectionState.Open Then
            Throw New InvalidOperationException("The command requires an open and available Connection.")
        End If
        Dim cmd As SqliteCommand = _conn.Inner.CreateCommand()
        cmd.CommandText = TSql.ToSqlite(_text, _conn.Folder)
        cmd.CommandTimeout = _timeout
        ' Nothing checks for a transaction open on the connection when Transaction is unset;
        ' SqlClient throws in that case.
        If _trans IsNot Nothing Then cmd.Transaction = _trans.Inner
        For Each p As SqlParameter In _params
            cmd.Parameters.AddWithValue(p.ParameterName, p.SqliteValue)
        Next
        Return cmd
    End Function

    Public Overrides Function ExecuteNonQuery() As Integer
        If TSql.IsUpkeep(_text) AndAlso _conn IsNot Nothing AndAlso _conn.State = ConnectionState.Open Then
            ' Back-up, restore, detach and attach work on the database files.
            Try
                Return TSql.RunUpkeep(_text, _conn, _params.Cast(Of SqlParameter).ToDictionary(
                                      Function(p) p.ParameterName, Function(p) p.SqliteValue, StringComparer.OrdinalIgnoreCase))
            Catch ex As SqliteException
                Throw SqlException.FromSqlite(ex)
            End Try
        End If
        Using cmd As SqliteCommand = Build()
            Try
                Return cmd.ExecuteNonQuery()
            Catch ex As SqliteException
                Throw SqlException.FromSqlite(ex)
            End Try
        End Using
    End Function

    Public Overrides Function ExecuteScalar() As Object
        Using rdr As SqlDataReader = ExecuteReader()
            If rdr.Read() AndAlso rdr.FieldCount > 0 Then Return rdr.GetValue(0)
            Return Nothing
        End Using
    End Function

    Public Shadows Function ExecuteReader() As SqlDataReader
        Return ExecuteReader(CommandBehavior.Default)
    End Function

    Public Shadows Function ExecuteReader(behavior As CommandBehavior) As SqlDataReader
        Dim cmd As SqliteCommand = Build()
        Try
            Return New SqlDataReader(cmd.ExecuteReader(behavior), cmd)
        Catch ex As SqliteException
            cmd.Dispose()
            Throw SqlException.FromSqlite(ex)
        End Try
    End Function

    Protected Overrides Function ExecuteDbDataReader(behavior As CommandBehavior) As DbDataReader
        Return ExecuteReader(behavior)
    End Function
End Class
