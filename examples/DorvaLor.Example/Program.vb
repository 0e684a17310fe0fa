' Runs one report of DorvaLor, the student list, to an HTML file, as the program runs it: the
' start's globals, Acc_DB and clsRptList, then the report from its name with its clauses, submitted
' to a file. It runs on the SQL Server stand-in (stubs/System.Data.SqlClient), which keeps the
' database in DorvaLor_Example.db in the output folder, and on the report engine stand-in.
' Usage: DorvaLor.Example [output.htm]
Imports System.Data.Common
Imports System.IO
Imports DorvaLor
Imports NAV4_DBAcc

Module Program

    ''' <summary>Where PrtRpt stands for a running report: its progress, count and cancel.</summary>
    Public Class Progress
        Public Property Progress As Integer
        Public Property numRecs As Integer
        Public Property Cancelled As Boolean
    End Class

    Sub Main(args As String())
        Dim folder As String = AppContext.BaseDirectory
        Dim outFile As String = If(args.Length > 0, Path.GetFullPath(args(0)), Path.Combine(folder, "StudLst.htm"))
        File.Delete(Path.Combine(folder, "DorvaLor_Example.db"))
        Dim globs As New clsGlobals With {.IniFile = Path.Combine(folder, "NursesAide.ini"),
            .ConnectionStringMain = "Data Source=" & folder & ";Initial Catalog=DorvaLor_Example;User ID=nurse;Password=pw"}
        Dim db As New Acc_DB()
        Acc_DB.Share_Globals = globs
        db.School_No = 1
        ' A school and two students. The connection type is named by string: the stand-in and the
        ' real package both declare it.
        Using cn As DbConnection = CType(Activator.CreateInstance(Type.GetType("System.Data.SqlClient.SqlConnection, System.Data.SqlClient")), DbConnection)
            cn.ConnectionString = globs.ConnectionStringMain
            cn.Open()
            For Each row As Object() In {New Object() {"INSERT INTO Schools (School_No, School_Name, State) VALUES (1, @p0, 'OR')", "Lincoln Elementary"},
                                         New Object() {"INSERT INTO Students (Student_Key, School_No, Last_Name, First_Name, Gender, Date_of_Birth) VALUES (1, 1, @p0, @p1, 'F', @p2)", "Doe", "Jane", #3/4/2015#},
                                         New Object() {"INSERT INTO Students (Student_Key, School_No, Last_Name, First_Name, Gender, Date_of_Birth) VALUES (2, 1, @p0, @p1, 'M', @p2)", "Roe", "Rick", #6/9/2015#}}
                Using cmd As DbCommand = cn.CreateCommand()
                    cmd.CommandText = CStr(row(0))
                    For i As Integer = 1 To row.Length - 1
                        Dim p As DbParameter = cmd.CreateParameter()
                        p.ParameterName = "@p" & (i - 1) : p.Value = row(i) : cmd.Parameters.Add(p)
                    Next
                    cmd.ExecuteNonQuery()
                End Using
            Next
        End Using

        Dim reports As New clsRptList("", New Error_Handler(), globs, db)
        reports.Share_Data = db
        Dim rpt As GenericReport = clsRptList.Get_RptByName("StudLst")
        Dim crit As New sqlItems
        rpt.sqlClause_Select = rpt.Select_String
        rpt.sqlClause_Where = crit.SQL_Where(rpt)
        rpt.sqlClause_From = crit.SQL_From(rpt.TableList)
        rpt.sqlClause_OrderBy = crit.SQL_OrderBy(rpt.ReportType, rpt.TableList)
        rpt.Destination = INAReport.INADestination.ToDisk
        rpt.ExportFmt = INAReport.INARptFormat.Html
        rpt.FileName = outFile
        reports.Add(rpt)
        rpt.Submit(rpt.ActiveReport, New Progress)
        Console.WriteLine("Wrote " & outFile)
    End Sub

End Module
