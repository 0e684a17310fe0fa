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
    Public ReadOnly Folder As String = Path.Combine(Path.GetTempPath(), "DorvaLorTests_" & Guid.NewGuid().ToString("N"))
    Public ReadOnly Db As New Acc_DB()
    Public ReadOnly Reports As clsRptList
    Private ReadOnly connStr As String

    ''' <summary>Stands where PrtRpt stands for a running report: its progress, count and cancel.</summary>
    Public Class Caller
        Public Property Progress As Integer
        Public Property numRecs As Integer
        Public Property Cancelled As Boolean
    End Class

    Public Sub New()
        Directory.CreateDirectory(Folder)
        connStr = "Data Source=" & Folder & ";Initial Catalog=Reports;User ID=nurse;Password=pw"
        Dim globs As New clsGlobals With {.ConnectionStringMain = connStr}
        Acc_DB.Share_Globals = globs
        Db.School_No = 1
        Seed()
        Reports = New clsRptList("", New Error_Handler(), globs, Db)
        Reports.Share_Data = Db
    End Sub

    Public Sub Exec(sql As String, ParamArray values As Object())
        ' The connection type is named by string: the stand-in and the real package both declare it.
        Using cn As DbConnection = CType(Activator.CreateInstance(Type.GetType("System.Data.SqlClient.SqlConnection, System.Data.SqlClient")), DbConnection),
              cmd As DbCommand = cn.CreateCommand()
            cn.ConnectionString = connStr
            cmd.CommandText = sql
            For i As Integer = 0 To values.Length - 1
                Dim p As DbParameter = cmd.CreateParameter()
                p.ParameterName = "@p" & i : p.Value = values(i) : cmd.Parameters.Add(p)
            Next
            cn.Open()
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    Private Sub Seed()
        Exec("INSERT INTO Schools (School_No, School_Name, Address1, City, State, Zip, Nurse_Name) VALUES (@p0, @p1, @p2, @p3, @p4, @p5, @p6)",
             1, "Lincoln Elementary", "1 School St", "Salem", "OR", "97301", "Nora Nurse")
        Exec("INSERT INTO Teachers (School_No, Teacher_Key, Last_Name, First_Name, Middle_Initial, Grade) VALUES (@p0, @p1, @p2, @p3, @p4, @p5)",
             1, 7, "Tanner", "Tess", "T", 2)
        Dim yrK As Integer = Date.Today.Year - 2 - If(Date.Today.Month < 8, 1, 0)
        For Each s As Object() In {New Object() {101, "Doe", "Jane", "F", #3/4/2015#},
                                   New Object() {102, "Roe", "Rick", "M", #6/9/2015#},
                                   New Object() {103, "Poe", "Pia", "F", #1/2/2016#}}
            Exec("INSERT INTO Students (Student_Key, School_No, Student_ID, Last_Name, First_Name, Middle_Initial, Date_of_Birth, Gender, Yr_Started_K, Teacher_Key, Enrolled) VALUES (@p0, 1, @p1, @p2, @p3, '', @p4, @p5, @p6, 7, @p7)",
                 s(0), "ID" & s(0).ToString, s(1), s(2), s(4), s(3), yrK, #8/20/2021#)
        Next
    End Sub

    ''' <summary>
    ''' Fills the report's clauses from the criteria as the program's PrepareReport does, runs it
    ''' to HTML through RunReport and returns the file's text.
    ''' </summary>
    Public Function Run(rpt As GenericReport, Optional crit As sqlItems = Nothing) As String
        If crit Is Nothing Then crit = New sqlItems
        Dim fn As String = Path.Combine(Folder, rpt.ReportName & "_" & rpt.SubReportNo & ".htm")
        rpt.sqlClause_Select = rpt.Select_String
        rpt.TableList = New clsSQL_Tables().Get_Tables_Needed(rpt.TableList)
        rpt.sqlClause_Where = crit.SQL_Where(rpt)
        rpt.sqlClause_From = crit.SQL_From(rpt.TableList)
        rpt.sqlClause_OrderBy = crit.SQL_OrderBy(rpt.ReportType, rpt.TableList)
        rpt.Destination = INAReport.INADestination.ToDisk
        rpt.ExportFmt = INAReport.INARptFormat.Html
        rpt.FileName = fn
        Reports.Add(rpt)
        RunReport(rpt, New Caller, False, "")
        Return If(File.Exists(fn), File.ReadAllText(fn), "")
    End Function

    Public Function Run(name As String, Optional crit As sqlItems = Nothing) As String
        Return Run(clsRptList.Get_RptByName(name), crit)
    End Function
End Class
