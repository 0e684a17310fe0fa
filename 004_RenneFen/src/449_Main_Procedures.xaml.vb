Partial Class StudentInfo
    Inherits System.Windows.Window

End Class
