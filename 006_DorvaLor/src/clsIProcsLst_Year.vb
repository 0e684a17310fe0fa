Imports NAV4_DBAcc

Public Class clsIProcsLst_Year
    Inherits GenericReport
    Public Sub New()
        MyBase.ActiveReport = Nothing
        MyBase.ReportName = "ProcsLstYear"

        RptStuf.Open_IRpts.Fill_Defaults(Me)

        SubReportNo = 6
        Title = "Procedures (this year)"
        RecordDescrip = "Students w/ Procs"

        KeyName = clsRptList.Get_Next_Key()

        'Customize table(s) for report
        TableList.Add("Procedures")

        'select fields
        '8/05/24 added DOB, Gender
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Student_ID, 0.Date_of_Birth, 0.Gender"
        ' Writes to rptProcsLst.htm, the same file as ProcsLst, so one run overwrites the other.
        FileName = RptStuf.AppPath_data & "Reports\rptProcsLst.htm"

        'list supertool forms/etc this report will greyout
        ReviewFlag = 1
        ReviewType = -53 'Procs
    End Sub

    ''' <summary>Gets or sets the active report.</summary>
    Public Overrides Property ActiveReport As NABaseRpt
        Get
            'don't need this test but good to get dependencies between classes back
            If MyBase.ActiveReport Is Nothing Then
                MyBase.ActiveReport = New RptMedsLst
            End If
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    ''' <summary>Gets the SQL statement for this report.</summary>
    ''' <param name="typ">Type: 0=num recs, 1=sql stmt</param>
    Public Overrides Function GetSQLStatement(typ As Integer) As String
        Dim strSQL As String = RptStuf.SQL_Stmt_Get(Me)
        Dim strTblStud As String = Share_Rpts.Table_Abbr(MainTable)

        If strSQL.Length > 0 Then
            strSQL = strSQL & " And "
        Else
            strSQL = "Where "
        End If
        '10/05/07 only get procs not over in the past
        ' 06/25/12 dim struck calling sql server for this value for as many visits as we looped through - replace with get type 23 lookup val
        '  that is fetched once per db pump in database
        Dim strTbl = Share_Rpts.Table_Abbr("Procedures")
        ' The lower bound is Get_RecentStartDate instead of today, so procedures that ended after
        ' that date are kept. A ToDate on or before 1/3/1900 still passes, and the parentheses
        ' keep this Or inside the And chain.
        strSQL = strSQL & "(" & strTbl & ".ToDate >= " & GenDB.Prep_Fld(SharedFns.Get_RecentStartDate())
        strSQL = strSQL & " Or " & strTbl & ".ToDate <= " & GenDB.Prep_Fld(#1/3/1900#) & ")"
        '10/19/05 screen blank procs
        strSQL = strSQL & " And " & strTbl & ".Proc_No IS Not Null"

        Select Case typ
            Case 0
                ' Counts distinct students, not procedures.
                strTbl = "Select count(Distinct " & strTblStud & ".Student_Key)"
            Case 1
                strTbl = "Select Distinct " & Share_Rpts.DistinctWithSort(Select_String, sqlClause_OrderBy)
                ' Without a user sort no Order By is added, so row order is left to the server.
                If sqlClause_OrderBy.Length > 0 Then
                    strSQL = strSQL & " " & sqlClause_OrderBy
                End If
        End Select

        'Get the sql select/from clause and the sql where/orderby clause
        strSQL = strTbl & " " & sqlClause_From & " " & strSQL

        Return strSQL
    End Function

End Class
