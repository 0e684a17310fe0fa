Imports System.Windows
Imports System.Windows.Controls

Partial Public Class VisitDtl
    Inherits Window

End Class
