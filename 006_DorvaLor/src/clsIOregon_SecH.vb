Imports NAV4_DBAcc

''' <summary>Report object for the State Specific Oregon Health Assessment report.</summary>
Public Class clsIOregon_SecH
    Inherits GenericReport
    ''' <summary>Initializes a new instance of the <see cref="clsIOregon_SecH"/> class.</summary>
    Public Sub New()
        MyBase.ActiveReport = Nothing
        MyBase.ReportName = "Oregon_SecH"

        RptStuf.Open_IRpts.Fill_Defaults(Me)

        Title = "Section H Report"
        RecordDescrip = "# of Students to check"

        KeyName = clsRptList.Get_Next_Key()

        'select fields
        '07/14/22 added gender, birthdate, yr_started_k, enrolled
        Select_String = "0.Student_Key, 0.Gender, 0.Date_of_Birth, 0.Yr_Started_K, 0.Enrolled"

        FileName = RptStuf.AppPath_data & "Reports\rptSectionH.htm"
    End Sub

    ''' <summary>Gets or sets the active report.</summary>
    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then
                MyBase.ActiveReport = New RptOregon_SecH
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
        ' Trim makes whitespace-only criteria count as empty, so the clause then starts with
        ' Where.
        Dim strSQL As String = RptStuf.SQL_Stmt_Get(Me).Trim
        Dim strSelect = ""
        Dim strTblStud As String = Share_Rpts.Table_Abbr(MainTable)

        If strSQL.Length > 0 Then
            strSQL = strSQL & " And "
        Else
            strSQL = "Where "
        End If
        '07/14/22 limit history years
        strSQL = strSQL & strTblStud & ".Yr_Started_K Between " & SharedFns.Get_Yr_Started_K(12) & " And " & SharedFns.Get_Yr_Started_K(0)

        ' The Yr_Started_K range runs from Get_Yr_Started_K(12) to Get_Yr_Started_K(0). Between is
        ' inclusive, and the first bound must not exceed the second or no rows match. Any other
        ' typ returns the Where clause alone.
        Select Case typ
            Case 0
                strSelect = "Select Count(Distinct " & strTblStud & ".Student_Key)"
                strSelect = strSelect & " " & sqlClause_From
                strSQL = strSelect & " " & strSQL
            Case 1
                ' Uses Select_String as written and adds no Order By, so row order is left to the
                ' server.
                strSelect = "Select Distinct " & Select_String
                'Get the sql select/from clause and the sql where/orderby clause
                strSQL = strSelect & " " & sqlClause_From & " " & strSQL
        End Select

        Return strSQL
    End Function
End Class
