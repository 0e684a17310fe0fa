''' <summary>
''' Builds the All Abnormal Screenings report, rendered with RptScrnAbn. GetSQLStatement keeps
''' SQL_Stmt_Get's filter and adds only an optional screening-type condition from BodyText, with no
''' completion test. It returns a distinct student count for typ 0. For typ 1 it returns detail rows
''' ordered by the user's sort, with Screening_Date descending appended whenever that sort does not
''' name the date.
''' </summary>
Public Class clsIScrnAbnOther
    Inherits GenericReport

    Public Sub New()
        ActiveReport = Nothing
        ReportName = "ScrnAbnOther"
        Open_IRpts.Fill_Defaults(Me)
        SubReportNo = 5
        Title = "All Abnormal Screenings"
        RecordDescrip = "# of Records to check"
        KeyName = clsRptList.Get_Next_Key()
        'Change
        TableList.Add("Screenings")
        TableList.Add("Teachers")
        'Change End
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Student_ID, 0.Yr_Started_K, 2.Last_Name as TLast_Name, 2.First_Name as TFirst_Name, 2.Middle_Initial as TMiddle_Initial, 0.Gender, 0.Date_of_Birth, 0.School_No, 1.Screening_Type, 1.Screening_Value, 1.Screening_Measure, 1.Screening_Date, 1.Referred, 1.Under_Care, 1.Result, 1.ExtraInfo"
        FileName = AppPath_data & "Reports\rptScrnAbnOther.htm"
        ReviewFlag = 1
        ReviewType = -15
    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then
                MyBase.ActiveReport = New RptScrnAbn()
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
        ' The connector is added only when a type filter will follow. " And " extends an existing
        ' filter and "Where " starts a new one; with (All), ignoring case, SqlStmt stays as
        ' SQL_Stmt_Get returned it.
        If SqlStmt.Length > 0 Then
            If String.Compare(BodyText, "(All)", True) <> 0 Then SqlStmt &= " And "
        Else
            If String.Compare(BodyText, "(All)", True) <> 0 Then SqlStmt = "Where "
        End If
        If String.Compare(BodyText, "(All)", True) <> 0 Then SqlStmt &= NowAbbr & ".Screening_Type = '" & Replace(BodyText, "'", "''") & "'"
        Select Case typ
            Case 0
                SelectClause = "Select count(Distinct " & StuAbbr & ".Student_Key)"

            Case 1
                SelectClause = "Select Distinct " & DistinctWithSort(Select_String, sqlClause_OrderBy)
                Dim sort As String = sqlClause_OrderBy
                Dim orderby As String
                If sort.Length > 0 Then
                    ' The trailing comma lets the default date column follow the user's sort. If
                    ' nothing is appended, the comma is stripped below.
                    orderby = " " & sort & ", "
                Else
                    orderby = " Order By "
                End If
                ' The check is case-insensitive on the whole clause, so a user sort by
                ' Screening_Date in either direction is kept as given.
                If Not orderby.ToUpper().Contains("SCREENING_DATE") Then
                    orderby &= NowAbbr & ".Screening_Date desc"
                End If
                ' Trimming removes the leading space before the comma check. Example: " Order By
                ' s.Last_Name, " plus the date gives "Order By s.Last_Name, x.Screening_Date
                ' desc".
                orderby = orderby.Trim()
                If orderby.EndsWith(",") Then orderby = orderby.Substring(0, orderby.Length - 1)
                SqlStmt &= " " & orderby
                ' This replaces the earlier SelectClause so the distinct column list matches the
                ' final ORDER BY.
                SelectClause = "Select Distinct " & DistinctWithSort(Select_String, orderby)
        End Select

        SqlStmt = SelectClause & " " & sqlClause_From & " " & SqlStmt
        Return SqlStmt
    End Function
End Class
