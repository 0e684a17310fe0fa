Imports System.IO
Imports NAV4_DBAcc
Imports Xunit

''' <summary>
''' A new, empty database on the SQL Server stand-in, joined to 001 as the program's start joins
''' it: New Acc_DB, then Acc_DB.Share_Globals with the connection string. 001 keeps this state in
''' shared fields, so the tests that use it run one at a time in the "Database" collection.
''' </summary>
Friend Module RuleDb
    Friend Function Open(name As String) As Acc_DB
        Dim folder As String = Path.Combine(Path.GetTempPath(), "nav4_" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(folder)
        Dim db As New Acc_DB()
        Acc_DB.Share_Globals = New clsGlobals With {
            .ConnectionStringMain = "Data Source=" & folder & ";Initial Catalog=" & name & ";User ID=nurse;Password=pw"}
        db.School_No = 1
        Return db
    End Function
End Module

<CollectionDefinition("Database", DisableParallelization:=True)>
Public Class DatabaseCollection
End Class
