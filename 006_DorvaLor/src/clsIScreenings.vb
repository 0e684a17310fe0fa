'''<summary>Report object for All Screenings report.</summary>
Public Class clsIScreenings
    Inherits GenericReport
    Public Sub New()
        MyBase.ActiveReport = Nothing
        MyBase.ReportName = "Screenings"

        RptStuf.Open_IRpts.Fill_Defaults(Me)

        Title = "All Screenings"
        RecordDescrip = "# of Students"
        allowFlatFileCreation = True

        KeyName = clsRptList.Get_Next_Key()

        'Customize table(s) for report
        TableList.Add("Screenings")

        'select fields
        '9/07/24 added DOB, Gender, Yr_Started_K
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Student_ID, 0.Date_of_Birth, 0.Gender, 0.Yr_Started_K, 0.School_No"
        'FROM clause for SQL statement will be built from the tables involved in select/sortby/criteria fields;
        '  primary key table records will be returned on the main from clause
        FileName = RptStuf.AppPath_data & "Reports\rptScreenings.htm"

        'list supertool forms/etc this report will greyout
        ReviewFlag = 1
        ReviewType = -10 'scrns
    End Sub

    ''' <summary>Gets or sets the active report.</summary>
    Public Overrides Property ActiveReport As NABaseRpt
        Get
            'don't need this test but good to get dependencies between classes back
            If MyBase.ActiveReport Is Nothing Then
                MyBase.ActiveReport = New RptScreenings
            End If
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    ''' <summary>Gets the SQL statement for this report.</summary>
    ''' <param name="typ">Type: 0=num recs, 1=sql stmt, 2=sql stmt no rowcnt</param>
    Public Overrides Function GetSQLStatement(typ As Integer) As String
        Dim strSQL As String = RptStuf.SQL_Stmt_Get(Me)
        Dim strSelect = ""
        Dim strTblStud As String = Share_Rpts.Table_Abbr(MainTable)

        'v4.9 add screening type to criteria; parse from BodyText
        If BodyText.Length <> 0 AndAlso String.Compare(BodyText, "(All)") <> 0 AndAlso strSQL.ToLower.Contains("student_key is not null") Then
            ' Added only when BodyText is non-empty and not exactly "(All)" (case-sensitive), and
            ' the criteria already contain "student_key is not null", so it always extends an
            ' existing clause. Quotes are doubled to keep the value a single literal.
            strSQL = strSQL & " And " & Share_Rpts.Table_Abbr("Screenings") & ".Screening_Type = '" & BodyText.Replace("'", "''") & "'"
        End If

        Select Case typ
            Case 0
                strSelect = "Select count(Distinct " & strTblStud & ".Student_Key)"
            ' Typ 2 builds the same statement but keeps Screenings in TableList.
            Case 1, 2
                Dim strTbl As String = Share_Rpts.Table_Abbr("Screenings")
                strSelect = "Select Distinct " & Share_Rpts.DistinctWithSort(Select_String, sqlClause_OrderBy)
                'v3.9 drop the screenings table if no screening field is used
                If typ = 1 AndAlso Not strSQL.Contains(strTbl & ".") AndAlso TableList.Contains("Screenings") Then
                    ' The removal stays on this object, so later calls also run without
                    ' Screenings. Only the Where text is checked for a Screenings column.
                    TableList.Remove("Screenings")
                End If

                ' Without a user sort no Order By is added, so row order is left to the server.
                If sqlClause_OrderBy.Length > 0 Then
                    strSQL = strSQL & " " & sqlClause_OrderBy
                End If
        End Select

        'Get the sql select/from clause and the sql where/orderby clause
        strSQL = strSelect & " " & sqlClause_From & " " & strSQL

        Return strSQL
    End Function

End Class
