Partial Class a
    Inherits System.Windows.Window

End Class
