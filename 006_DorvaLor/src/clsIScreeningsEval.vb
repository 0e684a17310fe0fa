''' <summary>
''' Defines the Screening Evaluations report. The constructor fills shared defaults, adds Screenings
''' to TableList and sets the student column list and output file. The ActiveReport getter creates
''' an RptScreeningsEval layout on first read. GetSQLStatement takes the filter text that
''' SQL_Stmt_Get builds for this instance and may narrow it to one screening type taken from
''' BodyText. It then prefixes either a distinct student count or a distinct student list, followed
''' by sqlClause_From.
''' </summary>
Public Class clsIScreeningsEval
    Inherits GenericReport

    Public Sub New()
        ActiveReport = Nothing
        ReportName = "ScreeningsEval"
        Open_IRpts.Fill_Defaults(Me)
        Title = "Screening Evaluations"
        RecordDescrip = "# of Students"
        allowFlatFileCreation = True
        KeyName = clsRptList.Get_Next_Key()
        'Change
        TableList.Add("Screenings")
        'Change End
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Student_ID, 0.Date_of_Birth, 0.Gender, 0.Yr_Started_K, 0.School_No"
        FileName = AppPath_data & "Reports\rptScreeningsEval.htm"
        ReviewFlag = 1
        ReviewType = -10
    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then
                MyBase.ActiveReport = New RptScreeningsEval()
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
        Dim MainAbbr As String = Table_Abbr(MainTable)
        'major table abbr.
        If BodyText.Length <> 0 AndAlso String.Compare(BodyText, "(All)") <> 0 AndAlso SqlStmt.ToLower().Contains("student_key is not null") Then
            ' The type test is joined with " And ", so it is added only when the base text already
            ' holds the student_key is not null test (matched after lower-casing), which implies a
            ' WHERE exists. Unlike most reports here, the (All) comparison is case-sensitive.
            ' Doubling single quotes keeps a type name containing an apostrophe inside the
            ' literal.
            SqlStmt &= " And " & Table_Abbr("Screenings") & ".Screening_Type = '" & Replace(BodyText, "'", "''") & "'"
        End If
        Select Case typ
            Case 0
                ' Each student is counted once, however many screenings match.
                SelectClause = "Select count(Distinct " & MainAbbr & ".Student_Key)"

            Case 1, 2
                'Full list.
                Dim screeningsAbbr As String = Table_Abbr("Screenings")
                SelectClause = "Select Distinct " & DistinctWithSort(Select_String, sqlClause_OrderBy)
                ' Only the list run (typ 1) drops Screenings from TableList, and only when the
                ' finished filter never names its alias; typ 2 keeps it.
                If typ = 1 AndAlso
                    Not SqlStmt.Contains(screeningsAbbr & ".") AndAlso
                    TableList.Contains("Screenings") Then
                    TableList.Remove("Screenings")
                End If
                If sqlClause_OrderBy.Length > 0 Then SqlStmt &= " " & sqlClause_OrderBy
        End Select

        ' Assembly order is SELECT, then FROM, then the filter with any ORDER BY already appended.
        SqlStmt = SelectClause & " " & sqlClause_From & " " & SqlStmt
        Return SqlStmt
    End Function
End Class
