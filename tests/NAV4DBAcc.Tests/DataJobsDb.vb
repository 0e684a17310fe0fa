Imports System.IO
Imports NAV4_DBAcc

''' <summary>
''' One database for the data-job tests, on the SQL Server stand-in, joined to 001 as the program's
''' start joins it: the connection string from the INI file, New Acc_DB, Acc_DB.Share_Globals,
''' EstablishConnection, the school, and the nurse's initials for the change log. 001 keeps this
''' state in shared fields, so each test joins again (other tests may have joined elsewhere).
''' </summary>
Friend Module DataJobsDb
    Friend ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "nav4_jobs_" & Guid.NewGuid.ToString("N"))
    Friend ReadOnly Ini As String = Path.Combine(Folder, "NursesAide.ini")
    Private nextKey As Integer = 100

    Friend Function Join() As Acc_DB
        If Not File.Exists(Ini) Then
            Directory.CreateDirectory(Folder)
            File.WriteAllLines(Ini, {"[Database]", "Database_Type=1",
                                     "[SQL-Express]", "Data_Source=" & Folder, "Initial_Catalog=NursesAide", "UserID=nurse"})
        End If
        Dim globs As New clsGlobals With {.IniFile = Ini}
        Dim db As New Acc_DB()
        Acc_DB.Share_Globals = globs
        db.EstablishConnection(GenDB.Build_ConnectionString(globs.DBType, Ini))
        db.School_No = 1
        Acc_DB.Share_TblsUpdated.Initials = "AB"
        Return db
    End Function

    ''' <summary>A student key no other test uses.</summary>
    Friend Function NewKey() As Integer
        nextKey += 1
        Return nextKey
    End Function

    ''' <summary>Rows of a table that meet a condition, counted by SQL.</summary>
    Friend Function Rows(db As Acc_DB, table As String, where As String) As Integer
        Return CInt(db.ScalarResult(1, "Select count(*) From " & table & " Where " & where))
    End Function
End Module
