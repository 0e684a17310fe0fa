Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Threading
Imports System.ComponentModel.Design
Imports System.Windows.Annotations

Partial Public Class StudentInfo
  Inherits Window

End Class
