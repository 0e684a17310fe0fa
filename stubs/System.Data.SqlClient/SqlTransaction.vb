' Stand-in for SQL Server: a transaction, held by the SQLite connection beneath.
Imports System.Data
Imports System.Data.Common
Imports Microsoft.Data.Sqlite

Public NotInheritable Class SqlTransaction
    Inherits DbTransaction

    Private ReadOnly _conn As SqlConnection
    Friend ReadOnly Inner As SqliteTransaction

    Friend Sub New(conn As SqlConnection, inner As SqliteTransaction)
        _conn = conn
        Me.Inner = inner
    End Sub

    Public Overrides Sub Commit()
        Inner.Commit()
    End Sub

    Public Overrides Sub Rollback()
        Inner.Rollback()
    End Sub

    Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
        Get
            Return Inner.IsolationLevel
        End Get
    End Property

    ''' <summary>
    ''' Stays set after Commit or Rollback, while SqlClient's Connection then gives null.
    ''' </summary>
    Protected Overrides ReadOnly Property DbConnection As DbConnection
        Get
            Return _conn
        End Get
    End Property

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then Inner.Dispose()
        MyBase.Dispose(disposing)
    End Sub
End Class
