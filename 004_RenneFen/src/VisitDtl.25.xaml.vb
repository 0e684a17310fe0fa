Partial Public Class VisitDtl
    Inherits System.Windows.Window

End Class
