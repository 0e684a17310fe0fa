' Defines three visit-count reports. clsICntsList and clsICntsListSI reuse the base
' GetSQLStatement and only add a School_No default ordering for the data query (typ 1).
' clsICntsVisits builds its whole statement itself from the user's filter, a visit-date window, a
' revision filter and a Time_In check. It then prefixes either a count (typ 0) or a distinct
' select (typ 1).
Imports GrapeCity.ActiveReports
Imports NAV4_DBAcc
Imports DorvaLor.RptStuf.Open_IRpts

Public Class clsICntsList
    Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing
        ReportName = "CntsList"
        Open_IRpts.Fill_Defaults(Me)
        Title = "Counts: Visit Details"
        RecordDescrip = "# of Visits"
        KeyName = clsRptList.Get_Next_Key()
        TableList.Insert(0, "vwHighest_Revno")
        Select_String = "1.Student_Key, 1.Visit_No, 1.Revision_No, 1.School_No"
        FileName = AppPath_data & "Reports\rptCntsList.htm"
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptCntsList
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        Dim stmt As String
        ' The default ordering is stored in sqlClause_OrderBy before the base call so the base
        ' statement is built with it; an empty or blank ordering becomes "Order By <main
        ' abbreviation>.School_No".
        If typ = 1 AndAlso sqlClause_OrderBy.Trim.Length = 0 Then
            sqlClause_OrderBy = "Order By " & Table_Abbr(MainTable) & ".School_No"
        End If
        stmt = MyBase.GetSQLStatement(typ)
        ' Reached with an empty ordering only if the base call left sqlClause_OrderBy blank; the
        ' same School_No ordering is then appended to the returned text instead.
        If typ = 1 AndAlso sqlClause_OrderBy.Trim.Length = 0 Then
            stmt &= " Order By " & Table_Abbr(MainTable) & ".School_No"
        End If
        Return stmt
    End Function
End Class
Public Class clsICntsListSI
    Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing
        ReportName = "CntsListSI"
        SubReportNo = 10
        Open_IRpts.Fill_Defaults(Me)
        Title = "Counts: Student Info"
        RecordDescrip = "# of Student records"
        KeyName = clsRptList.Get_Next_Key()
        Select_String = "0.Student_Key, 0.School_No"
        FileName = AppPath_data & "Reports\rptCntsListSI.htm"

    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptCntsList
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        Dim stmt As String
        stmt = MyBase.GetSQLStatement(typ)
        ' Unlike clsICntsList, this leaves sqlClause_OrderBy untouched and only appends the
        ' School_No ordering to the returned text when no ordering was chosen.
        If typ = 1 AndAlso sqlClause_OrderBy.Trim.Length = 0 Then
            stmt &= " Order By " & Table_Abbr(MainTable) & ".School_No"
        End If
        Return stmt
    End Function
End Class
Public Class clsICntsVisits
    Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing
        ReportName = "CntsVisits"
        Open_IRpts.Fill_Defaults(Me)
        Title = "Counts: Visit Totals"
        RecordDescrip = "# of Visits"
        KeyName = clsRptList.Get_Next_Key()
        PrintWidth = 10
        TableList.Add("Students")
        Select_String = "0.Student_Key, 0.Visit_No, 0.Visit_Date, 0.Time_In, 0.Time_Out"
        FileName = AppPath_data & "Reports\rptCntsVisits.htm"
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptCntsVisits
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        Dim stmt As String = SQL_Stmt_Get(Me)
        Dim ordr As String = ""
        Dim tbla As String = Table_Abbr(MainTable)
        ' The date window is added only when a user filter exists and that filter does not already
        ' mention .VISIT_DATE (compared in upper case).
        If stmt.Length > 0 Then
            stmt &= " And "
            If Not stmt.ToUpper.Contains(".VISIT_DATE") Then
                Dim StartDte As Date = Date.Today
                stmt &= tbla & ".Visit_Date Between "
                ' On day 10 or later StartDte stays in the current month; on days 1 to 9 it moves
                ' back one month. The lower bound is StartDte minus (Day + 1) days, and the upper
                ' bound is the last day of StartDte's month, built as a month/day/year string for
                ' CDate. On day 15 the range runs from 16 days earlier to the current month's end.
                ' On day 5 it ends on the previous month's last day.
                If StartDte.Day < 10 Then StartDte = StartDte.AddMonths(-1)
                stmt &= GenDB.Prep_Fld(StartDte.AddDays(-StartDte.Day - 1))
                stmt &= " And " & GenDB.Prep_Fld(CDate(StartDte.Month.ToString & "/" &
                    Date.DaysInMonth(StartDte.Year, StartDte.Month).ToString &
                    "/" & StartDte.Year.ToString))
                stmt &= " And "
            End If
        Else
            stmt = "Where "
        End If
        ' Adds Revision_No = 0 unless the clause text already contains Revision_No; this check is
        ' case-sensitive, unlike the Visit_Date check above.
        If Not stmt.Contains("Revision_No") Then stmt &= tbla & ".Revision_No = 0 And "
        stmt &= tbla & ".Time_In > 0"
        Select Case typ
            Case 0 'Count Query Call
                ordr = "Select Count(Distinct " & countColumn & ") " & sqlClause_From
            Case 1 'Join Query
                Dim abbr1 As String = Table_Abbr("Students")

                ordr = "Select Distinct " & DistinctWithSort(Select_String, sqlClause_OrderBy)
                ' School_No comes from the visit row when it is not null and above zero, otherwise
                ' from the joined Students row; the Order By below sorts on this computed alias.
                ordr &= ", Case When " & tbla & ".School_No is Not Null And " &
                        tbla & ".School_No > 0 Then " & tbla & ".School_No"
                ordr &= " Else " & abbr1 & ".School_No End as School_No"
                ordr &= " " & sqlClause_From
                stmt &= " Order By School_No, " & tbla & ".Visit_Date, " & tbla & ".Time_In"
        End Select
        ' For any typ other than 0 or 1, ordr stays empty and only the Where clause is returned.
        stmt = ordr & " " & stmt
        Return stmt
    End Function
End Class
