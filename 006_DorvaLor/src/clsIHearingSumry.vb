' Builds the hearing screening summary; BodyText is set to "Hearing" and drives both the title and
' the Screening_Type filter. GetSQLStatement writes its own SQL as a UNION of two branches over
' the user's filter. One branch returns students with a Pass or Fail screening of this type, the
' other returns students with no screening of this type at all. Both are limited to a non-null
' Yr_Started_K above 1980. Typ 0 counts the union's rows, typ 1 returns the rows, and any other
' typ returns an empty string.
Imports GrapeCity.ActiveReports
Imports DorvaLor.RptStuf.Open_IRpts

Public Class clsIHearingSumry
    Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing
        ReportName = "HearingSumry"
        Open_IRpts.Fill_Defaults(Me)
        MyBase.BodyText = "Hearing"
        Title = BodyText & " Summary"
        RecordDescrip = "Screening Records to check"
        KeyName = clsRptList.Get_Next_Key()
        PrintWidth = 9
        TableList.Add("Screenings")
        Select_String = "0.Student_Key, 0.Yr_Started_K, 1.Screening_Type, 1.Screening_Value, " _
            & "1.Referred, 1.Under_Care, 1.Screening_Date, 1.Result"
        FileName = AppPath_data & "Reports\rptHearingSumry.htm"
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptHearingSumry
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String

        Dim stmt As String = sqlClause_Where_Delim
        Dim sqlstring As String = ""
        Dim tbla As String = Table_Abbr(MainTable)
        Dim tblb As String = Table_Abbr("Screenings")
        Dim string1 = ""
        Dim string2 = ""

        ' SplitSQLClause derives string1 and string2 from the delimited Where text. string1 is
        ' placed directly before the second branch's Student_Key test and string2 directly before
        ' the subquery's Screening_Type test. The | delimiters are stripped from the full clause
        ' afterwards.
        SplitSQLClause(stmt, string1, string2, False)
        stmt = stmt.Replace("|", "")
        ' The subquery reads Screenings by its own name rather than the joined alias, so the alias
        ' prefix is removed from its filter text.
        string2 = string2.Replace(tblb & ".", "")
        ' Either way stmt ends in And or Where, ready for the first branch's conditions to follow.
        If stmt.Length > 0 Then
            stmt = " " & stmt & " And "
        Else
            stmt = " Where "
        End If
        Select Case typ
            Case 0
                ' UNION drops duplicate rows, so a student key returned by both branches is
                ' counted once; the derived table is named tmp so Count(*) can read it.
                sqlstring = "Select Count(*) From ("
                sqlstring &= "Select " & tbla & ".Student_Key " & sqlClause_From
                sqlstring &= stmt & "(" & tbla & ".Yr_Started_K Is Not Null And "
                sqlstring &= tbla & ".Yr_Started_K > 1980) And "
                sqlstring &= tblb & ".Screening_Type = '" & BodyText & "' And "
                sqlstring &= tblb & ".Result IN('Pass', 'Fail')"
                sqlstring &= " Union"
                sqlstring &= " SELECT " & tbla & ".Student_Key " & sqlClause_From
                sqlstring &= " " & string1 & tbla & ".Student_Key Not In (Select Distinct"
                sqlstring &= " Student_Key From Screenings " & string2 & " Screening_Type = '" & BodyText & "')"
                sqlstring &= " And (" & tbla & ".Yr_Started_K Is Not Null And "
                sqlstring &= tbla & ".Yr_Started_K > 1980)) as tmp"

            Case 1
                sqlstring = "Select " & sqlClause_Select & " " & sqlClause_From
                sqlstring &= stmt & "(" & tbla & ".Yr_Started_K Is Not Null And "
                sqlstring &= tbla & ".Yr_Started_K > 1980) And "
                sqlstring &= tblb & ".Screening_Type = '" & BodyText & "' And "
                sqlstring &= tblb & ".Result IN('Pass', 'Fail')"
                sqlstring &= " Union"
                sqlstring &= " SELECT " & tbla & ".Student_Key, "
                ' Six Nulls pad the second branch to the eight columns of Select_String, since a
                ' student with no screening of this type has no Screenings values.
                sqlstring &= tbla & ".Yr_Started_K, Null, Null, Null, Null, Null, Null " & sqlClause_From
                sqlstring &= " " & string1 & tbla & ".Student_Key Not In (Select Distinct"
                sqlstring &= " Student_Key From Screenings " & string2 & " Screening_Type = '" & BodyText & "')"
                sqlstring &= " And (" & tbla & ".Yr_Started_K Is Not Null And "
                sqlstring &= tbla & ".Yr_Started_K > 1980)"
                ' Newest kindergarten year first, then each student's screenings by type and
                ' latest date first.
                sqlstring &= " ORDER BY "
                sqlstring &= tbla & ".Yr_Started_K desc, "
                sqlstring &= tbla & ".Student_Key, "
                sqlstring &= tblb & ".Screening_Type desc, "
                sqlstring &= tblb & ".Screening_Date desc, "
                sqlstring &= tblb & ".Referred desc"
        End Select
        Return sqlstring
    End Function
End Class
