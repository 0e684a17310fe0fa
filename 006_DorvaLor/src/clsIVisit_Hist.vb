' Defines a visit history report that joins visit log rows with student fields. It builds its SQL
' in one of two modes: a distinct count, or a full row query with ordering. The constructor sets
' the report metadata and the column list. ActiveReport supplies a detail report object when none
' is set. GetSQLStatement joins a select prefix, the shared From clause and the statement text
' from SQL_Stmt_Get into one query.
Imports NAV4_DBAcc
Public Class clsIVisit_Hist
    Inherits GenericReport
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            ' Creates RptVisit_Dtl on first read, so the Nothing assigned by the constructor
            ' becomes a fresh detail report when it is first used.
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptVisit_Dtl
            Return MyBase.ActiveReport
        End Get
        Set(ByVal value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
    Public Sub New()
        ActiveReport = Nothing
        'set up report columns for our report
        ReportName = "Visit_Hist"
        Call Open_IRpts.Fill_Defaults(Me) '                       ...default fonts, ...
        SubReportNo = 1
        Title = "Visit History"
        RecordDescrip = "# of Visits"
        KeyName = clsRptList.Get_Next_Key()
        TableList.Add("Students")
        Select_String = "0.Student_Key, 0.Visit_No, 0.Revision_No, 0.Visit_Type, 0.On_Going, 0.Visit_Date, 0.Time_In, 0.Time_Out, 0.Admitted_By, " &
          "0.ReleaseTo, 0.Student_Explanation, 0.Pain_Level_In, 0.Pain_Level_Out, 0.Temperature, 0.Notes, 0.Last_Changed, 0.SentFrom, " &
          "0.Contacted, 0.School_No as VSchool_No, 1.Last_Name, 1.First_Name, 1.Middle_Initial, 1.Gender, 1.Date_of_Birth, 1.Yr_Started_K, " &
          "1.Teacher_Key, 1.Insurance_Type, 1.CustomYN_1, 1.CustomYN_2, 1.CustomYN_3, 1.Custom, 1.Custom2, 1.Custom_Date, " &
          "1.Student_ID, 1.School_No, 1.Last_School_No"
        FileName = AppPath_data & "Reports\rptVisit_Hist.htm"
        ReviewFlag = 1
        ReviewType = 0
    End Sub
    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        Dim sc As String = SQL_Stmt_Get(Me)
        Dim sc1 As String = ""
        Dim tbl As String = Share_Rpts.Table_Abbr("Visit_Log") & "."
        Select Case typ
            ' Mode 0 counts distinct values of countColumn and adds no Order By.
            Case 0
                sc1 = "Select Count(Distinct "
                sc1 += countColumn + ")"
            Case 1
                sc1 = "Select Distinct " & tbl & "*"
                Dim sc2 As String = sqlClause_OrderBy
                If sc2.Length > 0 Then
                    ' Example: "Order By Last_Name" becomes "Order By Last_Name, <abbr>.Visit_Date
                    ' desc, <abbr>.Time_In", so visits sort newest first within each name.
                    If Not sc2.ToLower.Contains("visit_date") Then
                        sc2 += ", " & tbl & "Visit_Date desc"
                    End If
                    If Not sc2.ToLower.Contains("time_in") Then
                        sc2 += ", " & tbl & "Time_In"
                    End If
                Else
                    sc2 = "Order By " & tbl & "Visit_Date desc, " & tbl & "Time_In"
                End If
                Dim scol As List(Of String) = Share_Rpts.Get_ColumnList(sc2)
                For i As Integer = 0 To scol.Count - 1
                    ' Sort columns from other tables are added to the select list because a Select
                    ' Distinct query must select the columns it orders by.
                    If Not scol(i).StartsWith(tbl) Then sc1 += ", " & scol(i)
                Next
                sc += " " & sc2
        End Select
        sc = sc1 & " " & sqlClause_From & " " & sc
        Return sc
    End Function
End Class
