' Stand-in for SQL Server: the parameters of a command.
Imports System.Collections
Imports System.Data
Imports System.Data.Common

''' <summary>
''' A plain list of parameters, where names are matched ignoring case by IndexOf and by every
''' name-based member built on it.
''' </summary>
Public NotInheritable Class SqlParameterCollection
    Inherits DbParameterCollection

    Private ReadOnly _items As New List(Of SqlParameter)

    Friend Sub New()
    End Sub

    Public Overloads Function Add(parameterName As String, sqlDbType As SqlDbType) As SqlParameter
        Return Add(parameterName, sqlDbType, 0)
    End Function

    Public Overloads Function Add(parameterName As String, sqlDbType As SqlDbType, size As Integer) As SqlParameter
        Dim p As New SqlParameter(parameterName, sqlDbType, size)
        _items.Add(p)
        Return p
    End Function

    Public Function AddWithValue(parameterName As String, value As Object) As SqlParameter
        ' Always sets SqlDbType.Variant here, where SqlClient infers it from the value.
        Dim p As New SqlParameter(parameterName, SqlDbType.Variant, 0) With {.Value = value}
        _items.Add(p)
        Return p
    End Function

    Public Overrides ReadOnly Property Count As Integer
        Get
            Return _items.Count
        End Get
    End Property

    Public Overrides ReadOnly Property SyncRoot As Object
        Get
            Return _items
        End Get
    End Property

    Public Overloads Overrides Function Add(value As Object) As Integer
        ' Nothing, duplicates and a parameter already in another collection are all added here,
        ' where SqlClient throws.
        _items.Add(CType(value, SqlParameter))
        Return _items.Count - 1
    End Function

    Public Overrides Sub AddRange(values As Array)
        For Each v As Object In values : Add(v) : Next
    End Sub

    Public Overrides Sub Clear()
        _items.Clear()
    End Sub

    Public Overloads Overrides Function Contains(value As Object) As Boolean
        Return _items.Contains(TryCast(value, SqlParameter))
    End Function

    Public Overloads Overrides Function Contains(value As String) As Boolean
        Return IndexOf(value) >= 0
    End Function

    Public Overrides Sub CopyTo(array As Array, index As Integer)
        CType(_items, ICollection).CopyTo(array, index)
    End Sub

    Public Overrides Function GetEnumerator() As IEnumerator
        Return _items.GetEnumerator()
    End Function

    Public Overloads Overrides Function IndexOf(value As Object) As Integer
        Return _items.IndexOf(TryCast(value, SqlParameter))
    End Function

    Public Overloads Overrides Function IndexOf(parameterName As String) As Integer
        Return _items.FindIndex(Function(p) p.ParameterName.Equals(parameterName, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Overrides Sub Insert(index As Integer, value As Object)
        _items.Insert(index, CType(value, SqlParameter))
    End Sub

    Public Overrides Sub Remove(value As Object)
        _items.Remove(CType(value, SqlParameter))
    End Sub

    Public Overloads Overrides Sub RemoveAt(index As Integer)
        _items.RemoveAt(index)
    End Sub

    Public Overloads Overrides Sub RemoveAt(parameterName As String)
        ' A missing name gives index -1 and List's ArgumentOutOfRangeException, where SqlClient
        ' throws IndexOutOfRangeException.
        _items.RemoveAt(IndexOf(parameterName))
    End Sub

    Protected Overloads Overrides Function GetParameter(index As Integer) As DbParameter
        Return _items(index)
    End Function

    Protected Overloads Overrides Function GetParameter(parameterName As String) As DbParameter
        Return _items(IndexOf(parameterName))
    End Function

    Protected Overloads Overrides Sub SetParameter(index As Integer, value As DbParameter)
        _items(index) = CType(value, SqlParameter)
    End Sub

    Protected Overloads Overrides Sub SetParameter(parameterName As String, value As DbParameter)
        _items(IndexOf(parameterName)) = CType(value, SqlParameter)
    End Sub
End Class
