Namespace Global.NAV4.[Interface]

    ''' <summary>
    ''' The panel that VisitDtl's layout places under its commands (pnl_User); it holds nothing of
    ''' its own.
    ''' </summary>
    Public Class UserSignUp
        Inherits System.Windows.Controls.UserControl
    End Class

End Namespace
