''' <summary>
''' Lists students who lack a matching screening. GetSQLStatement splits the delimited WHERE text
''' with SplitSQLClause and keeps the leading part on the outer query. The remaining core moves into
''' a subquery over Students joined to Screenings. The outer query then keeps students whose key is
''' not in that subquery: typ 0 counts them and typ 1 selects the report columns.
''' </summary>
Public Class clsIScrnMissed
    Inherits GenericReport

    Public Sub New()
        ActiveReport = Nothing
        ReportName = "ScrnMissed"
        Open_IRpts.Fill_Defaults(Me)
        Title = "Screenings Missed"
        RecordDescrip = "# of Students"
        KeyName = clsRptList.Get_Next_Key()
        'Change
        TableList.Add("Screenings")
        TableList.Add("Teachers")
        'Change End
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Student_ID, 0.Yr_Started_K, 2.Last_Name as TLast_Name, 2.First_Name as TFirst_Name, 2.Middle_Initial as TMiddle_Initial, 0.Gender, 0.Date_of_Birth, 0.School_No, 1.Screening_Type"
        FileName = AppPath_data & "Reports\rptScrnMissed.htm"
    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then
                MyBase.ActiveReport = New RptScrnMissed()
            End If
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Public Overrides Function GetSQLStatement(typ As Integer) As String
        Dim WorkStr As String = sqlClause_Where_Delim
        Dim SqlStmt As String = ""
        Dim StuAbbr As String = Table_Abbr("Students")
        'major table abbr.
        Dim NowAbbr As String = Table_Abbr("Screenings")
        'minor table abbr. Change
        Dim whereLastKey As String = ""
        Dim whereCore As String = ""
        SplitSQLClause(WorkStr, whereLastKey, whereCore, False)
        WorkStr = WorkStr.Replace("|", "")
        ' School conditions must apply to the student inside the subquery, so a School column
        ' qualified with the Screenings alias is requalified with the Students alias.
        whereCore = whereCore.Replace(NowAbbr & ".School", StuAbbr & ".School")
        ' whereLastKey sits directly before the NOT IN test, so it must end where a condition can
        ' follow.
        WorkStr = whereLastKey & StuAbbr & ".Student_Key Not In("
        Dim TabSet As New System.Collections.ObjectModel.Collection(Of String)
        TabSet.Add("Students")
        WorkStr &= "Select Distinct " & Table_Abbr("Students") & ".Student_Key"
        TabSet.Add("Screenings")
        ' The subquery joins only Students and Screenings via Bld_JoinClause; Teachers, used by
        ' the outer FROM, is left out.
        WorkStr &= " From " & Bld_JoinClause(TabSet) & " "
        If String.Compare(BodyText, "(All)", True) = 0 Then
            ' With (All), ignoring case, no type test follows, so a trailing connector must go. "
            ' And " loses its last four characters, leaving a space, and "Where " loses all six.
            ' Example: "x = 1 And " becomes "x = 1 ".
            If whereCore.EndsWith(" And ") Then
                whereCore = whereCore.Substring(0, whereCore.Length - 4)
            ElseIf whereCore.EndsWith("Where ") Then
                whereCore = whereCore.Substring(0, whereCore.Length - 6)
            End If
            WorkStr &= whereCore & ")"
        Else
            ' Otherwise the type test is appended directly after whereCore, which therefore must
            ' end in a connector. The closing parenthesis ends the NOT IN list.
            WorkStr &= whereCore & NowAbbr & ".Screening_Type = '" & Replace(BodyText, "'", "''") & "')"
        End If
        ' Student_Key 99900000 is always excluded from the outer result, for both typ values.
        WorkStr &= " And " & StuAbbr & ".Student_Key <> 99900000"
        Select Case typ
            Case 0
                SqlStmt = "Select count(Distinct " & StuAbbr & ".Student_Key)"

            Case 1
                ' Unlike the other screening lists here, the row query has no DISTINCT, and the
                ' user's sort is appended after the NOT IN and key tests.
                SqlStmt = "Select " & Select_String
                If sqlClause_OrderBy.Length > 0 Then WorkStr &= " " & sqlClause_OrderBy
        End Select

        SqlStmt = SqlStmt & " " & sqlClause_From & " " & WorkStr
        Return SqlStmt
    End Function
End Class
