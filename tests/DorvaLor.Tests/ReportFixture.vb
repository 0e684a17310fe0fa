Imports System.Data.Common
Imports System.IO
Imports DorvaLor
Imports NAV4_DBAcc

''' <summary>
''' The program's start as far as the reports need it (globals, Acc_DB, clsRptList and its
''' Share_Data) over a new database of the SQL Server stand-in, with a school, a teacher and three
''' students and their records. Reports run as PrtRpt runs them: RunReport to an HTML file.
''' </summary>
Public Class ReportFixture
    ''' <summary>
    ''' The folder's name carries a new GUID, so each fixture gets its own folder; it also serves as
    ''' the connection string's Data Source, and the report HTML files are written into it.
    ''' </summary>
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "DorvaLorTests_" & Guid.NewGuid().ToString("N"))
    ''' <summary>
    ''' The fixture gives this Acc_DB school 1 and hands it to the report list as its Share_Data;
    ''' tests also query it directly, as the medication count audit does with ScalarResult.
    ''' </summary>
    Public ReadOnly Db As New Acc_DB()
    ''' <summary>
    ''' Built only after Seed has filled the database; Run adds each report to it before running
    ''' that report.
    ''' </summary>
    Public ReadOnly Reports As clsRptList
    ''' <summary>
    ''' Exec opens a new connection with this string for every statement it runs.
    ''' </summary>
    Private ReadOnly connStr As String

    ''' <summary>Stands where PrtRpt stands for a running report: its progress, count and cancel.</summary>
    Public Class Caller
        Public Property Progress As Integer
        Public Property numRecs As Integer
        Public Property Cancelled As Boolean
    End Class

    ''' <summary>
    ''' The folder is created before the connection string names it. Acc_DB.Share_Globals is a
    ''' shared member, so from here on it holds this fixture's connection for every Acc_DB until
    ''' another fixture sets it again.
    ''' </summary>
    Public Sub New()
        Directory.CreateDirectory(Folder)
        connStr = "Data Source=" & Folder & ";Initial Catalog=Reports;User ID=nurse;Password=pw"
        Dim globs As New clsGlobals With {.ConnectionStringMain = connStr}
        Acc_DB.Share_Globals = globs
        ' School 1 matches the school row Seed inserts and the School_No given to each student,
        ' note, visit and screening.
        Db.School_No = 1
        Seed()
        ' Seed runs before the list is built, so the data is already present when the list and its
        ' reports are set up.
        Reports = New clsRptList("", New Error_Handler(), globs, Db)
        Reports.Share_Data = Db
    End Sub

    Public Sub Exec(sql As String, ParamArray values As Object())
        ' The connection type is named by string: the stand-in and the real package both declare it.
        Using cn As DbConnection = CType(Activator.CreateInstance(Type.GetType("System.Data.SqlClient.SqlConnection, System.Data.SqlClient")), DbConnection),
              cmd As DbCommand = cn.CreateCommand()
            ' The connection string has to be set before Open, which comes only after the command
            ' text and parameters are in place.
            cn.ConnectionString = connStr
            cmd.CommandText = sql
            For i As Integer = 0 To values.Length - 1
                Dim p As DbParameter = cmd.CreateParameter()
                p.ParameterName = "@p" & i : p.Value = values(i) : cmd.Parameters.Add(p)
            Next
            cn.Open()
            ' Each call runs one statement on its own connection; the Using block disposes the
            ' command and the connection even when ExecuteNonQuery throws.
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' The keys are fixed (school 1, teacher 7, students 101 to 103, contact 501, med 11,
    ''' immunization 1001) because the tests assert on them and insert rows that refer to them.
    ''' </summary>
    Private Sub Seed()
        Exec("INSERT INTO Schools (School_No, School_Name, Address1, City, State, Zip, Nurse_Name, Phone) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6, @p7)",
             1, "Lincoln Elementary", "1 School St", "Salem", "OR", "97301", "Nora Nurse", "503-555-0100")
        Exec("INSERT INTO Teachers (School_No, Teacher_Key, Last_Name, First_Name, Middle_Initial, Grade) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
             1, 7, "Tanner", "Tess", "T", 2)
        ' Two school years before the current one, counting a school year from August: in October
        ' 2024 this gives 2024 - 2 - 0 = 2022, and in March 2025 it gives 2025 - 2 - 1 = 2022. The
        ' Texas test counts all three students as second graders.
        Dim yrK As Integer = Date.Today.Year - 2 - If(Date.Today.Month < 8, 1, 0)
        ' Each row holds key, last name, first name, gender and birth date; the student ID becomes
        ' "ID" plus the key, so "ID101", which the attendance test looks for.
        For Each s As Object() In {New Object() {101, "Doe", "Jane", "F", #3/4/2015#},
                                   New Object() {102, "Roe", "Rick", "M", #6/9/2015#},
                                   New Object() {103, "Poe", "Pia", "F", #1/2/2016#}}
            ' The array's birth date s(4) and gender s(3) are passed in that order to match @p4
            ' Date_of_Birth and @p5 Gender.
            Exec("INSERT INTO Students (Student_Key, School_No, Student_ID, Last_Name, First_Name, Middle_Initial, Date_of_Birth, Gender, Yr_Started_K, Teacher_Key, Enrolled) VALUES (@p0, 1, @p1, @p2, @p3, '', @p4, @p5, @p6, 7, @p7)",
                 s(0), "ID" & s(0).ToString, s(1), s(2), s(4), s(3), yrK, #8/20/2021#)
        Next
        ' Jane's mother; an alert and an allergy
        Exec("INSERT INTO Contacts (Contact_Key, Last_Name, First_Name, LivesWith, Address1, City, Zip, Home_Phone, Notes) VALUES (@p0, @p1, @p2, 1, @p3, @p4, @p5, @p6, '')",
             501, "Doe", "Mary", "2 Elm St", "Salem", "97302", "555-0101")
        ' Links contact 501 to student 101; the contacts test expects this lives-with parent as
        ' "*Doe, Mary".
        Exec("INSERT INTO Contact_Keys (Source_Key, Source_Type, Contact_Type, Contact_Key) VALUES (@p0, 'S', 'Mother', @p1)", 101, 501)
        ' An end date far in the future keeps the alert current on any run date.
        Exec("INSERT INTO AlertGeneral (Student_Key, Alert_No, Alert_Type, AlertAllergy, StartDate, EndDate, PE_Excused) VALUES (@p0, 1, 'Allergy', @p1, @p2, @p3, 0)",
             101, "Peanuts", #9/1/2022#, #12/31/2099#)
        Exec("INSERT INTO AlertNotes (Student_Key, Alert_No, Seq_No, School_No, Confidential, NurseInitials, DateOfEntry, Notes) VALUES (@p0, 1, 1, 1, 0, 'NN', @p1, @p2)",
             101, #9/1/2022#, "Carries an epinephrine pen")
        ' Rick's alert is also Alert_No 1, so Alert_No is numbered within each student.
        Exec("INSERT INTO AlertGeneral (Student_Key, Alert_No, Alert_Type, AlertAllergy, StartDate, EndDate, PE_Excused) VALUES (@p0, 1, 'Alert', @p1, @p2, @p3, 1)",
             102, "Asthma", #9/1/2022#, #12/31/2099#)
        ' a medication and a procedure for Rick
        Exec("INSERT INTO MedsList (Med_Key, Med_Code, Description, Prescription, Presentation_Order) VALUES (@p0, @p1, @p2, 1, 1)", 11, "ALB", "Albuterol inhaler")
        ' Med_No 1 ties this row to the dose and tracking rows below for Rick's med 11.
        Exec("INSERT INTO MedGeneral (Student_Key, Med_Key, Med_No, Strength, Phys_Sig, Parent_Sig, Student_Take_Home, Instructions, SHARS_Reimb) VALUES (@p0, @p1, 1, '90 mcg', 1, 1, 0, @p2, 0)",
             102, 11, "Two puffs before recess")
        ' The dates are relative to today, so the procedure stays in force on whatever day the
        ' tests run.
        Exec("INSERT INTO Procedures (Student_Key, Proc_No, Seq_No, Time_Of_Day, FromDate, ToDate, Frequency, Notes, SubType) VALUES (@p0, 3, 1, 1130, @p1, @p2, 'Daily', @p3, '')",
             102, Date.Today.AddMonths(-1), Date.Today.AddMonths(6), "Check peak flow")
        ' his daily dose, the inhaler he brought (200 puffs) and the dose given at his visit
        Exec("INSERT INTO MedDoses (Student_Key, Med_Key, Med_No, DoseTime_No, Seq_No, Dose_No, Dosage, Time_Of_Day, Frequency, StartDate, EndDate, Route) VALUES (@p0, @p1, 1, 1, 1, 1, '2 puffs', 1000, 'Daily', @p2, @p3, 'Inhaled')",
             102, 11, Date.Today.AddMonths(-1), Date.Today.AddMonths(6))
        ' A start level of 200 and a current level of 198 leave the two puffs of one dose used.
        Exec("INSERT INTO MedTrack (Student_Key, Med_Key, Med_No, Brought_Date, Seq_No, Expiration_Date, Start_Level, Current_Level, Brought_By, Disposition) VALUES (@p0, @p1, 1, @p2, 1, @p3, 200, 198, 'Parent', '')",
             102, 11, Date.Today.AddMonths(-1), Date.Today.AddYears(1))
        ' visits
        Exec("INSERT INTO Visit_Log (Student_Key, Visit_No, Revision_No, Visit_Type, On_Going, Visit_Date, Time_In, Time_Out, Admitted_By, ReleaseTo, Student_Explanation, Notes, SentFrom, School_No, ShortDescrip, VisitResult) VALUES (@p0, 1, 0, 'Illness', 0, @p1, 930, 945, 'NN', 'Class', @p2, @p3, 'Tanner', 1, @p4, 'Returned to class')",
             101, Date.Today.AddDays(-3), "Headache", "Rested fifteen minutes", "Headache")
        ' Times are hhmm: 930 to 945 is 15 minutes and 1100 to 1120 is 20 minutes, which the
        ' counts test reads as "15mins." and "20mins.".
        Exec("INSERT INTO Visit_Log (Student_Key, Visit_No, Revision_No, Visit_Type, On_Going, Visit_Date, Time_In, Time_Out, Admitted_By, ReleaseTo, Student_Explanation, Notes, SentFrom, School_No, ShortDescrip, VisitResult) VALUES (@p0, 1, 0, 'Injury', 0, @p1, 1100, 1120, 'NN', 'Parent', @p2, @p3, 'Tanner', 1, @p4, 'Sent home')",
             102, Date.Today.AddDays(-2), "Scraped knee", "Cleaned and bandaged", "Scraped knee")
        ' Code '45' is the Spec_Code of the visit medication below; the med-code summary prints it
        ' as "45 - Asthma".
        Exec("INSERT INTO Med_Codes (Med_Code, Description) VALUES ('45', 'Asthma')")
        Exec("INSERT INTO Visit_Meds (Student_Key, Visit_No, Revision_No, Med_Key, Med_No, Med_Time, Strength, Dosage, Administer_By, Spec_Code, Interventions, Notes) VALUES (@p0, 1, 0, @p1, 10000, 1105, '90 mcg', '2 puffs', 'NN', '45', '[Rest]', @p2)",
             102, 11, "Inhaler given")
        ' screenings
        Exec("INSERT INTO Screenings (Student_Key, Screening_Type, Screening_Date, Screening_Measure, Screening_Value, Referred, Under_Care, Completed, Administered_By, Notes, Result, School_No, ReScreen) VALUES (@p0, 'Vision', @p1, 'Right', '20/20', 0, '', 1, 'NN', '', 'Pass', 1, 0)",
             101, Date.Today.AddMonths(-1))
        ' Only Rick's screening is referred, not completed and failed; Jane's passed, which keeps
        ' her off the failed list.
        Exec("INSERT INTO Screenings (Student_Key, Screening_Type, Screening_Date, Screening_Measure, Screening_Value, Referred, Under_Care, Completed, Administered_By, Notes, Result, School_No, ReScreen) VALUES (@p0, 'Vision', @p1, 'Right', '20/200', 1, '', 0, 'NN', @p2, 'Fail', 1, 0)",
             102, Date.Today.AddMonths(-1), "Referred to eye doctor")
        ' immunizations: DTaP required in five doses; Jane has one
        Exec("INSERT INTO State_Immunizations (Immuniz_Code, Immuniz_Name, Required, Series, By_Age, Presentation_Order) VALUES (@p0, @p1, 1, 5, 0, 1)", 1001, "DTaP")
        ' One dose of the five-dose series inserted above, so Jane's DTaP is incomplete.
        Exec("INSERT INTO Immunizations (Student_Key, Immuniz_Code, Treatment_No, Exemption, Immunized_On, Imm_Result) VALUES (@p0, @p1, 1, '', @p2, '')", 101, 1001, #5/4/2015#)
        ' Rick has a medical exemption from it
        Exec("INSERT INTO Immunizations (Student_Key, Immuniz_Code, Treatment_No, Exemption, Exemption_Date, Imm_Result) VALUES (@p0, @p1, 1, 'Medical', @p2, '')", 102, 1001, #9/2/2024#)
    End Sub

    ''' <summary>
    ''' Fills the report's clauses from the criteria as the program's PrepareReport does, runs it
    ''' to HTML through RunReport and returns the text of its pages.
    ''' </summary>
    Public Function Run(rpt As GenericReport, Optional crit As sqlItems = Nothing) As String
        ' With no criteria, an empty list still builds the Where, From and Order By clauses.
        If crit Is Nothing Then crit = New sqlItems
        ' Named from the report and its sub-report number inside the fixture folder, so a later
        ' run of the same report writes the same file.
        Dim fn As String = Path.Combine(Folder, rpt.ReportName & "_" & rpt.SubReportNo & ".htm")
        rpt.sqlClause_Select = rpt.Select_String
        ' The table list is resolved before the From and Order By clauses, because both are built
        ' from it.
        rpt.TableList = New clsSQL_Tables().Get_Tables_Needed(rpt.TableList)
        rpt.sqlClause_Where = crit.SQL_Where(rpt)
        rpt.sqlClause_From = crit.SQL_From(rpt.TableList)
        rpt.sqlClause_OrderBy = crit.SQL_OrderBy(rpt.ReportType, rpt.TableList)
        ' Written to disk as HTML at the file name below, which is read back once the run ends.
        rpt.Destination = INAReport.INADestination.ToDisk
        rpt.ExportFmt = INAReport.INARptFormat.Html
        rpt.FileName = fn
        Reports.Add(rpt)
        ' RunReport writes the file itself; if it writes nothing, the result below is an empty
        ' string.
        RunReport(rpt, New Caller, False, "")
        ' The page's text: tags (and the line breaks of wrapped text) become single spaces.
        Dim html As String = If(File.Exists(fn), File.ReadAllText(fn), "")
        ' "<td>Doe,</td>\n<td>Jane</td>" becomes " Doe, Jane ", so a test can match text that the
        ' page splits across cells and lines.
        Return Text.RegularExpressions.Regex.Replace(Text.RegularExpressions.Regex.Replace(html, "<[^>]*>", " "), "\s+", " ")
    End Function

    ''' <summary>
    ''' Looks the report up by its catalogue name and runs it through the overload above.
    ''' </summary>
    Public Function Run(name As String, Optional crit As sqlItems = Nothing) As String
        Return Run(clsRptList.Get_RptByName(name), crit)
    End Function
End Class
