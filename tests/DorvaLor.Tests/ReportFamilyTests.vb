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
        ' The page reads as it prints; the school's phone stands in for the nurse's.
        Assert.Contains("Page 1 of 1", html)
        Assert.Contains("503-555-0100", html)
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
        ' The day's schedule and the count of the inhaler's puffs, dose by dose.
        html = fx.Run("MedsSched")
        Assert.Contains("10:00 AM", html)
        Assert.Contains("Two puffs before recess", html)
        html = fx.Run("MedCntAudit")
        Assert.Contains("med brought in", html)
        Assert.Contains("Inhaler given", html)
        ' Each audited row is logged for its student: the stock row under visit number -1.
        Assert.Equal("1", fx.Db.ScalarResult(RptStuf.NA_Globals.DBType, "Select count(*) From Visit_Review Where Student_Key = 102 And Visit_No = -1"))
    End Sub

    <Fact>
    Public Sub Visits_the_visit_detail_tells_the_visit()
        Dim html As String = fx.Run("Visit_Dtl")
        Assert.Contains("Scraped knee", html)
        Assert.Contains("Cleaned and bandaged", html)
        Assert.Contains("Sent home", html)
        ' Attendance lists each visit of the school day; the med-code summary names the code.
        Assert.Contains("Doe, Jane ID101", fx.Run("Visit_Attendance"))
        Assert.Contains("45 - Asthma", fx.Run("MedCodes"))
        ' The privacy review sorted by the visit date alone lists the visits.
        Dim crit As New sqlItems
        crit.Add(New sqlItem(0) With {.Type = sqlItem.sqlItemType.SQL, .Level = 1, .DataType = sqlItem.sqlItemDataType.shortDate,
                                      .TableName = "Visit_Log", .ColumnName = "Visit_Date", .SortOrder = 1, .SortDirection = "desc"})
        Assert.Contains("Doe, Jane", fx.Run("Visit_Privacy", crit))
        ' The referring teacher's visits and their complaints.
        Assert.Contains("Tanner 2 Other - 2", fx.Run("TchrCmplnt"))
    End Sub

    <Fact>
    Public Sub Counts_the_visit_totals_count_a_visit_a_day()
        Dim html As String = fx.Run("CntsVisits")
        Assert.Contains("15mins.", html)
        Assert.Contains("20mins.", html)
        ' Student-info counts: the alerts on record.
        Assert.Contains("Asthma", fx.Run("CntsListSI"))
    End Sub

    <Fact>
    Public Sub Screenings_the_failed_list_shows_the_referred_student_only()
        Dim html As String = fx.Run("ScrnFailOther")
        Assert.Contains("Roe, Rick", html)
        Assert.Contains("Referred to eye doctor", html)
        Assert.DoesNotContain("Doe, Jane", html)
        ' Pending referrals of one screening type.
        Dim rpt As GenericReport = clsRptList.Get_RptByName("ScrnRefer")
        rpt.BodyText = "Vision"
        html = fx.Run(rpt)
        Assert.Contains("Roe, Rick", html)
        Assert.DoesNotContain("Doe, Jane", html)
        ' A pending height/weight referral marks a tall height "+" and a light weight "-"
        ' (girls' charts of 120/140/160 cm and 25/35/50 kg at the 5th/50th/95th percentiles).
        For age As Integer = 2 To 20
            For Each p As Object() In {New Object() {5, 120, 25}, New Object() {50, 140, 35}, New Object() {95, 160, 50}}
                fx.Exec("INSERT INTO HeightWeight (Gender, Age, Measure_Type, Percentile, Value) VALUES ('F', @p0, 'H', @p1, @p2)", age, p(0), p(1))
                fx.Exec("INSERT INTO HeightWeight (Gender, Age, Measure_Type, Percentile, Value) VALUES ('F', @p0, 'W', @p1, @p2)", age, p(0), p(2))
            Next
        Next
        fx.Exec("INSERT INTO Screenings (Student_Key, Screening_Type, Screening_Date, Screening_Measure, Screening_Value, Referred, Under_Care, Completed, Administered_By, Notes, Result, School_No, ReScreen) VALUES (103, 'Ht/Wt', @p0, 'Ht/Wt', '70:40', 1, '', 0, 'NN', '', 'Fail', 1, 0)",
                Date.Today.AddMonths(-1))
        rpt = clsRptList.Get_RptByName("ScrnRefer")
        rpt.BodyText = "Ht/Wt"
        Assert.Contains("70&quot;+, 40- lbs.", fx.Run(rpt))
    End Sub

    <Fact>
    Public Sub Immunizations_the_non_compliant_list_the_exemptions_and_the_state_compliance_reports()
        Dim html As String = fx.Run("ImmNonCompStuds")
        Assert.Contains("Doe, Jane", html)
        Assert.Contains("DTaP", html)
        Assert.Contains("No Immunizations recorded", html)
        ' Only a real exemption is one, shown with its date.
        html = fx.Run("ImmExceptsExemp")
        Assert.Contains("Exempt: Medical (09/02/24)", html)
        Assert.DoesNotContain("Doe, Jane", html)
        ' A code filter that names the exempted immunization keeps its line.
        Dim exemp As GenericReport = clsRptList.Get_RptByName("ImmExceptsExemp")
        exemp.BodyText = "(1001)"
        Assert.Contains("Exempt: Medical (09/02/24)", fx.Run(exemp))

        ' The state compliance reports read the state's rules file; here a rule of one DTaP dose.
        Dim rules As String() = {"[Index]", "Num=1", "Code1=1001", "[1001]", "Num=1", "Required=Y",
                                 "[1001_1]", "Num=1", "[1001_1_1]", "Imm_Type=2"}
        Dim files As String() = {"Imms4OR4.ini", "Imms4ORCDC4.ini", "Imms4TX4.ini"}
        Try
            For Each f As String In files
                IO.File.WriteAllLines(RptStuf.AppPath_pgm & f, rules)
            Next
            ' Jane has one dose of five, Rick a medical exemption, Pia no record.
            html = fx.Run("Oregon_SecH")
            Assert.Contains("Total enrollment: 3 No record: 1", html)
            Assert.Contains("Medical exemptions: 1", html)
            Assert.DoesNotContain("12,345", html)
            html = fx.Run("OregonCompl")
            Assert.Contains("Total enrollment 3", html)
            Assert.Contains("1 Number permanent medical exemptions", html)
            Assert.Contains("1 Number incomplete/insufficient 1 Number no record", html)
            html = fx.Run("TexasCompl")
            Assert.Contains("Total enrollment 2nd grade 3", html)
            Assert.Contains("students without an immunization record 1", html)
        Finally
            For Each f As String In files
                IO.File.Delete(RptStuf.AppPath_pgm & f)
            Next
        End Try
    End Sub

    <Fact>
    Public Sub Letters_a_placeholder_at_the_very_start_is_filled_in()
        Dim rpt As GenericReport = clsRptList.Get_RptByName("FormLetter")
        rpt.BodyText = "<NurseName> will see you."
        Assert.Contains("Nora Nurse will see you.", fx.Run(rpt))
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
