Public Class clsIProcCounts
    Inherits GenericReport
    Public Sub New()
        MyBase.ActiveReport = Nothing
        MyBase.ReportName = "ProcCounts"

        RptStuf.Open_IRpts.Fill_Defaults(Me)

        SubReportNo = 1
        Title = "Counts of Procedures Completed"
        RecordDescrip = "# of Proc Records"

        KeyName = clsRptList.Get_Next_Key()

        'Customize table(s) for report
        TableList.Add("Visit_Procs")
        TableList.Add("vwHighest_Revno")

        'select fields
        Select_String = "1.Proc_No, 0.Visit_Date"
        FileName = RptStuf.AppPath_data & "Reports\rptProcCounts.htm"
    End Sub

    ''' <summary>Gets or sets the active report.</summary>
    Public Overrides Property ActiveReport As NABaseRpt
        Get
            'don't need this test but good to get dependencies between classes back
            If MyBase.ActiveReport Is Nothing Then
                MyBase.ActiveReport = New RptMedCounts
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
        Dim strSelect = ""

        Dim strTbl = Share_Rpts.Table_Abbr("Visit_Procs")

        If strSQL.Length > 0 Then
            strSQL = strSQL & " And "
        Else
            strSQL = "Where "
        End If
        ' Proc_No > 0 drops zero, negative and NULL numbers; the Proc_Start test below does the
        ' same for Proc_Start.
        strSQL = strSQL & strTbl & ".Proc_No > 0"
        strSQL = strSQL & " And " & strTbl & ".Proc_Start > 0"

        Select Case typ
            Case 0
                ' Count(*) counts every joined row, not distinct procedures.
                strSelect = "Select Count(*)"
            Case 1
                ' Proc_No is renamed Med_Code for the RptMedCounts layout. The Replace only hits
                ' text exactly equal to alias.Proc_No.
                strSelect = "Select " & sqlClause_Select.Replace(strTbl & ".Proc_No", "Cast(" & strTbl & ".Proc_No as varchar(3)) as Med_Code")
                ' Sorts on the numeric Proc_No, so 9 comes before 10 even though Med_Code is text.
                strSQL = strSQL & " Order By " & strTbl & ".Proc_No"
        End Select

        'Get the sql select/from clause and the sql where/orderby clause
        strSQL = strSelect & " " & sqlClause_From & " " & strSQL

        Return strSQL
    End Function

End Class
