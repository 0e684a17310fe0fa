''' <summary>
''' Builds the Last Failed Screening report, rendered with RptScrnFail, with a column list that also
''' carries Notes and Condition. GetSQLStatement adds no Result test of its own. Beyond
''' SQL_Stmt_Get's filter, it adds only an optional screening-type condition. typ 0 counts distinct
''' students. typ 1 lists rows ordered through AssureAtEnd by student name, measure and newest
''' screening date.
''' </summary>
Public Class clsIScrnFailLast
    Inherits GenericReport

    Public Sub New()
        ActiveReport = Nothing
        ReportName = "ScrnFailLast"
        Open_IRpts.Fill_Defaults(Me)
        SubReportNo = 25
        Title = "Last Failed Screening"
        RecordDescrip = "# of Records to check"
        KeyName = clsRptList.Get_Next_Key()
        'Change
        TableList.Add("Screenings")
        ' Teachers is added second, so its columns use the 2 prefix and Screenings the 1 prefix in
        ' Select_String.
        TableList.Add("Teachers")
        'Change End
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Student_ID, 0.Yr_Started_K, 0.School_No, 2.Last_Name as TLast_Name, 2.First_Name as TFirst_Name, 2.Middle_Initial as TMiddle_Initial, 0.Gender, 0.Date_of_Birth, 1.Screening_Type, 1.Screening_Value, 1.Notes, 1.Screening_Measure, 1.Screening_Date, 1.Referred, 1.Under_Care, 1.Completed, 1.Result, 1.Condition, 1.ExtraInfo"
        FileName = AppPath_data & "Reports\rptScrnFailLast.htm"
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
        ' The connector and the condition are both inside the (All) test, so with (All), ignoring
        ' case, the base filter is left unchanged.
        If String.Compare(BodyText, "(All)", True) <> 0 Then
            If SqlStmt.Length > 0 Then
                SqlStmt &= " And "
            Else
                SqlStmt = "Where "
            End If
            SqlStmt &= NowAbbr & ".Screening_Type = '" & Replace(BodyText, "'", "''") & "'"
        End If
        Select Case typ
            Case 0
                SelectClause = "Select count(Distinct " & StuAbbr & ".Student_Key)"

            Case 1
                Dim sort As String = sqlClause_OrderBy
                Dim orderby As String
                ' The user's sort is kept first. A trailing comma or a bare Order By leaves room
                ' for the columns AssureAtEnd must place last.
                If sort.Length > 0 Then
                    orderby = " " & sort & ", "
                Else
                    orderby = " Order By "
                End If
                ' The list is separated by pipes, not commas, and ends with Screening_Date desc so
                ' the latest screening per measure comes first.
                Dim screenOrderBy As String = StuAbbr & ".Last_Name" & "|" & StuAbbr & ".First_Name" & "|" & StuAbbr & ".Middle_Initial" & "|"
                screenOrderBy &= NowAbbr & ".Screening_Measure" & "|" & NowAbbr & ".Screening_Date desc"
                orderby = AssureAtEnd(orderby, screenOrderBy)
                SqlStmt &= " " & orderby
                ' DistinctWithSort gets the completed ordering so the distinct select includes
                ' every sorted column.
                SelectClause = "Select Distinct " & DistinctWithSort(Select_String, orderby)
        End Select

        SqlStmt = SelectClause & " " & sqlClause_From & " " & SqlStmt
        Return SqlStmt
    End Function
End Class
