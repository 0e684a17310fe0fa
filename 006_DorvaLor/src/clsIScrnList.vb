''' <summary>
''' Defines the Screenings List report, rendered with RptScrnList. GetSQLStatement builds on
''' SQL_Stmt_Get's filter and adds a type test when BodyText is non-empty and not exactly (All). It
''' then returns a distinct student count (typ 0) or a distinct student list (typ 1 or 2) with the
''' user's sort. The typ 1 list may also remove Screenings from TableList.
''' </summary>
Public Class clsIScrnList
    Inherits GenericReport

    Public Sub New()
        ActiveReport = Nothing
        ReportName = "ScrnList"
        Open_IRpts.Fill_Defaults(Me)
        Title = "Screenings List"
        RecordDescrip = "# of Students"
        allowFlatFileCreation = True
        KeyName = clsRptList.Get_Next_Key()
        'Change
        TableList.Add("Screenings")
        'Change End
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Student_ID, 0.Date_of_Birth, 0.Gender, 0.Yr_Started_K, 0.School_No"
        FileName = AppPath_data & "Reports\rptScrnList.htm"
        ReviewFlag = 1
        ReviewType = -11
    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then
                MyBase.ActiveReport = New RptScrnList()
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
        If BodyText.Length <> 0 AndAlso String.Compare(BodyText, "(All)") <> 0 Then
            ' "Where " starts a new clause when the base filter is empty; otherwise " And "
            ' extends it.
            If SqlStmt.Length > 0 Then
                SqlStmt &= " And "
            Else
                SqlStmt = "Where "
            End If
            SqlStmt &= Table_Abbr("Screenings") & ".Screening_Type = '" & Replace(BodyText, "'", "''") & "'"
        End If
        Select Case typ
            Case 0
                SelectClause = "Select count(Distinct " & StuAbbr & ".Student_Key)"

            Case 1, 2
                'Full list.
                Dim sort As String = sqlClause_OrderBy
                ' The same sort is given to DistinctWithSort and appended to the filter, so the
                ' distinct select covers the ORDER BY columns.
                SelectClause = "Select Distinct " & DistinctWithSort(Select_String, sort)
                If sort.Length > 0 Then SqlStmt &= " " & sort
                ' Only typ 1 removes Screenings from TableList, and only when the filter,
                ' including the sort, never uses its alias. typ 2 leaves TableList as it was.
                If typ = 1 AndAlso
                    Not SqlStmt.Contains(Table_Abbr("Screenings") & ".") AndAlso
                    TableList.Contains("Screenings") Then
                    TableList.Remove("Screenings")
                End If
        End Select

        SqlStmt = SelectClause & " " & sqlClause_From & " " & SqlStmt
        Return SqlStmt
    End Function
End Class
