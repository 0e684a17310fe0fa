Imports System.Windows
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports DorvaLor
Imports System.Data.SqlClient

Partial Public Class ImpairAssess
    Inherits System.Windows.Window

End Class
