' Builds the report through the designer's InitializeComponent and holds private fields: three
' strings start empty, one integer at -1 and another at zero.
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document.Section

Partial Public Class RptStudent
    Inherits NABaseRpt

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

    End Sub

    Private lclTypes As String = ""
    Private hdrName As String = ""
    Private hdrID As String = ""
    Private gDate As Date
    Private gkey As Integer = -1
    Private gndx As Integer = 0

End Class
