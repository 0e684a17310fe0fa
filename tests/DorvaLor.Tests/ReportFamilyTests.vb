Imports DorvaLor
Imports Xunit

''' <summary>
''' One catalogue report a family, each run from its name (clsRptList.Get_RptByName, its
''' criteria, RunReport and GenericReport.Submit) over the stand-in's data, to HTML.
''' </summary>
<Collection("Reports")>
Public Class ReportFamilyTests
    Implements IClassFixture(Of ReportFixture)

    Private ReadOnly fx As ReportFixture

    Public Sub New(fixture As ReportFixture)
        fx = fixture
    End Sub

    <Fact>
    Public Sub Students_the_contacts_list_names_each_student_and_the_parent_they_live_with()
        Dim html As String = fx.Run("Contacts")
        Assert.Contains("Doe, Jane", html)
        Assert.Contains("*Doe, Mary", html)
        Assert.Contains("555-0101 (H)", html)
        Assert.Contains("Roe, Rick", html)
    End Sub

    <Fact>
    Public Sub Alerts_a_students_allergy_and_its_note()
        Dim html As String = fx.Run("AAI")
        Assert.Contains("Peanuts", html)
        Assert.Contains("Carries an epinephrine pen", html)
    End Sub

    <Fact>
    Public Sub Meds_and_procedures_the_students_medication_and_procedure()
        Assert.Contains("ALB", fx.Run("StudMedsLst"))
        Dim html As String = fx.Run("ProcsLst")
        Assert.Contains("Roe, Rick", html)
        Assert.Contains("Check peak flow", html)
    End Sub

    <Fact>
    Public Sub Visits_the_visit_detail_tells_the_visit()
        Dim html As String = fx.Run("Visit_Dtl")
        Assert.Contains("Scraped knee", html)
        Assert.Contains("Cleaned and bandaged", html)
        Assert.Contains("Sent home", html)
    End Sub

    <Fact>
    Public Sub Counts_the_visit_totals_count_a_visit_a_day()
        Dim html As String = fx.Run("CntsVisits")
        Assert.Contains("15mins.", html)
        Assert.Contains("20mins.", html)
    End Sub

    <Fact>
    Public Sub Screenings_the_failed_list_shows_the_referred_student_only()
        Dim html As String = fx.Run("ScrnFailOther")
        Assert.Contains("Roe, Rick", html)
        Assert.Contains("Referred to eye doctor", html)
        Assert.DoesNotContain("Doe, Jane", html)
    End Sub

    <Fact>
    Public Sub Immunizations_the_non_compliant_list_judges_each_student_by_the_state_rules()
        Dim html As String = fx.Run("ImmNonCompStuds")
        Assert.Contains("Doe, Jane", html)
        Assert.Contains("DTaP", html)
        Assert.Contains("No Immunizations recorded", html)
    End Sub

    <Fact>
    Public Sub Teachers_the_teacher_list_uses_the_contacts_layout()
        Dim html As String = fx.Run("Teachers")
        Assert.Contains("Tanner, Tess T (Grade 2)", html)
    End Sub

    <Fact>
    Public Sub A_criterion_narrows_the_student_list()
        Dim crit As New sqlItems
        Dim si As New sqlItem(0) With {.Type = sqlItem.sqlItemType.SQL, .Level = 1, .DataType = sqlItem.sqlItemDataType.charData,
                                       .DataLength = 40, .TableName = "Students", .ColumnName = "Last_Name", .Comparators = "=",
                                       .DataSelected = "Roe"}
        crit.Add(si)
        Dim html As String = fx.Run("StudLst", crit)
        Assert.Contains("Roe", html)
        Assert.DoesNotContain("Poe", html)
    End Sub
End Class
