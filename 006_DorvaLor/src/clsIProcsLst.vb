Imports NAV4_DBAcc

Public Class clsIProcsLst
    Inherits GenericReport
    Public Sub New()
        MyBase.ActiveReport = Nothing
        MyBase.ReportName = "ProcsLst"

        RptStuf.Open_IRpts.Fill_Defaults(Me)

        SubReportNo = 5
        Title = "Procedures (current)"
        RecordDescrip = "Students w/ Procs"

        KeyName = clsRptList.Get_Next_Key()

        'Customize table(s) for report
        TableList.Add("Procedures")

        'select fields
        '8/05/24 added DOB, Gender
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Student_ID, 0.Date_of_Birth, 0.Gender"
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
        '10/05/07 get procs not over in the past
        Dim strTbl = Share_Rpts.Table_Abbr("Procedures")
        ' Keeps procedures ending today or later, plus any whose ToDate is on or before 1/3/1900.
        ' A NULL ToDate passes neither test. The parentheses keep this Or from bypassing the
        ' criteria joined by And.
        strSQL = strSQL & "(" & strTbl & ".ToDate >= " & GenDB.Prep_Fld(Date.Today)
        strSQL = strSQL & " Or " & strTbl & ".ToDate <= " & GenDB.Prep_Fld(#1/3/1900#) & ")"
        '10/19/05 screen blank procs
        strSQL = strSQL & " And " & strTbl & ".Proc_No IS Not Null"

        Select Case typ
            Case 0
                ' strTbl is reused from here for the select clause.
                strTbl = "Select count(Distinct " & strTblStud & ".Student_Key)"
            Case 1
                ' The list returns one row per distinct set of student fields, matching the count
                ' of distinct students.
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
