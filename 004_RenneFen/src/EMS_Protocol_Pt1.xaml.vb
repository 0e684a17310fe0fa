Imports System.Data.SqlClient
Imports NAV4_Primitives


Partial Public Class EMS_Protocol_Pt1


End Class
