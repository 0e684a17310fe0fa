' Stand-in for SQL Server: the error that SQL Server reports, with the error Number the program tests
' (2627/2601 duplicate key, 4060 database not found, -2 timeout, ...), made from SQLite's errors.
Imports System.Data.Common
Imports Microsoft.Data.Sqlite

Public NotInheritable Class SqlException
    Inherits DbException

    Private ReadOnly _number As Integer

    Friend Sub New(message As String, number As Integer, inner As Exception)
        MyBase.New(message, inner)
        _number = number
        HResult = -2146232060
    End Sub

    Public ReadOnly Property Number As Integer
        Get
            Return _number
        End Get
    End Property

    ''' <summary>SQL Server's error number for a SQLite error.</summary>
    Friend Shared Function FromSqlite(ex As SqliteException) As SqlException
        Dim num As Integer
        Select Case ex.SqliteExtendedErrorCode
            Case 1555 : num = 2627  ' PRIMARY KEY
            Case 2067 : num = 2601  ' UNIQUE index
            Case 1299 : num = 515   ' NOT NULL
            Case 787, 275 : num = 547 ' FOREIGN KEY, CHECK
            Case Else
                Select Case ex.SqliteErrorCode
                    Case 5, 6 : num = -2  ' busy, locked: the wait timed out
                    Case Else
                        If ex.Message.Contains("no such table") Then
                            num = 208
                        ElseIf ex.Message.Contains("no such column") Then
                            num = 207
                        ElseIf ex.Message.Contains("syntax error") Then
                            num = 102
                        Else
                            num = 50000
                        End If
                End Select
        End Select
        Return New SqlException(ex.Message, num, ex)
    End Function
End Class
