''' <summary>
''' Builds its SQL like clsIOutput except for the Visit_Type filter.
''' </summary>
Public Class clsIPulseOx
    Inherits GenericReport
    Public Sub New()
        MyBase.ActiveReport = Nothing
        MyBase.ReportName = "PulseOx"

        RptStuf.Open_IRpts.Fill_Defaults(Me)

        SubReportNo = 3
        Title = "Pulse Oximeter Report"
        RecordDescrip = "# of Students to check"

        KeyName = clsRptList.Get_Next_Key()

        'tables
        TableList.Add("Visit_Special")
        TableList.Add("Students")

        'print the following fields for each row
        Select_String = "0.Student_Key, 0.Visit_Date, 0.Time_In, 2.Last_Name, 2.First_Name, 2.Middle_Initial, 2.Student_ID, 2.Date_of_Birth, 2.Gender, 0.Visit_No"

        FileName = RptStuf.AppPath_data & "Reports\rptPulseOx.htm"

        'list supertool forms/etc this report will greyout
        ReviewFlag = 1
        'turn off the review greyout in the reports list
        ReviewType = 0

    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then
                MyBase.ActiveReport = New RptGeneric
            End If
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    ''' <summary>Get the SQL statement for this report type.</summary>
    ''' <param name="typ">0=number of records to output; 1=SQL statement.</param>
    Public Overrides Function GetSQLStatement(typ As Integer) As String

        Dim sRet As String = RptStuf.SQL_Stmt_Get(Me)
        Dim strOrderBy = ""
        Dim strSelect = ""

        ' This is the MainTable alias. Student_Key, Visit_Date and Time_In below are read from it,
        ' matching the 0. fields in Select_String.
        Dim strTblStud As String = Share_Rpts.Table_Abbr(MainTable)

        If sRet.Length > 0 Then
            sRet = sRet & " And "
        Else
            sRet = "Where "
        End If
        ' Visits whose joined student has no Last_Name are left out of both the count and the
        ' list.
        sRet = sRet & Share_Rpts.Table_Abbr("Students") & ".Last_Name Is Not NULL"
        ' Visit_Type must equal 'Pulse Ox' exactly, including case under a case-sensitive
        ' collation.
        sRet = sRet & " And " & Share_Rpts.Table_Abbr("Visit_Special") & ".Visit_Type = 'Pulse Ox'"

        Select Case typ
            Case 0
                strSelect = "Select Count(Distinct " & strTblStud & ".Student_Key)"
            Case 1
                strOrderBy = sqlClause_OrderBy
                ' Columns appended to the order clause after this must already be in the select
                ' list, since SQL Server requires ORDER BY items to appear in a SELECT DISTINCT
                ' list.
                strSelect = "Select Distinct " & Share_Rpts.DistinctWithSort(sqlClause_Select, strOrderBy)

                'add order by field back to qry
                If strOrderBy.Length > 0 Then
                    ' This is a case-insensitive substring test: any sort column containing
                    ' VISIT_DATE stops the extra key being added.
                    If Not strOrderBy.ToUpper.Contains("VISIT_DATE") Then
                        strOrderBy = strOrderBy & ", " & strTblStud & ".Visit_Date desc"
                    End If
                Else
                    ' The default sort is newest date first, then Time_In ascending within a day.
                    strOrderBy = "Order By " & strTblStud & ".Visit_Date desc, " & strTblStud & ".Time_In"
                End If
                'sret now holds where clause
                sRet = sRet & " " & strOrderBy
        End Select

        'Get the sql select/from clause and the sql where/orderby clause
        sRet = strSelect & " " & sqlClause_From & " " & sRet

        Return sRet
    End Function

End Class
