' Configures the Glucometer Report over the main table joined to Students and Visit_Special, and
' builds its own SQL. The user's filter from SQL_Stmt_Get is extended to require a student last
' name and a Visit_Type of 'Diabetes'. Typ 0 counts distinct students, and typ 1 selects distinct
' rows ordered by the user's ordering with newest Visit_Date first.
Imports GrapeCity.ActiveReports
Imports NAV4_DBAcc
Imports DorvaLor.RptStuf.Open_IRpts

Public Class clsIDiabetes
    Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing
        ReportName = "Diabetes"
        Open_IRpts.Fill_Defaults(Me)
        SubReportNo = 1
        Title = "Glucometer Report"
        RecordDescrip = "# of Students to check"
        KeyName = clsRptList.Get_Next_Key()

        TableList.Add("Students")
        TableList.Add("Visit_Special")
        Select_String = "0.Student_Key, 1.Last_Name, 1.First_Name, 1.Middle_Initial, 1.Student_ID, " _
       & "1.Date_of_Birth, 1.Gender, 0.Visit_No, 0.Visit_Date"
        FileName = AppPath_data & "Reports\rptGlucometer.htm"
        ReviewFlag = 1
        ReviewType = 0
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptGeneric
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        Dim stmt As String
        Dim ordr As String = ""
        Dim ordr1 As String = ""
        Dim tbla As String = Table_Abbr(MainTable)
        Dim abbr1 As String = Table_Abbr("Students")
        stmt = RptStuf.SQL_Stmt_Get(Me).Trim
        If stmt.Length > 0 Then
            stmt &= " And "
        Else
            stmt = "Where "
        End If
        stmt &= abbr1 & ".Last_Name Is Not NULL"
        stmt &= " And " & Table_Abbr("Visit_Special") & ".Visit_Type = 'Diabetes'"
        Select Case typ
            Case 0 'Count Query Call
                ordr = "Select Count(Distinct " & tbla & ".Student_Key)"
            Case 1 'Join Query
                ordr1 = sqlClause_OrderBy
                ' DistinctWithSort receives the ordering as the user chose it, before the
                ' Visit_Date sort is added below.
                ordr = "Select Distinct " & DistinctWithSort(Select_String, ordr1)
                If ordr1.Length > 0 Then
                    ' A user ordering that already names VISIT_DATE is kept as is; otherwise
                    ' Visit_Date desc becomes its last key. With no ordering, it becomes the only
                    ' key.
                    If Not ordr1.ToUpper.Contains("VISIT_DATE") Then ordr1 &= ", " & tbla & ".Visit_Date desc"
                Else
                    ordr1 = "Order By " & tbla & ".Visit_Date desc"
                End If
                stmt &= " " & ordr1
        End Select
        ' Any other typ leaves ordr empty, so only the From and Where clauses are returned.
        stmt = ordr & " " & sqlClause_From & " " & stmt
        Return stmt
    End Function
End Class
