Imports System.Data.SqlClient
Imports Microsoft


Partial Public Class ImpairAssess
    Inherits System.Windows.Window

End Class
