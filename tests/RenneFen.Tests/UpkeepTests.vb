Imports System.Data.SqlClient
Imports System.IO
Imports NAV4_DBAcc
Imports Xunit

''' <summary>
''' Schema and database upkeep on the SQL Server stand-in: the Missed Daily Visits list and the
''' visit window's check for a dose already given (both inside windows, so the tests send the same
''' query text the windows send, from the first commit's Visits.Build_Daily_Select and
''' VisitDtl.Chk_Admined, through NAV4_DBAcc), the back-up and restore, copy and attach, and the
''' archive of AdminDB and ProjStuf.
''' </summary>
Public Class UpkeepTests

    ''' <summary>
    ''' Student 1 has Daily visits ten and three days back and an Ill visit yesterday; student 2 has
    ''' a Daily visit today, so the query leaves student 2 out.
    ''' </summary>
    <Fact>
    Public Sub MissedDailyVisits_ListTheLatestDailyVisit_OfStudentsNotSeenToday()
        Join("RenneFen_Daily")
        AddVisit(1, "Daily", -10)
        AddVisit(1, "Daily", -3)
        AddVisit(1, "Ill", -1)
        AddVisit(2, "Daily", -5)
        AddVisit(2, "Daily", 0)

        ' The two cutoffs go through GenDB.Prep_Fld: the 29-day bound keeps students with a recent
        ' Daily visit, and the today bound drops anyone already seen today.
        Dim sql As String = "Select Top 50 VL.* FROM Highest_Daily_Visit as HDV (Nolock) Left Join Visit_Log as VL" &
            " (Nolock) On HDV.Student_Key = VL.Student_Key And HDV.Highest_Daily = VL.Visit_No Where VL.Visit_Type = 'Daily'" &
            " And VL.Notes <> 'Scheduled Med missed.' And HDV.Student_Key in (Select Distinct Student_Key From Visit_Log (Nolock)" &
            " Where Visit_Type = 'Daily' And Visit_Date >= " & GenDB.Prep_Fld(Date.Today.AddDays(-29)) & ")" &
            " AND VL.Student_Key Not In (Select Distinct Student_Key From Visit_Log (Nolock)" &
            " Where Visit_Type = 'Daily' and Visit_Date >= " & GenDB.Prep_Fld(Date.Today) & ") " &
            " Order By VL.Visit_Date desc, VL.Time_In desc"
        Dim missed As New Visit_Logs
        ' Load_col returns the number of rows it loaded.
        Assert.Equal(1, missed.Load_col(sql))
        Assert.Equal(1, missed(0).Student_Key)
        ' Visit_No 2 is the later of student 1's two Daily visits, not the Ill visit added after
        ' them, because the row must also have Visit_Type Daily.
        Assert.Equal(2S, missed(0).Visit_No)
    End Sub

    <Fact>
    Public Sub VisitMeds_ADoseGivenEarlierThatDay_IsFound_AndReadsBackFromAnArchiveFile()
        Join("RenneFen_Meds")
        Dim key As Integer = AddStudent()
        AddVisit(key, "Daily", 0)
        AddVisit(key, "Daily", 0)
        Call New Visit_Meds().DB_AddRec(New Visit_Med With {.Student_Key = key, .Visit_No = 1, .Med_Key = 3, .Med_No = 10203,
                                                            .Med_Time = 1130, .Administer_By = "AB"})
        ' Visit 2 is left out as the visit being checked, so only doses on other visits of the
        ' same day count; the right join with vwHighest_Revno keeps only each record's latest
        ' revision.
        Dim chk As Func(Of Integer, Integer) =
            Function(dose) CInt(db.ScalarResult(1, "Select count(*) From Visit_Meds as m Left Join Visit_Log as l" &
                " On m.Student_Key = l.Student_Key And m.Visit_No = l.Visit_No and m.Revision_No = l.Revision_No" &
                " Right Join vwHighest_Revno as h On m.Student_Key = h.Stud_Key And m.Visit_No = h.Vst_No and m.Revision_No = h.Rev_No" &
                " Where l.Visit_Date = " & GenDB.Prep_Fld(Date.Today) & " And m.Student_Key = " & key.ToString &
                " And m.Visit_No <> 2 And m.Med_Key = 3 And m.Dose_No = " & dose.ToString))
        ' The dose added as Med_No 10203 is found under Dose_No 10203, while 10204 matches
        ' nothing.
        Assert.Equal(1, chk(10203))
        Assert.Equal(0, chk(10204))

        Dim file As String = Path.Combine(folder, "Students.txt")
        Assert.True(AdminDB.Export_Students(" = " & key.ToString, file, "Complete"))
        Assert.Equal(1, AdminDB.Import_Students(file))   ' the file holds Dose_No, which the table computes
        Assert.Equal(1, CInt(db.ScalarResult(1, "Select count(*) From Visit_Meds Where Dose_No = 10203")))
        ' After the export and import, one dose row with Dose_No 10203 and two visits from the
        ' last week are present, so the round trip neither loses nor duplicates rows.
        Assert.Equal(2, CInt(db.ScalarResult(1, "Select count(*) From Visit_Log Where Visit_Date >= " & GenDB.Prep_Fld(Date.Today.AddDays(-7)))))
    End Sub

    <Fact>
    Public Sub Backup_ThenRestoreOfTheFileAdminLooksFor_BringsTheDataBack()
        Join("RenneFen_Backup")
        AddVisit(7, "Ill", 0)
        ' The back-up name carries today's date as MM-dd-yy and no extension.
        Dim bak As String = Path.Combine(folder, "Backup_" & Date.Today.ToString("MM-dd-yy"))
        Assert.True(ProjStuf.SQLBackup("RenneFen_Backup", bak))   ' Admin hands over the name without its extension
        Assert.True(File.Exists(bak & ".mdf"))                     ' Admin's restore adds .mdf and requires that file
        ' Emptying Visit_Log proves that the restored row comes from the back-up file.
        db.Run_SQL_Cmd(1, "Delete From Visit_Log")
        Assert.Equal(0, CInt(db.ScalarResult(1, "Select count(*) From Visit_Log")))

        Assert.True(AdminDB.SQLRestore(bak & ".mdf"))
        Assert.Equal(1, CInt(db.ScalarResult(1, "Select count(*) From Visit_Log Where Student_Key = 7")))
        ' A path ending in .bak is refused and returns False.
        Assert.False(AdminDB.SQLRestore(bak & ".bak"))
    End Sub

    <Fact>
    Public Sub CopyOfTheDatabaseFiles_AttachesAsADatabaseOfItsOwn()
        ' The connection string is kept because SQLCopy takes it as its first argument.
        Dim connStr As String = Join("RenneFen_Copy")
        AddVisit(8, "Ill", 0)
        Dim copy As String = Path.Combine(folder, "Detach_Copy")
        ' SQLCopy returns 0 on success.
        Assert.Equal(0, AdminDB.SQLCopy(connStr, "RenneFen_Copy", copy, "", True, False))
        Assert.Equal(1, CInt(db.ScalarResult(1, "Select count(*) From Visit_Log")))   ' attached again where it was

        ' The copied .mdf attaches under its file name, Detach_Copy, and is then opened directly
        ' from folder.
        Assert.Equal(0, AdminDB.SQLAttachDatabase(folder, copy & ".mdf", "", "", False))
        Using conn As New SqlConnection("Data Source=" & folder & ";Initial Catalog=Detach_Copy")
            conn.Open()
            Assert.Equal(1, CInt(New SqlCommand("SELECT COUNT(*) FROM Visit_Log WHERE Student_Key = 8", conn).ExecuteScalar()))
        End Using
        Assert.NotEqual(0, AdminDB.SQLAttachDatabase(folder, copy & ".mdf", "", "", False))   ' that name is taken now
    End Sub

    <Fact>
    Public Sub Archive_WithoutAFile_MovesTheStudentToTheArchivedSchool()
        Join("RenneFen_Archive")
        Dim key As Integer = AddStudent()
        AddVisit(key, "Ill", -2)

        ' With an empty file name and Yes, no .txt file is written, the student's School_No
        ' becomes 999 and the visits are removed.
        Assert.True(AdminDB.Export_Students(" = " & key.ToString, "", "Yes"))
        Assert.Equal(999, CInt(db.ScalarResult(1, "Select School_No From Students Where Student_Key = " & key.ToString)))
        Assert.Equal(0, CInt(db.ScalarResult(1, "Select count(*) From Visit_Log")))
        Assert.Empty(Directory.GetFiles(folder, "*.txt"))
    End Sub

    ''' <summary>
    ''' Join sets both fields, and every test calls Join first, so each test gets its own folder and
    ''' connection.
    ''' </summary>
    Private folder As String
    Private db As Acc_DB

    ''' <summary>
    ''' A new database on the stand-in, joined as the program's start joins it; returns its
    ''' connection string.
    ''' </summary>
    Private Function Join(ByVal catalog As String) As String
        ' A new GUID-named folder per test keeps files such as the back-up, copy and error log
        ' apart between runs.
        folder = Path.Combine(Path.GetTempPath(), "RenneFenUpkeep_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Dim ini As String = Path.Combine(folder, "NursesAide.ini")
        ' Database_Type 1 selects the SQL-Express section, whose Data_Source points at the test
        ' folder and whose Initial_Catalog is the per-test name.
        File.WriteAllLines(ini, {"[Database]", "Database_Type=1",
                                 "[SQL-Express]", "Data_Source=" & folder, "Initial_Catalog=" & catalog, "UserID=nurse"})
        Dim globs As New clsGlobals With {.IniFile = ini}
        db = New Acc_DB()
        ' Share_Globals, the shared initials and ProjStuf's globals and error handler are shared
        ' state, so each Join replaces whatever the previous test left.
        Acc_DB.Share_Globals = globs
        Dim connStr As String = GenDB.Build_ConnectionString(globs.DBType, ini)
        db.EstablishConnection(connStr)
        db.School_No = 1
        Acc_DB.Share_TblsUpdated.Initials = "AB"
        globs.ConnectionStringMain = connStr
        ProjStuf.NA_Globals = globs
        ProjStuf.errhdlr = New Error_Handler With {.log_name = Path.Combine(folder, "error.log")}
        Return connStr
    End Function

    ''' <summary>A student, through NAV4_DBAcc; returns the key.</summary>
    Private Function AddStudent() As Integer
        Call New Students().DB_AddRec(New Student With {.Last_Name = "Doe", .First_Name = "Jane", .Gender = "F",
                                                       .Date_of_Birth = #3/4/2015#, .School_No = 1})
        ' This works only because the database is new and holds this one student.
        Return CInt(db.ScalarResult(1, "Select Student_Key From Students"))
    End Function

    ''' <summary>A visit of the student, days from today, through NAV4_DBAcc.</summary>
    Private Shared Sub AddVisit(ByVal key As Integer, ByVal type As String, ByVal days As Integer)
        ' Visit dates are relative to today so that the date windows in the queries hold whenever
        ' the test runs.
        Call New Visit_Logs().DB_AddRec(New Visit_Log With {.Student_Key = key, .Visit_Type = type, .Visit_Date = Date.Today.AddDays(days),
                                                            .Time_In = 900, .School_No = 1})
    End Sub

End Class
