' Stand-in for SQL Server: fills a DataTable from a query.
Imports System.Data.Common

Public NotInheritable Class SqlDataAdapter
    Inherits DbDataAdapter

    Public Sub New(selectCommandText As String, selectConnectionString As String)
        SelectCommand = New SqlCommand(selectCommandText, New SqlConnection(selectConnectionString))
    End Sub
End Class
