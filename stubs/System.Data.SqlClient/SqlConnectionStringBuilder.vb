' Stand-in for SQL Server: builds SQL Server connection strings with SQL Server's key names.
Imports System.Data.Common

''' <summary>
''' Stores each value under one fixed key name, and reading a value casts the raw text with VB
''' conversions.
''' </summary>
Public NotInheritable Class SqlConnectionStringBuilder
    Inherits DbConnectionStringBuilder

    Public Sub New()
    End Sub

    Public Sub New(connectionString As String)
        Me.ConnectionString = connectionString
    End Sub

    ''' <summary>
    ''' Keys are looked up only by the exact name given, with no synonyms. A string written as
    ''' "Server=x;Database=y" leaves DataSource and InitialCatalog empty, where SqlClient maps them.
    ''' </summary>
    Private Function Setting(key As String, dflt As Object) As Object
        Dim v As Object = Nothing
        Return If(TryGetValue(key, v), v, dflt)
    End Function

    Public Property ApplicationName As String
        Get
            Return CStr(Setting("Application Name", ""))
        End Get
        Set(value As String)
            Me("Application Name") = value
        End Set
    End Property

    Public Property DataSource As String
        Get
            Return CStr(Setting("Data Source", ""))
        End Get
        Set(value As String)
            Me("Data Source") = value
        End Set
    End Property

    Public Property InitialCatalog As String
        Get
            Return CStr(Setting("Initial Catalog", ""))
        End Get
        Set(value As String)
            Me("Initial Catalog") = value
        End Set
    End Property

    Public Property UserID As String
        Get
            Return CStr(Setting("User ID", ""))
        End Get
        Set(value As String)
            Me("User ID") = value
        End Set
    End Property

    Public Property Password As String
        Get
            Return CStr(Setting("Password", ""))
        End Get
        Set(value As String)
            Me("Password") = value
        End Set
    End Property

    Public Property PacketSize As Integer
        Get
            Return CInt(Setting("Packet Size", 8000))
        End Get
        Set(value As Integer)
            If value < 512 OrElse value > 32768 Then Throw New ArgumentException("Invalid 'Packet Size'. The value must be an integer >= 512 and <= 32768.")
            Me("Packet Size") = value
        End Set
    End Property

    Public Property ConnectTimeout As Integer
        Get
            Return CInt(Setting("Connect Timeout", 15))
        End Get
        Set(value As Integer)
            If value < 0 Then Throw New ArgumentException("Invalid value for key 'Connect Timeout'.")
            Me("Connect Timeout") = value
        End Set
    End Property

    Public Property Encrypt As Boolean
        Get
            Return CBool(Setting("Encrypt", False))
        End Get
        Set(value As Boolean)
            Me("Encrypt") = value
        End Set
    End Property

    Public Property IntegratedSecurity As Boolean
        Get
            ' CBool of the stored text is used here, so "Integrated Security=SSPI" throws
            ' InvalidCastException, where SqlClient reads it as True.
            Return CBool(Setting("Integrated Security", False))
        End Get
        Set(value As Boolean)
            Me("Integrated Security") = value
        End Set
    End Property

    Public Property PersistSecurityInfo As Boolean
        Get
            Return CBool(Setting("Persist Security Info", False))
        End Get
        Set(value As Boolean)
            Me("Persist Security Info") = value
        End Set
    End Property

    Public Property Enlist As Boolean
        Get
            Return CBool(Setting("Enlist", True))
        End Get
        Set(value As Boolean)
            Me("Enlist") = value
        End Set
    End Property

    Public Property Pooling As Boolean
        Get
            Return CBool(Setting("Pooling", True))
        End Get
        Set(value As Boolean)
            Me("Pooling") = value
        End Set
    End Property
End Class
