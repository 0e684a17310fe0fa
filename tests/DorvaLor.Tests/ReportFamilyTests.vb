Imports DorvaLor
Imports Xunit

''' <summary>One catalogue report a family, each run from its name over the stand-in's data.</summary>
Public Class ReportFamilyTests
    Implements IClassFixture(Of ReportFixture)

    Private ReadOnly fx As ReportFixture

    Public Sub New(fixture As ReportFixture)
        fx = fixture
    End Sub

    <Fact>
    Public Sub StudentList_ListsTheStudents()
        Dim html As String = fx.Run("StudLst")
        Assert.Contains("Doe", html)
        Assert.Contains("Roe", html)
        Assert.Contains("Poe", html)
    End Sub
End Class
