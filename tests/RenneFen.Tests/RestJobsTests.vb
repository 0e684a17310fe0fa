Imports System.Data.SqlClient
Imports System.IO
Imports NAV4_DBAcc
Imports Xunit

' The tests here and the other classes of this project set the program's shared state (ProjStuf and
' NAV4_DBAcc's globals), so they run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' The crash backups of an open student or visit record: written encrypted beside the data,
''' read back into the record the window reopens, and removed once the record is saved.
''' </summary>
Public Class RecordBackupTests

    <Fact>
    Public Sub StudentBackup_IsEncrypted_AndRestoresTheRecordWithItsMedTrackingOnce()
        StartOnDb("RenneFen_BU")
        Dim bu As New RecordBackup With {.BackupFolder = NewFolder()}
        Dim stud As New Student With {.Student_Key = 42, .Last_Name = "Doe", .First_Name = "Jane"}
        Dim med As New MedGeneral With {.Student_Key = 42, .Med_Key = 5, .Med_No = 1, .Strength = "10 mg"}
        med.Tracking.Add(New MedTrack With {.Student_Key = 42, .Med_Key = 5, .Med_No = 1, .Seq_No = 1, .Brought_By = "Mother"})
        stud.Medz.Add(med)
        stud.Modified("Student") = True
        stud.Modified("Medz") = True
        bu.Student_Rec = stud
        bu.Backup("SI", "")

        Dim files() As String = bu.GetFileList(42)
        Assert.Single(files)
        Assert.Matches("RcdBU_42_SI_\d{6}_\d{6}\.txt$", files(0))
        Assert.DoesNotContain("Doe", File.ReadAllText(files(0)))

        Dim back As New Student
        Assert.True(bu.Restore(files(0), back))
        Assert.Equal(42, back.Student_Key)
        Assert.Equal("Doe", back.Last_Name)
        Assert.True(back.Modified("Medz"))
        Assert.Equal("10 mg", Assert.Single(back.Medz).Strength)
        Assert.Equal("Mother", Assert.Single(back.Medz(0).Tracking).Brought_By)

        Assert.True(bu.Delete(42, "SI", ""))
        Assert.Empty(bu.GetFileList(42))
    End Sub

    <Fact>
    Public Sub VisitBackup_WritesOnlyTheChangedParts_AndRestoreNamesThem()
        StartOnDb("RenneFen_BU")
        Dim bu As New RecordBackup With {.BackupFolder = NewFolder()}
        bu.VisitLog_Rec = New Visit_Log With {.Student_Key = 7, .Visit_No = 3, .Notes = "Headache"}
        bu.VisitMed_Rec.Add(New Visit_Med With {.Student_Key = 7, .Visit_No = 3, .Med_Key = 2, .Med_No = 1})
        bu.VisitProc_Rec.Add(New Visit_Proc With {.Student_Key = 7, .Visit_No = 3, .Proc_No = 4})
        bu.Backup("VL", "LM")

        Dim file As String = Assert.Single(bu.GetFileList(7))
        Assert.Matches("RcdBU_7-3_VL_", file)
        Dim vst As New Visit_Log, meds As New Visit_Meds, procs As New Visit_Procs
        Dim chngd As String = ""
        Assert.True(bu.Restore(file, vst, meds, procs, New Visit_Spcls, New Visit_ImpAsses, chngd))
        Assert.Equal("LM", chngd)
        Assert.Equal("Headache", vst.Notes)
        Assert.Equal(2S, Assert.Single(meds).Med_Key)
        Assert.Empty(procs)
    End Sub

    <Fact>
    Public Sub GetFileList_ForAStudent_LeavesOutStudentsWhoseKeyStartsWithIt()
        StartOnDb("RenneFen_BU")
        Dim bu As New RecordBackup With {.BackupFolder = NewFolder()}
        For Each fn As String In {"RcdBU_12_SI_250101_080000.txt", "RcdBU_12-3_VL_250101_080000.txt",
                                  "RcdBU_123_SI_250101_080000.txt", "RcdBU_123-4_VL_250101_080000.txt"}
            File.WriteAllText(Path.Combine(bu.BackupFolder, fn), "x")
        Next
        Dim names() As String = Array.ConvertAll(bu.GetFileList(12), Function(f) Path.GetFileName(f))
        Array.Sort(names, StringComparer.Ordinal)
        Assert.Equal({"RcdBU_12-3_VL_250101_080000.txt", "RcdBU_12_SI_250101_080000.txt"}, names)
    End Sub

    Private Shared Function NewFolder() As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), "RenneFenBU_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Return folder
    End Function
End Class

''' <summary>
''' The access rules a nurse's level string sets: a page never above its group, a group never above
''' the program level, and a lowered group lowering its pages.
''' </summary>
Public Class AccessRuleTests

    <Fact>
    Public Sub SetAccess_KeepsPagesWithinTheirGroup_AndGroupsWithinTheProgram()
        Dim acc As New clsPgmAccs
        acc.AccessLevel = "App_2 CV_21110 SI_222110222110 ADM_00000000000 PDA_0"

        acc.SetAccess("tCV_Today", 2)
        Assert.Equal(2, acc.GetAccess("tCV_Today"))
        acc.SetAccess("tADM", 3)
        Assert.Equal(0, acc.GetAccess("tADM"))

        acc.SetAccess("tSI", 1)
        Assert.Equal(1, acc.GetAccess("tSI_General"))
        Assert.Equal(0, acc.GetAccess("tSI_Alerts"))
        acc.SetAccess("tSI_General", 2)
        Assert.Equal(1, acc.GetAccess("tSI_General"))
        Assert.Equal(2, acc.GetHighestLevel("tCV"))

        acc.SetAccess("tApp", 1)
        Assert.Equal(1, acc.GetAccess("tCV"))
        Assert.Equal(1, acc.GetAccess("tCV_Today"))
    End Sub

    <Fact>
    Public Sub AccessLevel_GivesPagesMissingFromAnOlderString_TheLevelOfThePageTheyCameFrom()
        Dim acc As New clsPgmAccs
        acc.AccessLevel = "App_2 SI_221120210"
        Assert.Equal(2, acc.GetAccess("tSI_Procedures"))
        Assert.Equal(2, acc.GetAccess("tSI_IHPs"))
        Assert.Equal(0, acc.GetAccess("tSI_Comments"))
        Assert.Contains(" SI_221120210220 ", acc.AccessLevel)
    End Sub
End Class

''' <summary>The check behind the windows' number boxes (the others take the box itself, a WPF control).</summary>
Public Class FieldRuleTests

    <Fact>
    Public Sub FirstValidNos_KeepsTheLongestLeadingNumber()
        Assert.Equal("12", FldValidation.FirstValidNos("12a3"))
        Assert.Equal("2.5", FldValidation.FirstValidNos("2.5x"))
        Assert.Equal("0", FldValidation.FirstValidNos("x"))
    End Sub
End Class

''' <summary>
''' The report criteria on the SQL Server stand-in: every field names a column its table has, so
''' the reports' SQL built from them runs.
''' </summary>
Public Class RestDatabaseTests

    <Fact>
    Public Sub ReportCriteria_EveryFieldSelectsAColumnOfItsTable()
        Dim connStr As String = StartOnDb("RenneFen_Crit")
        Dim crit As New RptCriteria(0)
        Assert.True(crit.Count > 100)
        Using cn As New SqlConnection(connStr)
            cn.Open()
            For Each si As DorvaLor.sqlItem In crit
                If si.Type <> DorvaLor.sqlItem.sqlItemType.SQL Then Continue For
                Using cmd As New SqlCommand("SELECT " & si.ColumnName & " FROM " & si.TableName & " WHERE 1 = 0", cn)
                    Dim ex As Exception = Record.Exception(Sub() cmd.ExecuteReader().Close())
                    Assert.True(ex Is Nothing, si.DisplayText & ": " & si.TableName & "." & si.ColumnName)
                End Using
            Next
        End Using
    End Sub
End Class

''' <summary>The database the tests here start the program on.</summary>
Friend Module RestTestDb

    ''' <summary>A new database with one school, opened the way NA_Start opens it.</summary>
    Friend Function StartOnDb(ByVal dbName As String) As String
        Dim folder As String = Path.Combine(Path.GetTempPath(), dbName & "_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Dim ini As String = Path.Combine(folder, "NursesAide.ini")
        File.WriteAllLines(ini, {"[Database]", "Database_Type=1",
                                 "[SQL-Express]", "Data_Source=" & folder, "Initial_Catalog=" & dbName, "UserID=nurse"})
        Dim globs As New clsGlobals With {.IniFile = ini}
        Dim db As New Acc_DB()
        Acc_DB.Share_Globals = globs
        db.EstablishConnection(GenDB.Build_ConnectionString(globs.DBType, ini))
        db.School_No = 1
        Call New Schools().DB_AddRec(New School With {.School_No = 1, .School_Name = "Lincoln", .State = "TX", .Nurse_Initials = "AB"})

        ProjStuf.uiAppPath_data = folder & Path.DirectorySeparatorChar
        Assert.True(ProjStuf.Init_DB("/F " & ini))
        Return ProjStuf.NA_Globals.ConnectionStringMain
    End Function
End Module
