Imports System.Windows.Controls
Imports System.Windows.Threading

Imports NAV4_DBAcc.Classes.DAL
Imports NAV4_DBAcc.DataAccessLayer

Imports DorvaLor

Imports DAL = NAV4_DBAcc.DataAccessLayer
Imports SensibleDAL = NAV4_DBAcc.DataAccessLayer.DataAccessLayer.Sensible
Imports UtilitiesDAL = NAV4_DBAcc.DataAccessLayer.DataAccessLayer.Utilities


Partial Public Class VisitDtl
	Inherits System.Windows.Window

#Region "Allow Other Part To Acces Fields"


#End Region


End Class
