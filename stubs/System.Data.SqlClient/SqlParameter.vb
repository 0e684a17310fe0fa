' Stand-in for SQL Server: a command parameter, handed to SQLite as its value.
Imports System.Data
Imports System.Data.Common

''' <summary>
''' SqlDbType and DbType are separate here and never update each other, and ResetDbType always sets
''' String, where SqlClient infers the type.
''' </summary>
Public NotInheritable Class SqlParameter
    Inherits DbParameter

    Private _name As String = ""
    Private _value As Object

    Public Sub New()
    End Sub

    Public Sub New(parameterName As String, dbType As SqlDbType, size As Integer)
        _name = parameterName
        Me.SqlDbType = dbType
        Me.Size = size
    End Sub

    Public Property SqlDbType As SqlDbType

    Public Overrides Property DbType As DbType
    Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
    Public Overrides Property IsNullable As Boolean
    Public Overrides Property Size As Integer
    Public Overrides Property SourceColumn As String = ""
    Public Overrides Property SourceColumnNullMapping As Boolean

    Public Overrides Property ParameterName As String
        Get
            Return _name
        End Get
        Set(value As String)
            _name = If(value, "")
        End Set
    End Property

    Public Overrides Property Value As Object
        Get
            Return _value
        End Get
        Set(value As Object)
            _value = value
        End Set
    End Property

    Public Overrides Sub ResetDbType()
        DbType = DbType.String
    End Sub

    ''' <summary>The value as the database keeps it: dates as the program writes them.</summary>
    Friend ReadOnly Property SqliteValue As Object
        Get
            If _value Is Nothing Then Return DBNull.Value
            If TypeOf _value Is Date Then Return TSql.DateText(CDate(_value))
            Return _value
        End Get
    End Property
End Class
