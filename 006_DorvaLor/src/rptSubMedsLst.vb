' Declares an empty report class with no members or behavior.
Imports DDCssLib

Public Class RptSubMedsLst
End Class
