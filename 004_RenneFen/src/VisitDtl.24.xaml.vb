Imports System.Windows.Controls
Imports DorvaLor.GetSettings
Imports NAV4_DBAcc.DBAccess
Imports NAV4_DBAcc.Globals
Imports RenneFen.GenFunctions
Imports NA_rtfEditor


Partial Public Class VisitDtl
    Inherits System.Windows.Window

#Region " User Data Entry Tab Page Controls "


#End Region
End Class
