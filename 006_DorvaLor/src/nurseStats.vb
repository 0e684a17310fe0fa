' Defines two nurse's time report descriptors, clsINurseStats and clsINurseStats1. They share the
' RptNurseStats renderer, the template file, the selected Visit_Log columns and identical SQL
' logic. The second differs only in its name and title and in setting SubReportNo to 1. Each
' ActiveReport getter creates its renderer on the first read.
Imports NAV4_DBAcc

Public Class clsINurseStats
    Inherits GenericReport
    Public Sub New()
        MyBase.ActiveReport = Nothing
        MyBase.ReportName = "NurseStats"

        RptStuf.Open_IRpts.Fill_Defaults(Me)

        Title = "Nurse's Time"
        RecordDescrip = "Summary Report"

        KeyName = clsRptList.Get_Next_Key()

        'select fields
        '09/09/19 added Time_Out, Notes
        Select_String = "0.Student_Key, 0.Visit_No, 0.Visit_Type, 0.Visit_Date, 0.Time_In, 0.Time_Out, 0.Notes"

        FileName = RptStuf.AppPath_data & "Reports\rptNurseStats.htm"
    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then
                MyBase.ActiveReport = New RptNurseStats
            End If
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Public Overrides Function GetSQLStatement(typ As Integer) As String
        Dim strSQL As String = RptStuf.SQL_Stmt_Get(Me)
        Dim strSelect = ""
        Dim strTblVL As String = Share_Rpts.Table_Abbr("Visit_Log")

        If strSQL.Length > 0 Then
            strSQL = strSQL & " And "
        Else
            strSQL = "Where "
        End If
        '12/18/12 supress fields
        '03/11/13 more
        strSQL = strSQL & strTblVL & ".Notes Not IN('Scheduled Med missed.', 'Scheduled Proc missed.', 'Scheduled Procedure missed.')"

        Select Case typ
            Case 0
                ' Counts distinct visits by joining the key and the visit number. Student_Key 57
                ' with Visit_No 2 gives '57|2', so several rows for one visit count once.
                strSelect = "Select Count(Distinct Cast(" & strTblVL & ".Student_Key as varchar(9)) + '|' + Cast(" & strTblVL & ".Visit_No as varchar(4)))"
                ' strTblVL is reused as the suffix appended after the Where clause. Emptying it
                ' here keeps the count query free of any Order By.
                strTblVL = ""
            Case 1
                strSelect = sqlClause_Select
                ' The leading space matters because this suffix is concatenated directly onto the
                ' Where clause with no separator. The newest visits come first.
                strTblVL = " Order By " & strTblVL & ".Visit_Date desc"
        End Select

        'Get the sql select/from clause and the sql where/orderby clause
        strSQL = strSelect & " " & sqlClause_From & " " & strSQL & strTblVL

        Return strSQL
    End Function

End Class

Public Class clsINurseStats1
    Inherits GenericReport
    Public Sub New()
        MyBase.ActiveReport = Nothing
        MyBase.ReportName = "NurseStats1"

        RptStuf.Open_IRpts.Fill_Defaults(Me)

        Title = "Nurse's Time (Range)"
        RecordDescrip = "Summary Report"
        SubReportNo = 1 'just the nav level

        KeyName = clsRptList.Get_Next_Key()

        'select fields
        '09/09/19 added Time_Out, Notes
        Select_String = "0.Student_Key, 0.Visit_No, 0.Visit_Type, 0.Visit_Date, 0.Time_In, 0.Time_Out, 0.Notes"

        FileName = RptStuf.AppPath_data & "Reports\rptNurseStats.htm"
    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then
                MyBase.ActiveReport = New RptNurseStats
            End If
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Public Overrides Function GetSQLStatement(typ As Integer) As String
        Dim strSQL As String = RptStuf.SQL_Stmt_Get(Me)
        Dim strSelect = ""
        Dim strTblVL As String = Share_Rpts.Table_Abbr("Visit_Log")

        If strSQL.Length > 0 Then
            strSQL = strSQL & " And "
        Else
            strSQL = "Where "
        End If
        '12/18/12 suppress fields
        '03/11/13 more
        strSQL = strSQL & strTblVL & ".Notes Not IN('Scheduled Med missed.', 'Scheduled Proc missed.', 'Scheduled Procedure missed.')"

        Select Case typ
            Case 0
                strSelect = "Select Count(Distinct Cast(" & strTblVL & ".Student_Key as varchar(9)) + '|' + Cast(" & strTblVL & ".Visit_No as varchar(4)))"
                ' Cleared for the same reason as in clsINurseStats, so the count carries no Order
                ' By.
                strTblVL = ""
            Case 1
                strSelect = sqlClause_Select
                strTblVL = " Order By " & strTblVL & ".Visit_Date desc"
        End Select

        'Get the sql select/from clause and the sql where/orderby clause
        strSQL = strSelect & " " & sqlClause_From & " " & strSQL & strTblVL

        Return strSQL
    End Function

End Class
