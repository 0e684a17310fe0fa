' Does with NAV4_DBAcc what the program's start does: builds the connection string from the INI
' file, creates Acc_DB, shares the globals, then adds a student and reads it back. It runs on the
' SQL Server stand-in (stubs/System.Data.SqlClient), which keeps the database in the file
' NursesAide_Example.db beside the example (the INI's Data_Source folder and Initial_Catalog).
Imports System.IO
Imports NAV4_DBAcc

Module Program

    Sub Main()
        Dim folder As String = AppContext.BaseDirectory
        Environment.CurrentDirectory = folder      ' the program's log files go beside it
        Dim ini As String = Path.Combine(folder, "NursesAide.ini")
        File.WriteAllLines(ini, {"[Database]", "Database_Type=1",
                                 "[SQL-Express]", "Data_Source=" & folder, "Initial_Catalog=NursesAide_Example", "UserID=nurse"})

        Dim globs As New clsGlobals With {.IniFile = ini}
        Dim db As New Acc_DB()
        Acc_DB.Share_Globals = globs
        db.EstablishConnection(Build_ConnectionString(globs.DBType, ini))
        db.School_No = 1
        Acc_DB.Share_TblsUpdated.Initials = "AB"   ' the nurse who logged in

        Dim kid As New Student With {.Last_Name = "Doe", .First_Name = "Jane", .Gender = "F", .Date_of_Birth = #3/4/2015#}
        Dim studs As New Students()
        studs.DB_AddRec(kid)

        Dim back As New Students()
        back.Get_Students(kid.Student_Key)
        Console.WriteLine("Student " & back(0).Student_Key & ": " & back(0).FullName & ", born " & back(0).Date_of_Birth.ToString("yyyy-MM-dd"))
    End Sub

End Module
