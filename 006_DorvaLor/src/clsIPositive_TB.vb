''' <summary>
''' Describes the positive TB test report; the constructor adds Immunizations and Teachers to the
''' table list. On first read, ActiveReport builds an RptImmNonCompStuds and, when NameAddr is not
''' blank, converts it with CDate into As_of_Date, so a non-blank NameAddr must be date text.
''' GetSQLStatement joins its filter to the stored criteria with And, or starts a new Where when
''' there are none. The filter keeps Immuniz_Code 1004 rows whose Imm_result is non-empty and does
''' not start with '-', 'n' or '0'. Type 0 counts distinct students. Type 1 reuses strTblImms for
''' the order-by and always ends it with the student key, so an empty sort becomes 'Order By
''' &lt;abbr&gt;.Student_Key'. That order-by goes both to DistinctWithSort and onto the end of the
''' Where clause.
''' </summary>
Public Class clsIPositive_TB
    Inherits GenericReport
    Public Sub New()
        MyBase.ActiveReport = Nothing
        MyBase.ReportName = "Positive_TB"

        RptStuf.Open_IRpts.Fill_Defaults(Me)

        SubReportNo = 15
        Title = "Positive TB Test"
        RecordDescrip = "# of Records to check"

        KeyName = clsRptList.Get_Next_Key()

        'Customize table(s) for report
        TableList.Add("Immunizations")
        TableList.Add("Teachers")

        'select fields
        '03/07/24 added more student fields
        Select_String = "0.Student_Key, 0.Gender, 0.Date_of_Birth, 0.Enrolled, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Yr_Started_K, 0.Student_ID, 0.School_No, 2.Last_Name as TLast_Name, 2.First_Name as TFirst_Name, 2.Middle_Initial as TMiddle_Initial"

        FileName = RptStuf.AppPath_data & "Reports\rptPositive_TB.htm"

        'list supertool forms/etc this report will greyout
        ReviewFlag = 1
        ReviewType = -36 'imms
    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            'don't need this test but good to get dependencies between classes back
            If MyBase.ActiveReport Is Nothing Then
                Dim RetRpt As New RptImmNonCompStuds
                If NameAddr.Trim.Length > 0 Then
                    RetRpt.As_of_Date = CDate(NameAddr)
                End If
                MyBase.ActiveReport = RetRpt

            End If
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Public Overrides Function GetSQLStatement(typ As Integer) As String
        Dim strTblImms = Share_Rpts.Table_Abbr("Immunizations")

        Dim strSQL As String = RptStuf.SQL_Stmt_Get(Me)
        Dim strSelect = ""
        Dim strTblStud As String = Share_Rpts.Table_Abbr("Students")

        If strSQL.Length > 0 Then
            strSQL = strSQL & " And "
        Else
            strSQL = "Where "
        End If
        strSQL = strSQL & strTblImms & ".Immuniz_Code = 1004 And "
        strSQL = strSQL & strTblImms & ".Imm_result <> '' And "
        strSQL = strSQL & strTblImms & ".Imm_result Not Like '-%' And "
        strSQL = strSQL & strTblImms & ".Imm_result Not Like 'n%' And "
        strSQL = strSQL & strTblImms & ".Imm_result Not Like '0%'"

        Select Case typ
            Case 0
                strSelect = "Select Count(Distinct " & strTblStud & ".Student_Key)"
            Case 1
                strTblImms = sqlClause_OrderBy
                If strTblImms.Length = 0 Then
                    strTblImms = "Order By " & Share_Rpts.Table_Abbr("Students") & ".Student_Key"
                Else
                    strTblImms = strTblImms & ", " & Share_Rpts.Table_Abbr("Students") & ".Student_Key"
                End If
                strSelect = "Select Distinct " & Share_Rpts.DistinctWithSort(sqlClause_Select, strTblImms)
                strSQL = strSQL & " " & strTblImms
        End Select

        'Get the sql select/from clause and the sql where/orderby clause
        strSQL = strSelect & " " & sqlClause_From & " " & strSQL

        Return strSQL
    End Function
End Class
