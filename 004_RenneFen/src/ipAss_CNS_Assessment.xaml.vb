Imports System.Data.SqlClient
Imports NAV4_DBAcc
Imports DorvaLor
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives

Partial Public Class ImpairAssess
    Inherits System.Windows.Window

End Class
