' Defines report classes for screening and student rosters, each built on GenericReport. Each
' constructor loads defaults through RptStuf.Open_IRpts.Fill_Defaults, then sets the title, any
' extra tables, a numbered select list and an .htm output path. ActiveReport creates its layout
' object the first time it is read. Where a class overrides GetSQLStatement, typ 0 asks for a
' count query and typ 1 for the row query. Most overrides start from the base filter and then add
' their own screening conditions and sort. Option Compare Text makes = and <> between strings
' ignore case, and one Order By check below relies on that.
Option Compare Text

Imports System.Collections.ObjectModel
Imports NAV4_DBAcc

''' <summary>
''' Lists students of spinal-screening age who have no qualifying Pass or Fail spinal screening as
''' of a report date.
''' </summary>
Public Class clsIScrnMissedTX
    Inherits GenericReport
    Public Sub New()
        MyBase.New()
        ' Clearing the report here means the overridden getter builds a fresh RptScrnMissed the
        ' first time it is read.
        ActiveReport = Nothing
        ReportName = "ScrnMissedTX"
        ' Defaults are loaded first, so the assignments that follow are the values left in place.
        RptStuf.Open_IRpts.Fill_Defaults(Me)
        Title = "Spinal Screenings Missed (TX)"
        RecordDescrip = "# of Students"
        KeyName = clsRptList.Get_Next_Key
        SubReportNo = 2
        ' Select_String's numeric prefixes follow TableList order. Here 1 is Screenings and 2 is
        ' Teachers, and 0 marks the student columns. Swapping these Add calls means renumbering
        ' the select list.
        TableList.Add("Screenings")
        TableList.Add("Teachers")
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Student_ID, " &
                        "0.Yr_Started_K, 2.Last_Name as TLast_Name, 2.First_Name as TFirst_Name, " &
                        "2.Middle_Initial as TMiddle_Initial, 0.Gender, 0.Date_of_Birth, 0.School_No, " &
                        "1.Screening_Type"
        FileName = RptStuf.AppPath_data & "Reports\rptScrnMissedTX.htm"
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            ' The layout object is created only on first read. Assigning Nothing through the
            ' setter makes the next read build a new one.
            If MyBase.ActiveReport Is Nothing Then
                MyBase.ActiveReport = New RptScrnMissed
            End If
            Return MyBase.ActiveReport
        End Get
        Set(ByVal value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
    ''' <summary>
    ''' Ignores the base statement and writes its own WHERE: boys aged 13 or 14 and girls aged 10 or
    ''' 12 on the report date, minus students whose screening already counts for that age.
    ''' </summary>
    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        'Called with 0 - for Count(*) and 1 - for Select_String

        Dim whr As String = sqlClause_Where_Delim
        Dim sql As String = ""
        Dim t1 As String = Share_Rpts.Table_Abbr("Students")
        Dim t2 As String = Share_Rpts.Table_Abbr("Screenings")
        Dim dtFld As String = ""
        Dim dtVal As String = ""
        Dim ReportDate As Date
        ' NameAddr serves as the report date when it parses as a date. Any other text, including
        ' empty, falls back to today.
        If IsDate(NameAddr) = True Then
            ReportDate = CDate(NameAddr)
        Else
            ReportDate = Date.Today
        End If
        ' This formatted text is pasted unchanged into every DATEADD below, so it has to be a date
        ' literal the database accepts.
        Dim dStr As String = GenDB.Prep_Fld(ReportDate)
        ' The base filter is split into dtFld and dtVal. dtFld goes in front of the outer age
        ' tests, and dtVal goes at the start of the inner screening subquery.
        RptStuf.SplitSQLClause(whr, dtFld, dtVal, False)
        whr = whr.Replace("|", "") 'Just in case there's an OR condition somewhere
        ' The subquery joins Students and Screenings, so a school filter written against the
        ' Screenings abbreviation is moved onto the Students table.
        dtVal = dtVal.Replace(t2 & ".School", t1 & ".School")

        ' Boys: born after the report date minus 15 years and on or before the report date minus
        ' 13 years. A boy whose 13th birthday is the report date is included, and one turning 15
        ' that day is not, which leaves ages 13 and 14.
        whr = dtFld & " ((" & t1 & ".Date_of_Birth Between DATEADD(day,1,DATEADD(year,-15," & dStr & "))"
        whr = whr & " And DATEADD(year,-13," & dStr & ")"
        whr = whr & " And " & t1 & ".Date_of_Birth Is Not NULL"
        whr = whr & " And Std.Gender = 'M')"
        ' Girls fall into two one-year bands. Born after the report date minus 11 years up to
        ' minus 10 gives age 10. Born after minus 13 up to minus 12 gives age 12.
        whr = whr & " Or ((" & t1 & ".Date_of_Birth Between DATEADD(day,1,DATEADD(year,-11," & dStr & "))"
        whr = whr & " And DATEADD(year,-10," & dStr & ")"
        whr = whr & " Or " & t1 & ".Date_of_Birth Between DATEADD(day,1,DATEADD(year,-13," & dStr & "))"
        whr = whr & " And DATEADD(year,-12," & dStr & ")"
        whr = whr & " And " & t1 & ".Date_of_Birth Is Not NULL)"
        whr = whr & " And Std.Gender = 'F'))"
        ' Everything from here up to the third closing parenthesis after the girls' gender test is
        ' the Not In subquery of students who already count as screened.
        whr = whr & " And " & t1 & ".Student_Key Not In("

        ' Bld_JoinClause receives Students and then Screenings and returns the FROM text for the
        ' subquery.
        Dim colTabNames As New Collection(Of String)
        colTabNames.Add("Students")
        whr = whr & "Select Distinct " & Share_Rpts.Table_Abbr("Students") & ".Student_Key"
        colTabNames.Add("Screenings")
        whr = whr & " From " & RptStuf.Bld_JoinClause(colTabNames) & " "
        whr = whr & dtVal & t2 & ".Screening_Type = 'Spinal'"
        ' Only a Pass or Fail result counts as a screening. Any other result leaves the student on
        ' the list.
        whr = whr & " And " & t2 & ".Result IN ('Pass', 'Fail')"
        ' A boy aged 14 counts as screened only if the screening fell on or after his 14th
        ' birthday. A boy aged 13 counts only if it fell on or after his 13th.
        whr = whr & " And ((((" & t1 & ".Date_of_Birth Between DATEADD(day,1,DATEADD(year,-15," & dStr & "))"
        whr = whr & " And DATEADD(year,-14," & dStr & ")"
        whr = whr & " And " & t1 & ".Date_of_Birth Is Not NULL)"
        whr = whr & " And " & t2 & ".Screening_Date >= DATEADD(year,14," & t1 & ".Date_of_Birth))"
        whr = whr & " OR ((" & t1 & ".Date_of_Birth Between DATEADD(day,1,DATEADD(year,-14," & dStr & "))"
        whr = whr & " And DATEADD(year,-13," & dStr & ")"
        whr = whr & " And " & t1 & ".Date_of_Birth Is Not NULL)"
        whr = whr & " And " & t2 & ".Screening_Date >= DATEADD(year,13," & t1 & ".Date_of_Birth))"
        whr = whr & " And Std.Gender = 'M')"
        ' A girl aged 10 counts only if the screening fell from her 10th birthday through the day
        ' before her 11th. A girl aged 12 counts only from her 12th birthday through the day
        ' before her 13th.
        whr = whr & " Or ((" & t1 & ".Date_of_Birth Between DATEADD(day,1,DATEADD(year,-11," & dStr & "))"
        whr = whr & " And DATEADD(year,-10," & dStr & ")"
        whr = whr & " And " & t2 & ".Screening_Date Between DATEADD(year,10," & t1 & ".Date_of_Birth)"
        whr = whr & " And DATEADD(day,-1,DATEADD(year,11," & t1 & ".Date_of_Birth))"
        whr = whr & " Or " & t1 & ".Date_of_Birth Between DATEADD(day,1,DATEADD(year,-13," & dStr & "))"
        whr = whr & " And DATEADD(year,-12," & dStr & ")"
        whr = whr & " And " & t2 & ".Screening_Date Between DATEADD(year,12," & t1 & ".Date_of_Birth)"
        whr = whr & " And DATEADD(day,-1,DATEADD(year,13," & t1 & ".Date_of_Birth))"
        whr = whr & " And " & t1 & ".Date_of_Birth Is Not NULL)"

        ' The last of these closing parentheses ends the Not In list opened before the subquery.
        whr = whr & " And Std.Gender = 'F')))"

        ' The student with key 99900000 is always left out of both the count and the rows.
        whr = whr & " And " & t1 & ".Student_Key <> 99900000"

        ' typ 0 counts distinct student keys. typ 1 selects Select_String and appends any user
        ' ORDER BY. Any other typ leaves the header empty, so only the FROM and WHERE text comes
        ' back.
        Select Case typ
            Case 0
                sql = "Select count(Distinct " & t1 & ".Student_Key)"
            Case 1
                sql = "Select " & Me.Select_String
                If Me.sqlClause_OrderBy.Length > 0 Then whr = whr & " " & Me.sqlClause_OrderBy
        End Select
        ' sqlClause_From supplies the FROM text between the header and the hand-built WHERE.
        whr = sql & " " & Me.sqlClause_From & " " & whr
        Return whr
    End Function
End Class

''' <summary>
''' Screening notices. The count comes straight from the base statement, and the detail rows use
''' SQL_Stmt_Get's filter with a per-student sort forced onto the end.
''' </summary>
Public Class clsIScrnNoticeMulti
    Inherits GenericReport
    Public Sub New()
        MyBase.New()
        ActiveReport = Nothing
        ReportName = "ScrnNoticeMulti"
        RptStuf.Open_IRpts.Fill_Defaults(Me)
        SubReportNo = 5
        Title = "Screening Notices"

        RecordDescrip = "# of Records to check"
        KeyName = clsRptList.Get_Next_Key
        TableList.Add("Teachers")
        TableList.Add("Screenings")
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Student_ID, " &
                        "0.Yr_Started_K, 0.Gender, 0.Date_of_Birth, 0.CustomYN_1, 0.CustomYN_2, " &
                        "0.CustomYN_3, 0.CustomYN_4, 0.Custom, 0.Insurance_Type, 0.Custom2, 0.Custom4, " &
                        "1.Last_Name as TLast_Name, 1.First_Name as TFirst_Name, 1.Middle_Initial as TMiddle_Initial, " &
                        "2.Screening_Type, 2.Screening_Date, 2.Screening_Measure"
        FileName = RptStuf.AppPath_data & "Reports\rptScrnNoticeMulti.htm"
        ReviewFlag = 1
        ReviewType = -31
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then
                ' The notices use the general student-list layout, not a screening-specific one.
                Dim rpt As New RptStudLst
                MyBase.ActiveReport = rpt
            End If
            Return MyBase.ActiveReport
        End Get
        Set(ByVal value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
    ''' <summary>
    ''' typ 0 defers entirely to GenericReport. Only typ 1 builds its own statement, and any other
    ''' value returns an empty string.
    ''' </summary>
    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        Dim sql As String = ""
        'typ is 0 when Primary report needs no sort sequence
        '       1 when details report needs sort sequence
        Select Case typ
            Case 0
                sql = MyBase.GetSQLStatement(0)
            Case 1 'Get Details report (second query)
                Dim sCriteria As String = ""

                Dim t2 As String = Share_Rpts.Table_Abbr("Screenings")
                Dim t1 As String = Share_Rpts.Table_Abbr("Students")
                Dim sOrder As String
                sql = RptStuf.SQL_Stmt_Get(Me)
                sOrder = Me.sqlClause_OrderBy
                ' With no user sort, rows are ordered by student name, then screening type, with
                ' the newest screening first.
                If sOrder.Length = 0 Then
                    sOrder = "Order By " & t1 & ".Last_Name, " & t1 & ".First_Name, " & t2 & ".Screening_Type, " & t2 & ".Screening_Date desc"
                Else
                    ' Any Screening_Type or Screening_Date term is removed from the user's sort so
                    ' it can be re-added at the end in a fixed order. Forms with asc or desc and a
                    ' comma are removed before the bare name, because removing the bare name first
                    ' would leave a stray " asc" or comma. String.Replace is case-sensitive, so
                    ' only these exact spellings are removed.
                    sOrder = sOrder.Replace(t2 & ".Screening_Type asc, ", "").Replace(t2 & ".Screening_Type desc,", "").Replace(t2 & ".Screening_Type,", "")
                    ' Example: for the user sort Order By t1.Last_Name, t2.Screening_Type, this
                    ' line removes ", t2.Screening_Type" and leaves Order By t1.Last_Name. The
                    ' check below then adds a comma before the fixed keys.
                    sOrder = sOrder.Replace(", " & t2 & ".Screening_Type asc", "").Replace(", " & t2 & ".Screening_Type desc", "").Replace(", " & t2 & ".Screening_Type", "")
                    sOrder = sOrder.Replace(t2 & ".Screening_Type asc", "").Replace(t2 & ".Screening_Type desc", "").Replace(t2 & ".Screening_Type", "")
                    sOrder = sOrder.Replace(t2 & ".Screening_Date asc, ", "").Replace(t2 & ".Screening_Date desc,", "").Replace(t2 & ".Screening_Date,", "")
                    sOrder = sOrder.Replace(", " & t2 & ".Screening_Date asc", "").Replace(", " & t2 & ".Screening_Date desc", "").Replace(", " & t2 & ".Screening_Date", "")
                    sOrder = sOrder.Replace(t2 & ".Screening_Date asc", "").Replace(t2 & ".Screening_Date desc", "").Replace(t2 & ".Screening_Date", "")
                    ' If the removals left only the Order By keyword, no comma is added, so the
                    ' fixed keys follow it directly. Option Compare Text makes this comparison
                    ' ignore case.
                    If "Order By" <> sOrder.Trim Then
                        sOrder = sOrder & ", "
                    Else
                        sOrder = sOrder.Trim & " "
                    End If
                    ' Student_Key, Screening_Type and newest Screening_Date always end the sort.
                    ' This keeps each student's screenings together and grouped by type.
                    sOrder = sOrder & t2 & ".Student_Key, " & t2 & ".Screening_Type, " & t2 & ".Screening_Date desc"
                End If

                ' The finished order clause is passed with sqlClause_Select to DistinctWithSort to
                ' form the Select Distinct list.
                sCriteria = "Select Distinct " & Share_Rpts.DistinctWithSort(Me.sqlClause_Select, sOrder)
                ' SQL_Stmt_Get's text becomes the filter part, placed between FROM and the order
                ' clause.
                sql = sCriteria & " " & Me.sqlClause_From & " " & sql & " " & sOrder

        End Select
        Return sql
    End Function
End Class

''' <summary>
''' Pending referrals: screenings that were referred but not completed, optionally limited to the
''' screening type named in BodyText.
''' </summary>
Public Class clsIScrnRefer
    Inherits GenericReport
    Public Sub New()
        MyBase.New()
        ActiveReport = Nothing
        ReportName = "ScrnRefer"
        RptStuf.Open_IRpts.Fill_Defaults(Me)
        SubReportNo = 15
        Title = "Pending Referrals (All)"

        RecordDescrip = "# of Records to check"
        KeyName = clsRptList.Get_Next_Key
        TableList.Add("Screenings")
        TableList.Add("Teachers")
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Student_ID, " &
                        "0.Yr_Started_K, 0.School_No, 2.Last_Name as TLast_Name, " &
                        "2.First_Name as TFirst_Name, 2.Middle_Initial as TMiddle_Initial, " &
                        "0.Gender, 0.Date_of_Birth, " &
                        "1.Screening_Type, 1.Screening_Value, 1.Screening_Date, " &
                        "1.Screening_Measure, 1.Result"
        FileName = RptStuf.AppPath_data & "Reports\rptScrnRefer.htm"
        ReviewFlag = 1
        ReviewType = -10
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then
                ' All three referral reports share the RptScrnRefer layout.
                MyBase.ActiveReport = New RptScrnRefer
            End If
            Return MyBase.ActiveReport
        End Get
        Set(ByVal value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        ' The base filter from SQL_Stmt_Get may be empty. The next branch then starts a Where, and
        ' otherwise it appends And, so the referral conditions always follow a valid connective.
        Dim sql As String = RptStuf.SQL_Stmt_Get(Me)
        Dim sqlhdr As String = ""
        Dim t1 As String = Share_Rpts.Table_Abbr("Students")
        Dim t2 As String = Share_Rpts.Table_Abbr("Screenings")

        If sql.Length > 0 Then
            sql = sql & " And "
        Else
            sql = "Where "
        End If
        ' "(All)" is matched ignoring case and turns off the type filter. Any other BodyText
        ' becomes a Screening_Type literal with single quotes doubled.
        If String.Compare(BodyText, "(All)", True) <> 0 Then
            sql = sql & t2 & ".Screening_Type = '" & Replace(BodyText, "'", "''") & "' And "
        End If
        ' Pending means Referred is nonzero and Completed is exactly 0.
        sql = sql & t2 & ".Referred <> 0 And " & t2 & ".Completed = 0"

        Select Case typ
            Case 0
                sqlhdr = "Select count(Distinct " & t1 & ".Student_Key)"
            Case 1
                Dim sOrder As String = Me.sqlClause_OrderBy
                Dim sOrder2 As String
                ' A user sort gets a trailing comma so more keys can follow. Without a user sort,
                ' a bare Order By is started.
                If sOrder.Length > 0 Then
                    sOrder2 = " " & sOrder & ", "
                Else
                    sOrder2 = " Order By "
                End If
                ' For (All), Vision and Hearing, Screening_Measure is put ahead of the date
                ' whenever the sort lacks it. Contains is tested on upper case, but the
                ' replacements need the exact text t2.Screening_Date desc or asc. Otherwise the
                ' measure is simply appended.
                If String.Compare(BodyText, "(All)", True) = 0 OrElse
                    String.Compare(BodyText, "Vision", True) = 0 OrElse
                    String.Compare(BodyText, "Hearing", True) = 0 Then
                    If sOrder2.ToUpper.Contains("SCREENING_MEASURE") = False Then
                        If sOrder2.ToUpper.Contains("SCREENING_DATE DESC") Then
                            sOrder2 = sOrder2.Replace(t2 & ".Screening_Date desc", t2 & ".Screening_Measure, " & t2 & ".Screening_Date desc")
                        ElseIf sOrder2.ToUpper.Contains("SCREENING_DATE ASC") Then
                            sOrder2 = sOrder2.Replace(t2 & ".Screening_Date asc", t2 & ".Screening_Measure, " & t2 & ".Screening_Date asc")
                        Else
                            ' Example: no user sort with BodyText "(All)" gives " Order By
                            ' t2.Screening_Measure, ". The next step then adds the date, giving
                            ' Order By t2.Screening_Measure, t2.Screening_Date desc.
                            sOrder2 = sOrder2 & t2 & ".Screening_Measure, "
                        End If
                    End If
                End If
                ' Newest-first date is added only when the sort has no Screening_Date term at all,
                ' so a date direction the user chose is kept.
                If sOrder2.ToUpper.Contains("SCREENING_DATE") = False Then
                    sOrder2 = sOrder2 & t2 & ".Screening_Date desc"
                End If
                sOrder2 = sOrder2.Trim
                ' A trailing comma remains when the measure was appended and a date term already
                ' existed earlier, for example a user sort on Screening_Date without a direction.
                ' Trimming and dropping that comma keeps the clause valid.
                If sOrder2.EndsWith(",") Then sOrder2 = sOrder2.Substring(0, sOrder2.Length - 1)
                sql = sql & sOrder2
                ' The same order text is handed with Select_String to DistinctWithSort to build
                ' the Select Distinct header.
                sqlhdr = "Select Distinct " & Share_Rpts.DistinctWithSort(Me.Select_String, sOrder2)
        End Select
        sql = sqlhdr & " " & Me.sqlClause_From & " " & sql
        Return sql
    End Function
End Class


''' <summary>
''' All referrals for the chosen type or for every type, whether or not they were completed.
''' </summary>
Public Class clsIscrnReferAll
    Inherits GenericReport
    Public Sub New()
        MyBase.New()
        ActiveReport = Nothing
        ReportName = "ScrnReferAll"
        RptStuf.Open_IRpts.Fill_Defaults(Me)
        SubReportNo = 5
        Title = "All Referrals"

        RecordDescrip = "# of Records to check"
        KeyName = clsRptList.Get_Next_Key
        TableList.Add("Screenings")
        TableList.Add("Teachers")
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, " &
                        "0.Student_ID, 0.Yr_Started_K, 0.School_No, " &
                        "2.Last_Name as TLast_Name, 2.First_Name as TFirst_Name, " &
                        "2.Middle_Initial as TMiddle_Initial, 0.Gender, " &
                        "0.Date_of_Birth, 1.Screening_Type, 1.Screening_Value, " &
                        "1.Screening_Date, 1.Screening_Measure, " &
                        "1.Under_Care, 1.Result"
        FileName = RptStuf.AppPath_data & "Reports\rptScrnReferAll.htm"
        ReviewFlag = 1
        ReviewType = -10
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then
                MyBase.ActiveReport = New RptScrnRefer
            End If
            Return MyBase.ActiveReport
        End Get
        Set(ByVal value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        Dim sql As String = RptStuf.SQL_Stmt_Get(Me)
        Dim sqlhdr As String = ""
        Dim t1 As String = Share_Rpts.Table_Abbr("Students")
        Dim t2 As String = Share_Rpts.Table_Abbr("Screenings")

        If sql.Length > 0 Then
            sql = sql & " And "
        Else
            sql = "Where "
        End If
        If String.Compare(BodyText, "(All)", True) <> 0 Then
            sql = sql & t2 & ".Screening_Type = '" & Replace(BodyText, "'", "''") & "' And "
        End If
        ' Any nonzero Referred value qualifies. Because Completed is not tested, finished
        ' referrals appear as well.
        sql = sql & "(Not " & t2 & ".Referred = 0)"

        Select Case typ
            Case 0
                sqlhdr = "Select count(Distinct " & t1 & ".Student_Key)"
            Case 1
                Dim sOrder As String = Me.sqlClause_OrderBy
                Dim sOrder2 As String
                If sOrder.Length > 0 Then
                    sOrder2 = " " & sOrder & ", "
                Else
                    sOrder2 = " Order By "
                End If
                ' Only the newest-first date default is enforced here. There is no
                ' Screening_Measure step, unlike the pending report.
                If sOrder2.ToUpper.Contains("SCREENING_DATE") = False Then
                    sOrder2 = sOrder2 & t2 & ".Screening_Date desc"
                End If
                sOrder2 = sOrder2.Trim
                ' Trimming and removing one trailing comma cleans up a user sort that already
                ' contained a Screening_Date term.
                If sOrder2.EndsWith(",") Then sOrder2 = sOrder2.Substring(0, sOrder2.Length - 1)

                sql = sql & sOrder2
                sqlhdr = "Select Distinct " & Share_Rpts.DistinctWithSort(Me.Select_String, sOrder2)
        End Select
        sql = sqlhdr & " " & Me.sqlClause_From & " " & sql
        Return sql
    End Function
End Class


''' <summary>
''' Pending referrals, like the All version above, but with a fixed major sort for the last-referral
''' layout.
''' </summary>
Public Class clsIScrnReferLast
    Inherits GenericReport
    Public Sub New()
        MyBase.New()
        ActiveReport = Nothing
        ReportName = "ScrnReferLast"
        RptStuf.Open_IRpts.Fill_Defaults(Me)
        SubReportNo = 25
        Title = "Pending Referrals (Last)"

        RecordDescrip = "# of Records to check"
        KeyName = clsRptList.Get_Next_Key
        TableList.Add("Screenings")
        TableList.Add("Teachers")
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Student_ID, " &
                        "0.Yr_Started_K, 0.School_No, 2.Last_Name as TLast_Name, 2.First_Name as TFirst_Name, " &
                        "2.Middle_Initial as TMiddle_Initial, 0.Gender, 0.Date_of_Birth, " &
                        "1.Screening_Type, 1.Screening_Value, 1.Screening_Date, " &
                        "1.Screening_Measure, 1.Referred, " &
                        "1.Under_Care, 1.Result"
        FileName = RptStuf.AppPath_data & "Reports\rptScrnReferLast.htm"
        ReviewFlag = 1
        ReviewType = -10
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then
                MyBase.ActiveReport = New RptScrnRefer
            End If
            Return MyBase.ActiveReport
        End Get
        Set(ByVal value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        Dim sql As String = RptStuf.SQL_Stmt_Get(Me)
        Dim sqlhdr As String = ""
        Dim t1 As String = Share_Rpts.Table_Abbr("Students")
        Dim t2 As String = Share_Rpts.Table_Abbr("Screenings")

        If sql.Length > 0 Then
            sql = sql & " And "
        Else
            sql = "Where "
        End If
        If String.Compare(BodyText, "(All)", True) <> 0 Then
            sql = sql & t2 & ".Screening_Type = '" & Replace(BodyText, "'", "''") & "' And "
        End If
        ' The same pending test is used: referred and not completed.
        sql = sql & t2 & ".Referred <> 0 And " & t2 & ".Completed = 0"

        Select Case typ
            Case 0
                sqlhdr = "Select count(Distinct " & t1 & ".Student_Key)"
            Case 1
                Dim sOrder As String = Me.sqlClause_OrderBy
                Dim sOrder2 As String
                If sOrder.Length > 0 Then
                    sOrder2 = " " & sOrder & ", "
                Else
                    sOrder2 = " Order By "
                End If
                ' majOrd lists sort keys separated by pipes: the student's name parts, then
                ' measure, then newest date. AssureAtEnd receives the current clause together with
                ' this list.
                Dim majOrd As String = t1 & ".Last_Name|" & t1 & ".First_Name|" & t1 & ".Middle_Initial|"
                majOrd = majOrd & t2 & ".Screening_Measure|" & t2 & ".Screening_Date desc"
                sOrder2 = RptStuf.AssureAtEnd(sOrder2, majOrd)
                ' Unlike the other two referral reports, a space is inserted here between the
                ' filter and the order text.
                sql = sql & " " & sOrder2
                sqlhdr = "Select Distinct " & Share_Rpts.DistinctWithSort(Me.Select_String, sOrder2)
        End Select
        sql = sqlhdr & " " & Me.sqlClause_From & " " & sql
        Return sql
    End Function
End Class

''' <summary>
''' Scoliosis screening form per student. It has no GetSQLStatement override, so its queries come
''' from GenericReport, and only Teachers is joined for the teacher name columns.
''' </summary>
Public Class clsIScrnScolioForm
    Inherits GenericReport
    Public Sub New()
        MyBase.New()
        ActiveReport = Nothing
        ReportName = "ScrnScolioForm"
        RptStuf.Open_IRpts.Fill_Defaults(Me)
        Title = "Scoliosis Screening Template"
        RecordDescrip = "# of Students"
        PrintWidth = 10
        KeyName = clsRptList.Get_Next_Key
        TableList.Add("Teachers")
        Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, " &
                        "0.Student_ID, 0.Yr_Started_K, 0.Date_of_Birth, 1.Last_Name as TLast_Name, " &
                        "1.First_Name as TFirst_Name, 1.Middle_Initial as TMiddle_Initial"
        FileName = RptStuf.AppPath_data & "Reports\rptScrnScolioForm.htm"
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then
                ' RptScrnScolioForm is also the layout for the blank variant below.
                MyBase.ActiveReport = New RptScrnScolioForm
            End If
            Return MyBase.ActiveReport
        End Get
        Set(ByVal value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
End Class

''' <summary>
''' Blank scoliosis form. It ignores every filter and supplies a fixed number of placeholder rows.
''' </summary>
Public Class clsIScrnScolioFormBlank
    Inherits GenericReport
    Public Sub New()
        MyBase.New()
        ActiveReport = Nothing
        ReportName = "ScrnScolioFormBlank"
        SubReportNo = 1
        RptStuf.Open_IRpts.Fill_Defaults(Me)
        Title = "Scoliosis Screening Template (blank)"
        RecordDescrip = "# of Students"
        PrintWidth = 10
        KeyName = clsRptList.Get_Next_Key
        Select_String = "0.Student_Key"
        FileName = RptStuf.AppPath_data & "Reports\rptScrnScolioFormBlank.htm"
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then
                ' Shares the RptScrnScolioForm layout with the filled-in form above.
                MyBase.ActiveReport = New RptScrnScolioForm
            End If
            Return MyBase.ActiveReport
        End Get
        Set(ByVal value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        Dim sql As String
        ' The count is fixed at 8, and the detail query takes any 8 Student_Key values from
        ' Students with no filter or order. The layout therefore always gets eight rows, whatever
        ' the selection.
        If typ = 0 Then
            sql = "Select 8"
        Else
            sql = "Select Top 8 Student_Key from Students"
        End If
        Return sql
    End Function
End Class

''' <summary>
''' Spinal screening summary sorted by birth date. It combines Pass or Fail spinal screenings with
''' students who have no spinal screening at all.
''' </summary>
Public Class clsISpinalSumryAge
    Inherits GenericReport
    Public Sub New()
        MyBase.New()
        ActiveReport = Nothing
        ReportName = "SpinalSumry_Age"
        RptStuf.Open_IRpts.Fill_Defaults(Me)
        Title = "Spinal Summary (by age)"
        SubReportNo = 1
        RecordDescrip = "Screening Recs to check"
        KeyName = clsRptList.Get_Next_Key
        PrintWidth = 10
        TableList.Add("Screenings")
        Select_String = "0.Student_Key, 0.Yr_Started_K, 0.Gender, 0.Date_of_Birth, " &
                        "1.Screening_Measure, 1.Screening_Type, 1.Screening_Value, " &
                        "1.Referred, 1.Under_Care, 1.Screening_Date, 1.Condition, 1.Result"
        FileName = RptStuf.AppPath_data & "Reports\rptSpinalSumryAge.htm"
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then
                ' Both spinal summaries use the RptSpinalSumryTX layout.
                MyBase.ActiveReport = New RptSpinalSumryTX
            End If
            Return MyBase.ActiveReport
        End Get
        Set(ByVal value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        'School_No Not Included in Select since it's provided in Report Header
        Dim whr As String = sqlClause_Where_Delim
        Dim sql As String = ""
        Dim t1 As String = Share_Rpts.Table_Abbr("Students")
        Dim t2 As String = Share_Rpts.Table_Abbr("Screenings")
        Dim dtFld As String = ""
        Dim dtVal As String = ""
        ' The base filter gets a trailing And, or a bare Where is started, so the spinal
        ' conditions can follow directly.
        If whr.Length > 0 Then
            whr = whr & " And "
        Else
            whr = "Where "
        End If
        ' After the split, dtFld opens the WHERE of the unscreened half, and dtVal opens the WHERE
        ' of the Screenings subquery.
        RptStuf.SplitSQLClause(whr, dtFld, dtVal, False)
        whr = whr.Replace("|", "") 'Just in case there's an OR condition somewhere
        ' The subquery reads Screenings without an alias, so the abbreviation prefix is removed
        ' from dtVal's column names.
        dtVal = dtVal.Replace(t2 & ".", "")

        Select Case typ
            Case 0
                ' Union removes duplicate keys, both from a student's several screenings and
                ' between the two halves. Count(*) over the derived table tmp therefore counts
                ' distinct students. Screened students here need a Yr_Started_K after 1980.
                sql = "Select Count(*) From ("
                sql = sql & "Select " & t1 & ".Student_Key "
                sql = sql & Me.sqlClause_From & " " & whr
                sql = sql & "(" & t1 & ".Yr_Started_K Is Not Null And "
                sql = sql & t1 & ".Yr_Started_K > 1980) And "
                sql = sql & t2 & ".Screening_Type = 'Spinal' And "
                sql = sql & t2 & ".Result IN('Pass', 'Fail')"
                sql = sql & " Union"
                sql = sql & " SELECT " & t1 & ".Student_Key "
                sql = sql & Me.sqlClause_From
                sql = sql & " " & dtFld & t1 & ".Student_Key Not In (Select Distinct"
                sql = sql & " Student_Key From Screenings " & dtVal & " Screening_Type = 'Spinal')) as tmp"

            Case 1
                'modify Select Fields for None screened students
                sql = "Select " & Me.sqlClause_Select & " " & Me.sqlClause_From & " " & whr
                ' The detail rows filter screened students on Date_of_Birth after '1/1/1980',
                ' whereas the count above tests Yr_Started_K.
                sql = sql & "(" & t1 & ".Date_of_Birth Is Not Null And "
                sql = sql & t1 & ".Date_of_Birth > '1/1/1980') And "
                sql = sql & t2 & ".Screening_Type = 'Spinal' And "
                sql = sql & t2 & ".Result IN('Pass', 'Fail')"
                sql = sql & " Union"
                ' Unscreened students supply only the key, start year, gender and birth date. Null
                ' padding follows so both halves of the Union have the same number of columns.
                sql = sql & " SELECT " & t1 & ".Student_Key, "
                sql = sql & t1 & ".Yr_Started_K, " & t1 & ".Gender, " & t1 & ".Date_of_Birth"
                ' Count_Chars counts commas, so n columns give n-1 commas and the loop adds n-4
                ' Nulls. If sqlClause_Select holds Select_String's 12 columns, that is 11 commas,
                ' i runs from 0 to 7, and 8 Nulls plus 4 named columns make 12. A comma inside a
                ' column expression would break this match.
                For i As Integer = 0 To Share_Rpts.Count_Chars(Me.sqlClause_Select, ",") - 4
                    sql = sql & ", Null"
                Next
                sql = sql & " " & Me.sqlClause_From
                sql = sql & " " & dtFld & t1 & ".Student_Key Not In (Select Distinct"
                sql = sql & " Student_Key From Screenings " & dtVal & " Screening_Type = 'Spinal')"
                ' The youngest students come first, then gender. Each student's rows stay together
                ' with screening type descending, newest date first and referred rows first.
                sql = sql & " ORDER BY "
                sql = sql & t1 & ".Date_of_Birth desc, "
                sql = sql & t1 & ".Gender asc, "
                sql = sql & t1 & ".Student_Key, "
                sql = sql & t2 & ".Screening_Type desc, "
                sql = sql & t2 & ".Screening_Date desc, "
                sql = sql & t2 & ".Referred desc"
        End Select
        Return sql
    End Function
End Class

''' <summary>
''' The same spinal summary grouped by school start year instead of birth date. It selects no birth
''' date, so one fewer column is named in the unscreened half.
''' </summary>
Public Class clsISpinalSumryGrd
    Inherits GenericReport
    Public Sub New()
        MyBase.New()
        ActiveReport = Nothing
        ReportName = "SpinalSumry_Grd"
        RptStuf.Open_IRpts.Fill_Defaults(Me)
        Title = "Spinal Summary (by grade)"
        SubReportNo = 0
        RecordDescrip = "Screening Recs to check"
        KeyName = clsRptList.Get_Next_Key
        PrintWidth = 10
        TableList.Add("Screenings")
        'DON'T add School_No since it's specified on the Report header
        Select_String = "0.Student_Key, 0.Yr_Started_K, 0.Gender, " &
                        "1.Screening_Measure, 1.Screening_Type, 1.Screening_Value, " &
                        "1.Referred, 1.Under_Care, 1.Screening_Date, 1.Condition, 1.Result"
        FileName = RptStuf.AppPath_data & "Reports\rptSpinalSumryGrd.htm"
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then
                MyBase.ActiveReport = New RptSpinalSumryTX
            End If
            Return MyBase.ActiveReport
        End Get
        Set(ByVal value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        'School_No Not Included in Select since it's provided in Report Header
        Dim whr As String = sqlClause_Where_Delim
        Dim sql As String = ""
        Dim t1 As String = Share_Rpts.Table_Abbr("Students")
        Dim t2 As String = Share_Rpts.Table_Abbr("Screenings")
        Dim dtFld As String = ""
        Dim dtVal As String = ""
        If whr.Length > 0 Then
            whr = whr & " And "
        Else
            whr = "Where "
        End If
        RptStuf.SplitSQLClause(whr, dtFld, dtVal, False)
        whr = whr.Replace("|", "") 'Just in case there's an OR condition somewhere
        dtVal = dtVal.Replace(t2 & ".", "")
        Select Case typ
            Case 0
                sql = "Select Count(*) From ("
                sql = sql & "Select " & t1 & ".Student_Key "
                sql = sql & Me.sqlClause_From & " " & whr
                sql = sql & "(" & t1 & ".Yr_Started_K Is Not Null And "
                sql = sql & t1 & ".Yr_Started_K > 1980) And "
                sql = sql & t2 & ".Screening_Type = 'Spinal' And "
                sql = sql & t2 & ".Result IN('Pass', 'Fail')"
                sql = sql & " Union"
                sql = sql & " SELECT " & t1 & ".Student_Key "
                sql = sql & Me.sqlClause_From
                sql = sql & " " & dtFld & t1 & ".Student_Key Not In (Select Distinct"
                sql = sql & " Student_Key From Screenings " & dtVal & " Screening_Type = 'Spinal')) as tmp"

            Case 1
                'modify Select Fields for None screened students
                sql = "Select " & Me.sqlClause_Select & " " & Me.sqlClause_From & " " & whr
                ' Unlike the age version, both the count and the detail rows filter screened
                ' students on Yr_Started_K.
                sql = sql & "(" & t1 & ".Yr_Started_K Is Not Null And "
                sql = sql & t1 & ".Yr_Started_K > 1980) And "
                sql = sql & t2 & ".Screening_Type = 'Spinal' And "
                sql = sql & t2 & ".Result IN('Pass', 'Fail')"
                sql = sql & " Union"
                sql = sql & " SELECT " & t1 & ".Student_Key, "
                sql = sql & t1 & ".Yr_Started_K, " & t1 & ".Gender"
                ' Three columns are named here, so the loop runs to the comma count minus 3.
                ' Select_String's 11 columns give 10 commas, i runs from 0 to 7, and 8 Nulls bring
                ' the total to 11.
                For i As Integer = 0 To Share_Rpts.Count_Chars(Me.sqlClause_Select, ",") - 3
                    sql = sql & ", Null"
                Next
                sql = sql & " " & Me.sqlClause_From
                sql = sql & " " & dtFld & t1 & ".Student_Key Not In (Select Distinct"
                sql = sql & " Student_Key From Screenings " & dtVal & " Screening_Type = 'Spinal')"
                sql = sql & " ORDER BY "
                ' The most recent starting years come first, followed by gender, student and then
                ' the newest screenings.
                sql = sql & t1 & ".Yr_Started_K desc, "
                sql = sql & t1 & ".Gender asc, "
                sql = sql & t1 & ".Student_Key, "
                sql = sql & t2 & ".Screening_Type desc, "
                sql = sql & t2 & ".Screening_Date desc, "
                sql = sql & t2 & ".Referred desc"
        End Select
        Return sql
    End Function
End Class

''' <summary>
''' Lists login entries kept in the Lists table as rows whose Section_Name begins with '&gt;'. It
''' adds no TableList entries because the query names Lists directly.
''' </summary>
Public Class clsISQL_Logins
    Inherits GenericReport
    Public Sub New()
        MyBase.New()
        ActiveReport = Nothing
        ReportName = "SQL_Logins"
        RptStuf.Open_IRpts.Fill_Defaults(Me)
        SubReportNo = 5
        Title = "SQL Login List"

        RecordDescrip = "# of Logins"
        KeyName = clsRptList.Get_Next_Key
        Select_String = "0.Section_Name, 0.School_No"
        BodyText = "None Found"
        FileName = RptStuf.AppPath_data & "Reports\rptSQL_Logins.htm"
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then
                ' Uses the plain text layout rather than a student roster.
                MyBase.ActiveReport = New RptJustText
            End If
            Return MyBase.ActiveReport
        End Get
        Set(ByVal value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
    Public Overrides Function GetSQLStatement(ByVal typ As Integer) As String
        Dim sql As String
        ' Like '>%' matches names starting with '>'. typ 0 counts those rows, and any other typ
        ' lists them ordered by name and then school.
        If typ = 0 Then ' Looks for a record
            sql = "Select Count(*)"
            sql = sql & " From Lists"
            sql = sql & " Where Section_Name Like '>%'"
        Else
            sql = "Select Section_Name, School_No"
            sql = sql & " From Lists"
            sql = sql & " Where Section_Name Like '>%'"
            sql = sql & " Order By Section_Name, School_No"
        End If
        Return sql
    End Function
End Class

''' <summary>
''' Comprehensive per-student report with teacher name. It has no GetSQLStatement override, so its
''' queries come from GenericReport.
''' </summary>
Public Class clsIStudent
    Inherits GenericReport
    Public Sub New()
        MyBase.New()
        ActiveReport = Nothing
        ReportName = "Student"
        RptStuf.Open_IRpts.Fill_Defaults(Me)
        Title = "Comprehensive"

        RecordDescrip = "# of Students"
        KeyName = clsRptList.Get_Next_Key
        TableList.Add("Teachers")
        ' The select list takes nearly every student column, plus the teacher's name under
        ' T-prefixed aliases that cannot clash with the student name columns.
        Select_String = "0.Student_Key, 0.School_No, 0.Student_ID, 0.Last_Name, 0.First_Name, 0.Middle_Initial, " &
                        "0.Soundex, 0.Date_of_Birth, 0.Gender, 0.Yr_Started_K, 0.Teacher_Key, " &
                        "0.Enrolled, 0.Insurance_Type, 0.Picture_Loc, " &
                        "0.Notes, 0.CustomYN_1, 0.CustomYN_2, 0.CustomYN_3, 0.CustomYN_4, 0.Custom, " &
                        "0.Custom_Date, 0.Custom_Date2, 0.Last_Changed, " &
                        "0.Custom2, 0.Custom4, 0.Medicaid_No, 0.Last_School_No, " &
                        "1.Last_Name as TLast_Name, 1.First_Name as TFirst_Name, 1.Middle_Initial as TMiddle_Initial"
        FileName = RptStuf.AppPath_data & "Reports\rptStudent.htm"
        ReviewFlag = 1
        ReviewType = 1
    End Sub
    Public Overrides Property ActiveReport() As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then
                ' RptStudent is created on first read, as in the other classes.
                MyBase.ActiveReport = New RptStudent
            End If
            Return MyBase.ActiveReport
        End Get
        Set(ByVal value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

End Class
