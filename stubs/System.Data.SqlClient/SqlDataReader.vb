' Stand-in for SQL Server: the rows of a query, read from SQLite and typed as SQL Server types them
' (by each column's declared T-SQL type: int, smallint, bit, datetime, varchar, ...).
Imports System.Collections
Imports System.Data
Imports System.Data.Common
Imports System.Data.SqlTypes
Imports System.IO
Imports System.Xml
Imports Microsoft.Data.Sqlite

''' <summary>
''' Every typed value goes through GetDataTypeName, then GetFieldType, then GetValue, so a type name
''' missing from GetFieldType's list comes back as a String.
''' </summary>
Public NotInheritable Class SqlDataReader
    Inherits DbDataReader

    Private ReadOnly _rdr As SqliteDataReader
    Private ReadOnly _cmd As SqliteCommand

    Friend Sub New(rdr As SqliteDataReader, cmd As SqliteCommand)
        _rdr = rdr
        _cmd = cmd
    End Sub

#Region " Reading "

    Public Overrides Function Read() As Boolean
        Try
            Return _rdr.Read()
        Catch ex As SqliteException
            Throw SqlException.FromSqlite(ex)
        End Try
    End Function

    Public Overrides Function NextResult() As Boolean
        Try
            Return _rdr.NextResult()
        Catch ex As SqliteException
            Throw SqlException.FromSqlite(ex)
        End Try
    End Function

    Public Overrides Sub Close()
        _rdr.Close()
        _cmd.Dispose()
    End Sub

    Protected Overrides Sub Dispose(disposing As Boolean)
        If disposing Then Close()
        MyBase.Dispose(disposing)
    End Sub

    Public Overrides ReadOnly Property IsClosed As Boolean
        Get
            Return _rdr.IsClosed
        End Get
    End Property

    Public Overrides ReadOnly Property HasRows As Boolean
        Get
            Return _rdr.HasRows
        End Get
    End Property

    Public Overrides ReadOnly Property FieldCount As Integer
        Get
            Return _rdr.FieldCount
        End Get
    End Property

    Public Overrides ReadOnly Property Depth As Integer
        Get
            Return 0
        End Get
    End Property

    Public Overrides ReadOnly Property RecordsAffected As Integer
        Get
            Return _rdr.RecordsAffected
        End Get
    End Property

    Public Overrides Function GetEnumerator() As IEnumerator
        Return New DbEnumerator(Me)
    End Function

#End Region

#Region " Columns "

    Public Overrides Function GetName(ordinal As Integer) As String
        Return _rdr.GetName(ordinal)
    End Function

    ''' <summary>The first column of that name, as SQL Server gives it when a join repeats a name (SQLite gives the last).</summary>
    Public Overrides Function GetOrdinal(name As String) As Integer
        For Each cmp As StringComparison In {StringComparison.Ordinal, StringComparison.OrdinalIgnoreCase}
            For i As Integer = 0 To _rdr.FieldCount - 1
                If String.Equals(_rdr.GetName(i), name, cmp) Then Return i
            Next
        Next
        Return _rdr.GetOrdinal(name)
    End Function

    ''' <summary>The column's T-SQL type name; an expression gets the SQL Server type of its value.</summary>
    Public Overrides Function GetDataTypeName(ordinal As Integer) As String
        Dim n As String = _rdr.GetDataTypeName(ordinal)
        Dim p As Integer = n.IndexOf("("c)
        If p > 0 Then n = n.Substring(0, p)
        Select Case n.Trim
            ' An expression column that SQLite reports as INTEGER, such as COUNT(*), comes back as
            ' Long here, where SQL Server gives Integer.
            Case "INTEGER" : Return "bigint"
            Case "REAL" : Return "float"
            Case "TEXT", "" : Return "varchar"
            Case "BLOB" : Return If(_rdr.IsDBNull(ordinal), "varchar", "varbinary")
            Case Else : Return n.Trim.ToLowerInvariant
        End Select
    End Function

    Public Overrides Function GetFieldType(ordinal As Integer) As Type
        Select Case GetDataTypeName(ordinal)
            Case "int" : Return GetType(Integer)
            Case "smallint" : Return GetType(Short)
            Case "tinyint" : Return GetType(Byte)
            Case "bigint" : Return GetType(Long)
            Case "bit" : Return GetType(Boolean)
            Case "datetime", "smalldatetime", "date", "datetime2" : Return GetType(Date)
            Case "float" : Return GetType(Double)
            Case "real" : Return GetType(Single)
            Case "decimal", "numeric", "money", "smallmoney", "dec" : Return GetType(Decimal)
            Case "binary", "varbinary", "image" : Return GetType(Byte())
            ' uniqueidentifier, time and datetimeoffset columns fall here and come back as
            ' strings, where SqlClient gives Guid, TimeSpan and DateTimeOffset.
            Case Else : Return GetType(String)
        End Select
    End Function

#End Region

#Region " Values "

    Public Overrides Function IsDBNull(ordinal As Integer) As Boolean
        Return _rdr.IsDBNull(ordinal)
    End Function

    Public Overrides Function GetValue(ordinal As Integer) As Object
        If _rdr.IsDBNull(ordinal) Then Return DBNull.Value
        Dim t As Type = GetFieldType(ordinal)
        If t Is GetType(Integer) Then Return GetInt32(ordinal)
        If t Is GetType(Short) Then Return GetInt16(ordinal)
        If t Is GetType(Byte) Then Return GetByte(ordinal)
        If t Is GetType(Long) Then Return GetInt64(ordinal)
        If t Is GetType(Boolean) Then Return GetBoolean(ordinal)
        If t Is GetType(Date) Then Return GetDateTime(ordinal)
        If t Is GetType(Double) Then Return GetDouble(ordinal)
        If t Is GetType(Single) Then Return GetFloat(ordinal)
        If t Is GetType(Decimal) Then Return GetDecimal(ordinal)
        If t Is GetType(Byte()) Then Return _rdr.GetFieldValue(Of Byte())(ordinal)
        Return GetString(ordinal)
    End Function

    Public Overrides Function GetValues(values() As Object) As Integer
        Dim n As Integer = Math.Min(values.Length, FieldCount)
        For i As Integer = 0 To n - 1 : values(i) = GetValue(i) : Next
        Return n
    End Function

    Default Public Overrides ReadOnly Property Item(ordinal As Integer) As Object
        Get
            Return GetValue(ordinal)
        End Get
    End Property

    Default Public Overrides ReadOnly Property Item(name As String) As Object
        Get
            Return GetValue(GetOrdinal(name))
        End Get
    End Property

    Public Overrides Function GetBoolean(ordinal As Integer) As Boolean
        Return _rdr.GetBoolean(ordinal)
    End Function

    Public Overrides Function GetByte(ordinal As Integer) As Byte
        Return _rdr.GetByte(ordinal)
    End Function

    Public Overrides Function GetBytes(ordinal As Integer, dataOffset As Long, buffer() As Byte, bufferOffset As Integer, length As Integer) As Long
        Return _rdr.GetBytes(ordinal, dataOffset, buffer, bufferOffset, length)
    End Function

    ''' <summary>
    ''' Passed on to SQLite here, where SqlClient's GetChar throws NotSupportedException.
    ''' </summary>
    Public Overrides Function GetChar(ordinal As Integer) As Char
        Return _rdr.GetChar(ordinal)
    End Function

    Public Overrides Function GetChars(ordinal As Integer, dataOffset As Long, buffer() As Char, bufferOffset As Integer, length As Integer) As Long
        Return _rdr.GetChars(ordinal, dataOffset, buffer, bufferOffset, length)
    End Function

    ''' <summary>SQL Server keeps a blank date as 1900/01/01.</summary>
    Public Overrides Function GetDateTime(ordinal As Integer) As Date
        Dim d As Date? = TSql.ParseDate(_rdr.GetValue(ordinal))
        If Not d.HasValue Then Throw New InvalidCastException("Not a date: " & _rdr.GetValue(ordinal).ToString)
        Return d.Value
    End Function

    Public Overrides Function GetDecimal(ordinal As Integer) As Decimal
        Return _rdr.GetDecimal(ordinal)
    End Function

    Public Overrides Function GetDouble(ordinal As Integer) As Double
        Return _rdr.GetDouble(ordinal)
    End Function

    Public Overrides Function GetFloat(ordinal As Integer) As Single
        Return _rdr.GetFloat(ordinal)
    End Function

    Public Overrides Function GetGuid(ordinal As Integer) As Guid
        Return _rdr.GetGuid(ordinal)
    End Function

    Public Overrides Function GetInt16(ordinal As Integer) As Short
        Return _rdr.GetInt16(ordinal)
    End Function

    Public Overrides Function GetInt32(ordinal As Integer) As Integer
        Return _rdr.GetInt32(ordinal)
    End Function

    Public Overrides Function GetInt64(ordinal As Integer) As Long
        Return _rdr.GetInt64(ordinal)
    End Function

    Public Overrides Function GetString(ordinal As Integer) As String
        Return _rdr.GetString(ordinal)
    End Function

#End Region

#Region " SqlTypes values "

    Public Function GetSqlString(i As Integer) As SqlString
        Return If(IsDBNull(i), SqlString.Null, New SqlString(GetString(i)))
    End Function

    Public Function GetSqlInt16(i As Integer) As SqlInt16
        Return If(IsDBNull(i), SqlInt16.Null, New SqlInt16(GetInt16(i)))
    End Function

    Public Function GetSqlInt32(i As Integer) As SqlInt32
        Return If(IsDBNull(i), SqlInt32.Null, New SqlInt32(GetInt32(i)))
    End Function

    Public Function GetSqlInt64(i As Integer) As SqlInt64
        Return If(IsDBNull(i), SqlInt64.Null, New SqlInt64(GetInt64(i)))
    End Function

    Public Function GetSqlBoolean(i As Integer) As SqlBoolean
        Return If(IsDBNull(i), SqlBoolean.Null, New SqlBoolean(GetBoolean(i)))
    End Function

    Public Function GetSqlByte(i As Integer) As SqlByte
        Return If(IsDBNull(i), SqlByte.Null, New SqlByte(GetByte(i)))
    End Function

    Public Function GetSqlDateTime(i As Integer) As SqlDateTime
        Return If(IsDBNull(i), SqlDateTime.Null, New SqlDateTime(GetDateTime(i)))
    End Function

    Public Function GetSqlDouble(i As Integer) As SqlDouble
        Return If(IsDBNull(i), SqlDouble.Null, New SqlDouble(GetDouble(i)))
    End Function

    Public Function GetSqlSingle(i As Integer) As SqlSingle
        Return If(IsDBNull(i), SqlSingle.Null, New SqlSingle(GetFloat(i)))
    End Function

    Public Function GetSqlMoney(i As Integer) As SqlMoney
        Return If(IsDBNull(i), SqlMoney.Null, New SqlMoney(GetDecimal(i)))
    End Function

    Public Function GetSqlDecimal(i As Integer) As SqlDecimal
        Return If(IsDBNull(i), SqlDecimal.Null, New SqlDecimal(GetDecimal(i)))
    End Function

    Public Function GetSqlBinary(i As Integer) As SqlBinary
        Return If(IsDBNull(i), SqlBinary.Null, New SqlBinary(_rdr.GetFieldValue(Of Byte())(i)))
    End Function

    Public Function GetSqlGuid(i As Integer) As SqlGuid
        Return If(IsDBNull(i), SqlGuid.Null, New SqlGuid(GetGuid(i)))
    End Function

    Public Function GetSqlXml(i As Integer) As SqlXml
        Return If(IsDBNull(i), SqlXml.Null, New SqlXml(XmlReader.Create(New StringReader(GetString(i)))))
    End Function

    ''' <summary>
    ''' Gives the same CLR value or DBNull as GetValue, where SqlClient gives SqlTypes values such
    ''' as SqlInt32, and their Null for a null column.
    ''' </summary>
    Public Function GetSqlValue(i As Integer) As Object
        Return GetValue(i)
    End Function

#End Region

End Class
