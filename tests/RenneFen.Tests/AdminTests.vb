Imports System.Data.SqlClient
Imports System.IO
Imports NAV4_DBAcc
Imports Xunit

''' <summary>
''' The Admin window's jobs that run without a window: archiving students to a file and reading
''' them back (AdminDB, shared with EndOfYear), and the access rules its tabs are removed by.
''' Build_SQL_Clauses, the colour-scheme editing and Set_Access_Lvl sit inside the window class
''' and cannot run here without one.
''' </summary>
Public Class AdminTests

    <Fact>
    Public Sub ArchivedStudent_MovesToTheArchivedSchool_AndImportBringsTheRecordsBack()
        ' The GUID gives each run its own folder, so the database files and logs from other runs
        ' cannot collide.
        Dim folder As String = Path.Combine(Path.GetTempPath(), "RenneFenAdmin_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Dim ini As String = Path.Combine(folder, "NursesAide.ini")
        ' Build_ConnectionString reads this .ini: database type 1 with the SQL-Express section
        ' whose data source is the temp folder.
        File.WriteAllLines(ini, {"[Database]", "Database_Type=1",
                                 "[SQL-Express]", "Data_Source=" & folder, "Initial_Catalog=RenneFen_Admin", "UserID=nurse"})
        Dim globs As New clsGlobals With {.IniFile = ini}
        Dim db As New Acc_DB()
        ' Share_Globals is set before EstablishConnection, because the record classes used below
        ' reach the connection through this shared state.
        Acc_DB.Share_Globals = globs
        Dim connStr As String = GenDB.Build_ConnectionString(globs.DBType, ini)
        db.EstablishConnection(connStr)
        db.School_No = 1
        Acc_DB.Share_TblsUpdated.Initials = "AB"   ' the nurse the login names in the change log
        globs.ConnectionStringMain = connStr
        ' AdminDB gets its connection string and error log from ProjStuf, so both are set to this
        ' test's database and folder.
        ProjStuf.NA_Globals = globs
        ProjStuf.errhdlr = New Error_Handler With {.log_name = Path.Combine(folder, "error.log")}

        Dim notes As String = "Allergic" & vbTab & "peanuts" & vbCrLf & "see nurse \ office"
        Call New Students().DB_AddRec(New Student With {.Last_Name = "Doe", .First_Name = "Jane", .Gender = "F",
                                                       .Date_of_Birth = #3/4/2015#, .School_No = 1, .Notes = notes})
        ' The key is read back because the database assigns it when the student is added.
        Dim key As Integer = CInt(Scalar(connStr, "SELECT Student_Key FROM Students WHERE Last_Name = @n", "Doe"))
        ' The immunization row makes the export carry a child table, not only the student row.
        Exec(connStr, "INSERT INTO Immunizations (Student_Key, Immuniz_Code, Treatment_No) VALUES (@k, 3, 1)", key)

        Dim archiveFile As String = Path.Combine(folder, "Backup", "Archive.txt")
        ' The first argument is a SQL condition fragment for the key. With "Yes" the student moves
        ' to school 999, Last_School_No keeps 1, and the immunizations leave the database.
        Assert.True(AdminDB.Export_Students(" = " & key.ToString, archiveFile, "Yes"))
        Assert.Contains("[Students]", File.ReadAllText(archiveFile))
        Assert.Equal(999, CInt(Scalar(connStr, "SELECT School_No FROM Students WHERE Student_Key = @n", key)))
        Assert.Equal(1, CInt(Scalar(connStr, "SELECT Last_School_No FROM Students WHERE Student_Key = @n", key)))
        Assert.Equal(0, CInt(Scalar(connStr, "SELECT COUNT(*) FROM Immunizations WHERE Student_Key = @n", key)))

        ' Import returns the number of students read, 1. The school, the notes and the
        ' immunization row are all restored.
        Assert.Equal(1, AdminDB.Import_Students(archiveFile))
        Assert.Equal(1, CInt(Scalar(connStr, "SELECT School_No FROM Students WHERE Student_Key = @n", key)))
        Assert.Equal(notes, CStr(Scalar(connStr, "SELECT Notes FROM Students WHERE Student_Key = @n", key)))
        Assert.Equal(1, CInt(Scalar(connStr, "SELECT COUNT(*) FROM Immunizations WHERE Student_Key = @n", key)))

        ' With "Complete" the same export, here through an IN(...) fragment, deletes the student
        ' row outright.
        Assert.True(AdminDB.Export_Students(" IN(" & key.ToString & ")", archiveFile, "Complete"))
        Assert.Equal(0, CInt(Scalar(connStr, "SELECT COUNT(*) FROM Students WHERE Student_Key = @n", key)))
    End Sub

    <Fact>
    Public Sub AccessLevel_GivesEachAdminTabItsLevel()
        Dim acc As New clsPgmAccs
        ' The asserted levels are School 1, Staff 0, Reports 2 and Colors 0, and GetHighestLevel
        ' gives 2, the highest digit in the ADM part.
        acc.AccessLevel = "App_2 CV_22110 SI_22211022211 ADM_21011112210 PDA_2"
        Assert.Equal(1, acc.GetAccess("tADM_School"))
        Assert.Equal(0, acc.GetAccess("tADM_Staff"))
        Assert.Equal(2, acc.GetAccess("tADM_Reports"))
        Assert.Equal(0, acc.GetAccess("tADM_Colors"))
        Assert.Equal(2, acc.GetHighestLevel("tADM"))
        ' The 11-digit SI part of an older string gains its Comments digit (the Alerts level).
        Assert.StartsWith("App_2 CV_22110 SI_222110222110 ADM_21011112210 PDA_2", acc.AccessLevel)
    End Sub

    Private Shared Function Scalar(ByVal connStr As String, ByVal sql As String, ByVal n As Object) As Object
        Using conn As New SqlConnection(connStr)
            conn.Open()
            Using cmd As New SqlCommand(sql, conn)
                cmd.Parameters.AddWithValue("@n", n)
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    Private Shared Sub Exec(ByVal connStr As String, ByVal sql As String, ByVal k As Integer)
        Using conn As New SqlConnection(connStr)
            conn.Open()
            Using cmd As New SqlCommand(sql, conn)
                cmd.Parameters.AddWithValue("@k", k)
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

End Class
