' Describes the monthly activity report over Visit_Log rows. It has a lazily created RptMoActivity
' renderer and its own SQL builder. GetSQLStatement builds the record count from the shared From
' and Where clauses after widening the Students join.
Imports NAV4_DBAcc

Public Class clsIMoActivity
    Inherits GenericReport
    ''' <summary>Initializes a new instance of the <see cref="clsIMoActivity"/> class.</summary>
    Public Sub New()
        MyBase.ActiveReport = Nothing
        MyBase.ReportName = "MoActivity"

        RptStuf.Open_IRpts.Fill_Defaults(Me)

        Title = "Monthly Activity"
        RecordDescrip = "Visit Recs"

        KeyName = clsRptList.Get_Next_Key()

        'select fields
        PrintWidth = 10.5
        TableList.Add("Visit_Log")
        Select_String = "0.Student_Key"

        FileName = RptStuf.AppPath_data & "Reports\rptMoActivity.xls"
    End Sub

    ''' <summary>Gets or sets the active report.</summary>
    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then
                MyBase.ActiveReport = New RptMoActivity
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
        Dim strSQL As String = ""
        Select Case typ
            Case 0
                Dim strTblVL As String = Share_Rpts.Table_Abbr("Visit_Log")
                Dim strTblStud As String = Share_Rpts.Table_Abbr("Students")
                ' Counts visits rather than joined rows. Student_Key 12 with Visit_No 3 becomes
                ' '12-3', so one visit reached through several joined rows is counted only once.
                strSQL = "Select count(distinct Cast(" & strTblVL & ".Student_Key as varchar(9)) + '-' + Cast(" & strTblVL & ".Visit_No as varchar(5)))" & " " & sqlClause_From
                ' Rewrites the join so that a Visit_Log row also matches a student whose
                ' Teacher_Key equals the log's Student_Key. The Replace changes nothing unless
                ' sqlClause_From contains the join text exactly as spelled here.
                strSQL = strSQL.Replace("On " & strTblStud & ".Student_Key = " & strTblVL & ".Student_Key", "On " & strTblStud & ".Student_Key = " & strTblVL & ".Student_Key or " & strTblStud & ".Teacher_Key = " & strTblVL & ".Student_Key") &
                         " " & sqlClause_Where

            Case 1
                strSQL = "Select Top 31 Student_Key From Students"
        End Select

        Return strSQL
    End Function
End Class
