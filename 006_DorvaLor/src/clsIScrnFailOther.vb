''' <summary>
''' Builds the All Failed Screenings report, rendered with RptScrnFail. GetSQLStatement always adds
''' a Result = 'Fail' test to SQL_Stmt_Get's filter, with no completion test. It adds a type test
''' only when BodyText is neither blank nor (All). typ 0 counts distinct students. typ 1 lists rows
''' with the user's sort, adding Screening_Date descending unless that sort already names the date.
''' </summary>
Public Class clsIScrnFailOther
    Inherits GenericReport

    Public Sub New()
        ActiveReport = Nothing
        ReportName = "ScrnFailOther"
        Open_IRpts.Fill_Defaults(Me)
        SubReportNo = 5
        Title = "All Failed Screenings"
        RecordDescrip = "# of Records to check"
        KeyName = clsRptList.Get_Next_Key()
        'Change
        TableList.Add("Screenings")
        TableList.Add("Teachers")
        'Change End
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Student_ID, 0.Yr_Started_K, 0.School_No, 2.Last_Name as TLast_Name, 2.First_Name as TFirst_Name, 2.Middle_Initial as TMiddle_Initial, 0.Gender, 0.Date_of_Birth, 1.Screening_Type, 1.Screening_Value, 1.Notes, 1.Screening_Measure, 1.Screening_Date, 1.Referred, 1.Under_Care, 1.Result, 1.Condition, 1.ExtraInfo"
        FileName = AppPath_data & "Reports\rptScrnFailOther.htm"
        ReviewFlag = 1
        ReviewType = -15
    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then
                MyBase.ActiveReport = New RptScrnFail()
            End If
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Public Overrides Function GetSQLStatement(typ As Integer) As String
        Dim SqlStmt As String
        Dim SelectClause As String

        SqlStmt = SQL_Stmt_Get(Me)
        SelectClause = ""
        Dim StuAbbr As String = Table_Abbr("Students")
        'major table abbr.
        Dim NowAbbr As String = Table_Abbr("Screenings")
        ' The Result test is unconditional, so "Where " starts the clause when SQL_Stmt_Get
        ' returned nothing; otherwise " And " joins it.
        If SqlStmt.Length > 0 Then
            SqlStmt &= " And "
        Else
            SqlStmt = "Where "
        End If
        SqlStmt &= NowAbbr & ".Result = 'Fail'"
        ' Here whitespace-only BodyText is also treated like (All), so no empty Screening_Type =
        ' '' test is produced.
        If BodyText.Trim().Length <> 0 AndAlso String.Compare(BodyText, "(All)", True) <> 0 Then SqlStmt &= " And " & NowAbbr & ".Screening_Type = '" & Replace(BodyText, "'", "''") & "'"
        Select Case typ
            Case 0
                SelectClause = "Select count(Distinct " & StuAbbr & ".Student_Key)"

            Case 1
                Dim sort As String = sqlClause_OrderBy
                Dim orderby As String
                ' A user sort gets a trailing comma so another column can follow; otherwise a bare
                ' Order By starts the clause.
                If sort.Length > 0 Then
                    orderby = " " & sort & ", "
                Else
                    orderby = " Order By "
                End If
                ' The case-insensitive search keeps a user's own Screening_Date ordering instead
                ' of adding a duplicate.
                If Not orderby.ToUpper().Contains("SCREENING_DATE") Then
                    orderby &= NowAbbr & ".Screening_Date desc"
                End If
                ' Trimming first lets EndsWith see the comma. "Order By x.Screening_Date," becomes
                ' "Order By x.Screening_Date".
                orderby = orderby.Trim()
                If orderby.EndsWith(",") Then orderby = orderby.Substring(0, orderby.Length - 1)
                SqlStmt &= " " & orderby
                SelectClause = "Select Distinct " & DistinctWithSort(Select_String, orderby)
        End Select

        SqlStmt = SelectClause & " " & sqlClause_From & " " & SqlStmt
        Return SqlStmt
    End Function
End Class
