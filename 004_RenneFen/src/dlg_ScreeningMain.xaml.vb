Partial Public Class a
    Inherits System.Windows.Window

End Class
