''' <summary>
''' Contract for a displayable list item: its text plus its enabled, selected and checked states.
''' </summary>
Public Interface IdispRec
    Property Text() As String
    Property IsEnabled() As Boolean
    Property IsSelected() As Boolean
    Property IsChecked() As Boolean
End Interface
