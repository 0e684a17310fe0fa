Imports System.IO
Imports NAV4_DBAcc
Imports Xunit

''' <summary>
''' NA_Start's steps that open no window, run on the SQL Server stand-in: Init_DB connects from the
''' .ini file and loads the login's schools, SetUserData sets up the logged-on nurse.
''' </summary>
Public Class StartOnDatabaseTests

    <Fact>
    Public Sub InitDB_ConnectsFromTheIni_AndSetUserData_SetsUpTheLoggedOnNurse()
        Dim folder As String = Path.Combine(Path.GetTempPath(), "RenneFenTests_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Dim ini As String = Path.Combine(folder, "NursesAide.ini")
        File.WriteAllLines(ini, {"[Database]", "Database_Type=1",
                                 "[SQL-Express]", "Data_Source=" & folder, "Initial_Catalog=RenneFen_Test", "UserID=nurse"})
        Seed(ini)

        ProjStuf.uiAppPath_data = folder & Path.DirectorySeparatorChar
        Assert.True(ProjStuf.Init_DB("/F " & ini))
        Assert.Equal(ProjStuf.UserType.StandAlone, ProjStuf.CurrentUser)
        Assert.Equal(1S, ProjStuf.Lcl_School.School_No)
        Assert.Equal("Lincoln", ProjStuf.Lcl_School.School_Name)

        ProjStuf.SetUserData(ProjStuf.NA_Globals.ConnectionStringMain, 1S, "AB", True)
        Assert.Equal("AB", ProjStuf.NA_Globals.NursesInitials)
        Assert.Equal("AB", ProjStuf.NA_Users(ProjStuf.curUser).Initials)
        Assert.StartsWith("App_2 CV_11110 ", ProjStuf.UserAccess.AccessLevel)
        Assert.Equal(1S, ProjStuf.NA_Globals.UserLevel)
        Assert.Equal("AB", Acc_DB.Share_TblsUpdated.Initials)
        Assert.Contains(ProjStuf.studlst_All, Function(s) s.Student_Name.Contains("Doe"))
        ' A nurse allowed only "Visit_Sumry" gets that report, not "MedCodeVisit_Sumry" that ends with it.
        Dim rpts As New clsPgmAccs With {.AccessLevel = "App_2 Visit_Sumry"}
        Assert.Equal(1, rpts.GetAccess("rVst_Visit_Sumry"))
        Assert.Equal(0, rpts.GetAccess("rVst_MedCodeVisit_Sumry"))

        ProjStuf.SetUserData(ProjStuf.NA_Globals.ConnectionStringMain, 1S, "ZZ", False)
        Assert.Equal(-1, ProjStuf.curUser)
        Assert.Equal(New clsPgmAccs With {.AccessLevel = ProjStuf.cDfltAccessLevel}.AccessLevel, ProjStuf.UserAccess.AccessLevel)
    End Sub

    ''' <summary>
    ''' One school, one nurse and one student, written through NAV4_DBAcc.
    ''' </summary>
    Private Shared Sub Seed(ByVal ini As String)
        Dim globs As New clsGlobals With {.IniFile = ini}
        Dim db As New Acc_DB()
        Acc_DB.Share_Globals = globs
        db.EstablishConnection(GenDB.Build_ConnectionString(globs.DBType, ini))
        db.School_No = 1
        Acc_DB.Share_TblsUpdated.Initials = "AB"   ' seeded as the nurse would, after her login

        Dim schl As New School With {.School_No = 1, .School_Name = "Lincoln", .State = "TX", .Nurse_Initials = "AB"}
        Call New Schools().DB_AddRec(schl)
        Dim nurse As New NA_User(1, "AB", "Ann Brown") With {.Password = "pw", .Access_Level = "App_2 CV_11110"}
        Call New NA_Users().DB_AddRec(nurse)
        Dim kid As New Student With {.Last_Name = "Doe", .First_Name = "Jane", .Gender = "F", .Date_of_Birth = #3/4/2015#, .School_No = 1}
        Call New Students().DB_AddRec(kid)
    End Sub

End Class
