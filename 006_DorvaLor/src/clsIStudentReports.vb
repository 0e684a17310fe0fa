' Defines one report class per report, each derived from GenericReport. Every constructor sets
' ReportName and then calls Open_IRpts.Fill_Defaults. It then assigns the title, counter text,
' key, extra tables, column list and HTML template path, so those later assignments win over any
' defaults. ActiveReport hands out a renderer object that is created on first read and reused
' until it is set to Nothing. Classes that override GetSQLStatement build a count query when typ
' is 0 and a row query when typ is 1, made of a Select head, sqlClause_From and a WHERE/ORDER BY
' tail. Option Compare Text makes VB's = comparisons on strings ignore case, including the "Select
' " prefix tests below.
Option Compare Text

Imports NAV4_DBAcc.clsCommon
Imports DorvaLor.RptStuf

''' <summary>
''' Withdraw Records report: full student rows from the base table plus three name columns from
''' Teachers, rendered with the partial student template.
''' </summary>
Public Class clsIStudent_Sub1 : Inherits GenericReport

    Public Sub New()
        ' This goes through the overridden setter below, so the base value starts as Nothing and
        ' the first read of ActiveReport builds a fresh renderer.
        ActiveReport = Nothing

        'Minimally you must specify all the standard FIRST for all reports of this type
        ReportName = "Student_Sub1"
        ' Called once ReportName is known. Every assignment after it runs later and so takes
        ' precedence over any value Fill_Defaults gave the same property.
        Open_IRpts.Fill_Defaults(Me)

        SubReportNo = 1

        Title = "Withdraw Records"
        RecordDescrip = "# of Students"
        ' The key is read at construction, so each new instance makes one Get_Next_Key call.
        KeyName = clsRptList.Get_Next_Key()

        ' Teachers becomes table 1 for the numeric prefixes in Select_String; 0 stays the report's
        ' own base table.
        TableList.Add("Teachers")

        ' The teacher name columns are aliased TLast_Name, TFirst_Name and TMiddle_Initial so they
        ' do not clash with the Last_Name, First_Name and Middle_Initial taken from table 0.
        Select_String = "0.Student_Key, " &
            "0.School_No, " &
            "0.Student_ID, " &
            "0.Last_Name, " &
            "0.First_Name, " &
            "0.Middle_Initial, " &
            "0.Soundex, " &
            "0.Date_of_Birth, " &
            "0.Gender, " &
            "0.Yr_Started_K, " &
            "0.Teacher_Key, " &
            "0.Enrolled, " &
            "0.Insurance_Type, " &
            "0.Picture_Loc, " &
            "0.Notes, " &
            "0.CustomYN_1, " &
            "0.CustomYN_2, " &
            "0.CustomYN_3, " &
            "0.CustomYN_4, " &
            "0.Custom, " &
            "0.Custom_Date, " &
            "0.Custom_Date2, " &
            "0.Last_Changed, " &
            "0.Custom2, " &
            "0.Custom4, " &
            "0.Medicaid_No, " &
            "0.Last_School_No, " &
            "1.Last_Name as TLast_Name, " &
            "1.First_Name as TFirst_Name, " &
            "1.Middle_Initial as TMiddle_Initial"

        ' The template name is appended with no separator of its own, so AppPath_data must already
        ' end in a path separator for this path to resolve.
        FileName = AppPath_data & "Reports\rptPartialStudent.htm"

        ' ReviewFlag is 1 in every class here that sets it. Constructors that omit it keep
        ' whatever Fill_Defaults or GenericReport supplies.
        ReviewFlag = 1
        ReviewType = 1

    End Sub

    ''' <summary>
    ''' Creates the renderer lazily on the first read and caches it in the base property, so later
    ''' reads return the same object until Nothing is assigned.
    ''' </summary>
    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            MyBase.ActiveReport = New RptStudent
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

End Class

''' <summary>
''' Student List report: core student fields plus the teacher name aliases, with flat-file output
''' allowed.
''' </summary>
Public Class clsIStudLst : Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing

        'Minimally you must specify all the standard FIRST for all reports of this type
        ReportName = "StudLst"
        Open_IRpts.Fill_Defaults(Me)

        Title = "Student List"
        RecordDescrip = "# of Students"
        ' allowFlatFileCreation is set True only in the three student list classes and in Visits
        ' Summary. The other classes leave it at whatever Fill_Defaults or the base class gives.
        allowFlatFileCreation = True
        KeyName = clsRptList.Get_Next_Key()

        ' Teachers is table 1 here, which matches the 1. prefix on the teacher name aliases.
        TableList.Add("Teachers")

        Select_String = "0.Student_Key, " &
            "0.Last_Name, " &
            "0.First_Name, " &
            "0.Middle_Initial, " &
            "0.Student_ID, " &
            "0.Yr_Started_K, " &
            "0.Gender, " &
            "0.Date_of_Birth, " &
            "0.CustomYN_1, " &
            "0.CustomYN_2, " &
            "0.CustomYN_3, " &
            "0.CustomYN_4, " &
            "0.Custom, " &
            "0.Insurance_Type, " &
            "0.Custom2, " &
            "0.Custom4, " &
            "1.Last_Name as TLast_Name, " &
            "1.First_Name as TFirst_Name, " &
            "1.Middle_Initial as TMiddle_Initial"

        FileName = AppPath_data & "Reports\rptStudLst.htm"

        ReviewFlag = 1

    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            ' RptStudLst is also the renderer for the medications and procedures lists, so all
            ' three share one layout class. Each instance still gets its own object.
            MyBase.ActiveReport = New RptStudLst
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
End Class

''' <summary>
''' Students' Medications List: student fields with one medication code column and the teacher
''' names, drawn from three extra tables.
''' </summary>
Public Class clsIStudMedsLst : Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing

        'Minimally you must specify all the standard FIRST for all reports of this type
        ReportName = "StudMedsLst"
        Open_IRpts.Fill_Defaults(Me)

        Title = "Students' Medications List"
        RecordDescrip = "# of Students"
        allowFlatFileCreation = True
        KeyName = clsRptList.Get_Next_Key()

        ' Table positions follow the Add order: MedGeneral is 1, MedsList is 2 and Teachers is 3.
        ' No MedGeneral column is selected, yet its slot still pushes Med_Code to prefix 2 and the
        ' teacher names to 3. Inserting or removing a table here therefore means renumbering
        ' Select_String.
        TableList.Add("MedGeneral")
        TableList.Add("MedsList")
        TableList.Add("Teachers")

        Select_String = "0.Student_Key, " &
            "0.Last_Name, " &
            "0.First_Name, " &
            "0.Middle_Initial, " &
            "0.Student_ID, " &
            "0.Yr_Started_K, " &
            "0.Gender, " &
            "0.Date_of_Birth, " &
            "2.Med_Code, " &
            "3.Last_Name as TLast_Name, " &
            "3.First_Name as TFirst_Name, " &
            "3.Middle_Initial as TMiddle_Initial"

        FileName = AppPath_data & "Reports\rptStudMedsLst.htm"

        ReviewFlag = 1
        ReviewType = -51

    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            ' Same renderer as the Student List; only the tables and columns differ.
            MyBase.ActiveReport = New RptStudLst
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
End Class

''' <summary>
''' Students' Procedures List: student fields with a procedure number from Procedures and the
''' teacher names.
''' </summary>
Public Class clsIStudProcsLst : Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing

        'Minimally you must specify all the standard FIRST for all reports of this type
        ReportName = "StudProcsLst"
        Open_IRpts.Fill_Defaults(Me)

        Title = "Students' Procedures List"
        RecordDescrip = "# of Students"
        allowFlatFileCreation = True
        KeyName = clsRptList.Get_Next_Key()

        ' Procedures is table 1 (Proc_No) and Teachers is table 2, so the teacher aliases carry
        ' prefix 2 here rather than 1 as in the Student List.
        TableList.Add("Procedures")
        TableList.Add("Teachers")

        Select_String = "0.Student_Key, " &
            "0.Last_Name, " &
            "0.First_Name, " &
            "0.Middle_Initial, " &
            "0.Student_ID, " &
            "0.Yr_Started_K, " &
            "0.Gender, " &
            "0.Date_of_Birth, " &
            "1.Proc_No, " &
            "2.Last_Name as TLast_Name, " &
            "2.First_Name as TFirst_Name, " &
            "2.Middle_Initial as TMiddle_Initial"

        FileName = AppPath_data & "Reports\rptStudProcsLst.htm"

        ReviewFlag = 1
        ReviewType = -53

    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            MyBase.ActiveReport = New RptStudLst
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
End Class

''' <summary>
''' Referring Teachers Summary: visit rows ordered by who sent the student. Only the final revision
''' of each visit is kept, by requiring a matching row in vwHighest_Revno.
''' </summary>
Public Class clsITchrCmplnt : Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing

        'Minimally you must specify all the standard FIRST for all reports of this type
        ReportName = "TchrCmplnt"
        Open_IRpts.Fill_Defaults(Me)

        Title = "Referring Teachers Summary"
        RecordDescrip = "# of Visits"
        KeyName = clsRptList.Get_Next_Key()

        TableList.Add("vwHighest_Revno")     'Needed for highest visit # record visit only
        TableList.Add("Students")

        ' Visit fields come from table 0. Only Yr_Started_K comes from Students, through prefix 2,
        ' because vwHighest_Revno holds position 1. SentFrom is the column that the sort rewriting
        ' below groups on.
        Select_String = "0.Student_Key, " &
          "0.Visit_No, " &
          "0.School_No, " &
          "2.Yr_Started_K, " &
          "0.Student_Explanation, " &
          "0.SentFrom, " &
          "0.ShortDescrip"


        FileName = AppPath_data & "Reports\rptTchrCmplnt.htm"

    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            MyBase.ActiveReport = New RptTchrCmplnt
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    ''' <summary>
    ''' Builds the count (typ 0) or row (typ 1) query around SQL_Stmt_Get's filter text. Both forms
    ''' get the final-revision test. Only the row form gets an ORDER BY, rewritten so a teacher-name
    ''' sort becomes SentFrom and School_No moves behind the user's keys.
    ''' </summary>
    Public Overrides Function GetSQLStatement(typ As Integer) As String
        ' The result is treated as a WHERE clause: empty means no user criteria, otherwise more
        ' conditions are joined to it with AND.
        Dim cmdStr As String = SQL_Stmt_Get(Me)
        Dim tmp As String = ""

        'Adjust Where clause.  With the TeacherComplaint report, we are trying
        'to specify that the only final revision of visits are selected.  Without this
        'code, all revisions would be printed.
        Dim tblAbbr As String = Share_Rpts.Table_Abbr("Visit_Log")

        ' With criteria present the revision test follows an AND. The next line fires only when
        ' nothing came back, giving a bare "Where ", so the Rev_No test is present in every case.
        If cmdStr.Length > 0 Then cmdStr &= " AND "
        If cmdStr.Length = 0 Then cmdStr = "Where "
        cmdStr &= Share_Rpts.Table_Abbr("vwHighest_Revno") & ".Rev_No IS NOT NULL"     'We want only last revision

        ' Any typ other than 0 or 1 leaves tmp empty, so the returned text starts at the From
        ' clause with no Select.
        Select Case typ
            Case 0
                ' Counts distinct values of countColumn rather than rows, and the count query
                ' never receives an ORDER BY.
                tmp = "Select Count(Distinct "
                tmp &= countColumn & ")"
            Case 1
                ' DistinctWithSort receives orderClause before the rewrites below. Its select list
                ' therefore reflects the sort as supplied, not the rewritten one.
                Dim orderClause As String = sqlClause_OrderBy.TrimEnd

                'Was having problems with DISTINCT
                tmp = "Select Distinct " & Share_Rpts.DistinctWithSort(Select_String, orderClause)

                If orderClause.Length > 0 Then
                    'Adjust the sort to match section headers
                    orderClause = orderClause.Replace(".TLast_Name asc, .TFirst_Name asc, .TMiddle_Initial asc", ".SentFrom")
                    orderClause = orderClause.Replace(".TLast_Name desc, .TFirst_Name desc, .TMiddle_Initial desc", ".SentFrom desc")
                    ' School_No is stripped in several spellings: first with a direction word and
                    ' a leading comma, then with a direction word and a trailing comma, then bare.
                    ' The longer forms go first so the bare replacement cannot leave a stray asc
                    ' or desc behind.
                    orderClause = orderClause.Replace(", .School_No desc", "").Replace(", .School_No asc", "")
                    orderClause = orderClause.Replace(".School_No desc, ", "").Replace(".School_No asc, ", "")
                    orderClause = orderClause.Replace(", .School_No", "").Replace(".School_No, ", "").Replace(".School_No", "")

                    ' ToLower makes the check case-insensitive. A School_No removed above comes
                    ' back only behind the user's keys, and is dropped entirely when SentFrom
                    ' already appears in the sort.
                    If orderClause.ToLower.Contains("sentfrom") = False Then
                        'Visit_Log.SentFrom is not part of the sort - add it
                        orderClause &= ", " & tblAbbr & ".School_No, " & tblAbbr & ".SentFrom"
                    End If

                    'Add to command
                    cmdStr &= " " & orderClause
                Else
                    ' With no user sort at all, rows come out by School_No and then SentFrom.
                    cmdStr = cmdStr & " Order By " & tblAbbr & ".School_No, " & tblAbbr & ".SentFrom"
                End If

        End Select

        'Add select & from clauses
        cmdStr = tmp & " " & sqlClause_From & " " & cmdStr

        ' The final shape is the Select head, the From clause, the filter and, for typ 1 only, the
        ' ORDER BY text.
        Return cmdStr
    End Function

End Class

''' <summary>
''' Teachers List: reads teachers straight from its base table, with no extra tables and no SQL
''' override.
''' </summary>
Public Class clsITeachers : Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing

        'Minimally you must specify all the standard FIRST for all reports of this type
        ReportName = "Teachers"
        Open_IRpts.Fill_Defaults(Me)

        SubReportNo = 2
        Title = "Teachers List"
        RecordDescrip = "# of Teachers"
        KeyName = clsRptList.Get_Next_Key()

        ' Teacher_Key is exposed under the name Student_Key, the column every other report here
        ' selects first as its row key.
        Select_String = "0.Teacher_Key as Student_Key, " &
          "0.Grade, " &
          "0.Last_Name, " &
          "0.First_Name, " &
          "0.Middle_Initial"

        FileName = AppPath_data & "Reports\rptTeachers.htm"

    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            ' Teachers use the RptContacts renderer rather than a student renderer.
            MyBase.ActiveReport = New RptContacts
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

End Class

''' <summary>
''' Texas Compliance report: four student fields from the base table only, with no extra tables and
''' the inherited SQL building.
''' </summary>
Public Class clsITexasCompl : Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing

        'Minimally you must specify all the standard FIRST for all reports of this type
        ReportName = "TexasCompl"
        Open_IRpts.Fill_Defaults(Me)

        Title = "Texas Compliance Report"
        RecordDescrip = "# of Students to check"
        KeyName = clsRptList.Get_Next_Key()

        Select_String = "0.Student_Key, " &
          "0.Gender, " &
          "0.Date_of_Birth, " &
          "0.Yr_Started_K"

        FileName = AppPath_data & "Reports\rptTexasCompl.htm"

    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            MyBase.ActiveReport = New RptTexasCompl
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

End Class

''' <summary>
''' Vision Summary: for each student, their Vision screening rows plus placeholder rows for any Far
''' or Near measure never screened, in a hand-built UNION query.
''' </summary>
Public Class clsIVisionSumry : Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing

        'Minimally you must specify all the standard FIRST for all reports of this type
        ReportName = "VisionSumry"
        Open_IRpts.Fill_Defaults(Me)

        Title = "Vision Summary"
        RecordDescrip = "Screening Recs to check"
        KeyName = clsRptList.Get_Next_Key()

        'Adjust widths of report fields
        PrintWidth = 9.0!

        ' Screenings is table 1. Screening_Measure is selected through Replace, which removes
        ' every '+' from the value and keeps the column name as its alias. The ORDER BY below
        ' therefore names it without a table prefix.
        TableList.Add("Screenings")

        'Minimally you must specify all the standard FIRST for all reports of this type
        Select_String = "0.Student_Key, " &
            "0.Yr_Started_K, " &
            "0.Date_of_Birth, " &
            "1.Screening_Type, " &
            "Replace(1.Screening_Measure, '+','') as Screening_Measure, " &
            "1.Screening_Value, " &
            "1.Referred, " &
            "1.Under_Care, " &
            "1.Result, " &
            "1.Condition, " &
            "1.Screening_Date, " &
            "1.Device"

        FileName = AppPath_data & "Reports\rptVisionSumry.htm"

    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            MyBase.ActiveReport = New RptVisionSumry
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    ''' <summary>
    ''' Ignores SQL_Stmt_Get and builds a three-part UNION by hand. Part 1 is students with a
    ''' qualifying Vision screening, part 2 is students lacking any Far measure, and part 3 is
    ''' students lacking any Near measure. typ 0 counts the union's rows; typ 1 returns the rows
    ''' themselves, sorted.
    ''' </summary>
    Public Overrides Function GetSQLStatement(typ As Integer) As String
        ' The '|' characters serve SplitSQLClause and are stripped before this text is used as
        ' SQL.
        Dim delimCmdStr As String = sqlClause_Where_Delim   'Get the where clause with criteria on Students & Screenings
        Dim cmdStr As String = ""
        Dim tStud As String = Share_Rpts.Table_Abbr("Students")
        Dim tScreen As String = Share_Rpts.Table_Abbr("Screenings")
        Dim stuWhere As String = ""
        Dim screenWhere As String = ""

        ' Fills stuWhere and screenWhere by reference. Each is later followed directly by a
        ' condition, so each must already end at a point where a condition can be appended.
        Call SplitSQLClause(delimCmdStr, stuWhere, screenWhere, False)
        delimCmdStr = delimCmdStr.Replace("|", "")
        ' The NOT IN subqueries read from Screenings without an alias, so the Screenings
        ' abbreviation is removed from screenWhere's column names.
        screenWhere = screenWhere.Replace(tScreen & ".", "")

        'Add select & from clauses
        If delimCmdStr.Length > 0 Then delimCmdStr &= " And "
        ' Part 1 appends its own conditions straight after delimCmdStr, so it needs either "Where
        ' " or a trailing And.
        If delimCmdStr.Length = 0 Then delimCmdStr = "Where "

        Select Case typ
            Case 0
                ' UNION removes duplicate rows and each part returns only Student_Key, so the
                ' count is of distinct students: a student found by both part 1 and part 2 counts
                ' once. The derived table needs its alias tmp.
                cmdStr = "Select Count(*) From ("

                'part 1 - student <= second grade with a vision screening done (pass or fail)
                cmdStr &= "Select " & tStud & ".Student_Key "
                cmdStr &= sqlClause_From & " " & delimCmdStr
                cmdStr &= "(" & tStud & ".Yr_Started_K Is Not Null And "
                cmdStr &= tStud & ".Yr_Started_K > 1980) And "
                cmdStr &= tScreen & ".Screening_Type = 'Vision' And "
                cmdStr &= tScreen & ".Result IN('Pass', 'Fail')"
                'part 2 - students without any Vision screening done for far
                cmdStr &= " Union"
                cmdStr &= " SELECT " & tStud & ".Student_Key "
                ' Parts 2 and 3 filter students by stuWhere only. The screening criteria act
                ' inside the subquery, deciding which screenings count as present rather than
                ' which students are listed.
                cmdStr &= sqlClause_From & " " & stuWhere
                cmdStr &= tStud & ".Student_Key Not In (Select Distinct"
                cmdStr &= " Student_Key From Screenings " & screenWhere & " Screening_Type = 'Vision'"
                cmdStr &= " And Screening_Measure = 'Far')"
                'part 3 - students without any Vision screening done for near
                cmdStr &= " Union"
                cmdStr &= " SELECT " & tStud & ".Student_Key "
                cmdStr &= sqlClause_From & " " & stuWhere
                cmdStr &= tStud & ".Student_Key Not In (Select Distinct"
                cmdStr &= " Student_Key From Screenings " & screenWhere & " Screening_Type = 'Vision'"
                cmdStr &= " And Screening_Measure = 'Near')) as tmp"
            Case 1
                ' Select_String supplies twelve columns. Parts 2 and 3 must produce twelve in the
                ' same order for the UNION to be valid.
                cmdStr &= "Select " & Select_String & " " & sqlClause_From & " " & delimCmdStr
                'part 1 - student <= second grade with a vision screening done (pass, fail, or n/a)
                cmdStr &= "(" & tStud & ".Yr_Started_K Is Not Null And "
                cmdStr &= tStud & ".Yr_Started_K > 1980) And "
                cmdStr &= tScreen & ".Screening_Type = 'Vision' And "
                cmdStr &= tScreen & ".Result IN('Pass', 'Fail', 'N/A')"
                'part 2 - students without any Vision screening done for far
                cmdStr &= " Union"
                cmdStr &= " SELECT " & tStud & ".Student_Key, "
                cmdStr &= tStud & ".Yr_Started_K, " & tStud & ".Date_of_Birth,"
                ' Placeholder row: the key, Yr_Started_K and Date_of_Birth from the student, Null
                ' for Screening_Type, 'Far' in the Screening_Measure slot and Null for the
                ' remaining seven columns, so 3 + 1 + 1 + 7 = 12.
                cmdStr &= " Null, 'Far', Null, Null, Null, Null, Null, Null, Null "
                cmdStr &= sqlClause_From & " " & stuWhere
                cmdStr &= tStud & ".Student_Key Not In (Select Distinct"
                cmdStr &= " Student_Key From Screenings " & screenWhere & " Screening_Type = 'Vision'"
                cmdStr &= " And Screening_Measure = 'Far')"
                'part 3 - students without any Vision screening done for near
                cmdStr &= " Union"
                cmdStr &= " SELECT " & tStud & ".Student_Key, "
                cmdStr &= tStud & ".Yr_Started_K, " & tStud & ".Date_of_Birth,"
                ' Same layout, with 'Near' in the Screening_Measure slot.
                cmdStr &= " Null, 'Near', Null, Null, Null, Null, Null, Null, Null "
                cmdStr &= sqlClause_From & " " & stuWhere
                cmdStr &= tStud & ".Student_Key Not In (Select Distinct"
                cmdStr &= " Student_Key From Screenings " & screenWhere & " Screening_Type = 'Vision'"
                cmdStr &= " And Screening_Measure = 'Near')"
                'Order by
                cmdStr &= " ORDER BY "
                ' The ORDER BY applies to the whole UNION. It puts higher Yr_Started_K first and
                ' keeps each student's rows together, then orders them by type, measure, latest
                ' date and referral.
                cmdStr &= tStud & ".Yr_Started_K desc, "
                cmdStr &= tStud & ".Student_Key, "
                cmdStr &= tScreen & ".Screening_Type desc, "
                cmdStr &= "Screening_Measure, "
                cmdStr &= tScreen & ".Screening_Date desc, "
                cmdStr &= tScreen & ".Referred desc"
        End Select

        ' Any typ other than 0 or 1 returns an empty string.
        Return cmdStr
    End Function

End Class

''' <summary>
''' Attendance report on visit rows joined to Students. GetSQLStatement adds fixed Time_In and
''' ReleaseTo filters on top of the user's criteria.
''' </summary>
Public Class clsIVisit_Attendance : Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing

        'Minimally you must specify all the standard FIRST for all reports of this type
        ReportName = "Visit_Attendance"
        Open_IRpts.Fill_Defaults(Me)

        SubReportNo = 3
        Title = "Attendance Report"
        RecordDescrip = "# of Visits"
        KeyName = clsRptList.Get_Next_Key()

        ' Students is table 1, so the visit's own School_No from table 0 is aliased VSchool_No to
        ' keep it apart from the student's School_No.
        TableList.Add("Students")

        Select_String = "0.Student_Key, " &
          "0.Visit_No, " &
          "0.Revision_No, " &
          "0.Visit_Type, " &
          "0.On_Going, " &
          "0.Visit_Date, " &
          "0.Time_In, " &
          "0.Time_Out, " &
          "0.Admitted_By, " &
          "0.ReleaseTo, " &
          "0.Student_Explanation, " &
          "0.Pain_Level_In, " &
          "0.Pain_Level_Out, " &
          "0.Temperature, " &
          "0.Notes, " &
          "0.Last_Changed, " &
          "0.SentFrom, " &
          "0.Contacted, " &
          "0.School_No as VSchool_No, " &
          "1.Last_Name, " &
          "1.First_Name, " &
          "1.Middle_Initial, " &
          "1.Gender, " &
          "1.Date_of_Birth, " &
          "1.Yr_Started_K, " &
          "1.Teacher_Key, " &
          "1.Insurance_Type, " &
          "1.CustomYN_1, " &
          "1.CustomYN_2, " &
          "1.CustomYN_3, " &
          "1.Custom, " &
          "1.Custom2, " &
          "1.Custom_Date, " &
          "1.Student_ID, " &
          "1.School_No, " &
          "1.Last_School_No"


        FileName = AppPath_data & "Reports\rptVisit_Attendance.htm"

        ReviewFlag = 1
        ReviewType = -8

    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            ' Shares RptVisit_Sumry with the Visits Summary and Staff Visits Summary reports.
            MyBase.ActiveReport = New RptVisit_Sumry
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    ''' <summary>
    ''' Appends the fixed filters first. It then either passes through a full sub-select from
    ''' another report, wrapping it for counting, or builds its own count or row query with
    ''' Visit_Date and Time_In sort fallbacks.
    ''' </summary>
    Public Overrides Function GetSQLStatement(typ As Integer) As String
        Dim cmdStr As String = SQL_Stmt_Get(Me)
        Dim tmp As String = ""
        Dim tblAbbr As String = Share_Rpts.Table_Abbr("Visit_Log")

        'Must be during the school day
        tmp = tblAbbr & ".Time_In > 0 And " & tblAbbr & ".Time_In < 2360"
        'Must not be a 'Vision - no visit' revision
        tmp &= " And (NOT (" & tblAbbr & ".ReleaseTo Like '%no%' And " & tblAbbr & ".ReleaseTo Like '%visit%'))"

        'If we are altering the code, then we need SQL stmt without any orders specified
        If cmdStr.Length = 0 Then
            ' With no user criteria, the fixed filters become the whole WHERE clause. Either
            ' branch leaves cmdStr well over seven characters, so the Substring(0, 7) test below
            ' stays inside the string.
            cmdStr = "Where " & tmp
        Else
            cmdStr &= " And " & tmp
        End If

        'Check if SQL is the Sub Select SQL from another report
        If "Select " = cmdStr.Substring(0, 7) Then
            ' Under Option Compare Text the "Select " test ignores case. For a count, everything
            ' from "Order By" on is cut, and IndexOf finds only that exact capitalization. What
            ' remains is wrapped as a derived table and counted by distinct Student_Key.
            If typ = 0 Then
                Dim dx As Integer = cmdStr.IndexOf("Order By")
                If dx > -1 Then
                    cmdStr = cmdStr.Substring(0, dx)
                End If
                'Otherwise, we are altering the code for the count stmt - now we get all rows & cnt them.
                cmdStr = "Select count(Distinct Student_Key) From (" & cmdStr & ") as tmp"
            End If
            ' For typ 1, or any other typ, the sub-select is returned as it stands, with the fixed
            ' filters already appended.
            Return cmdStr
        End If

        'Add select & from clauses
        Dim tmpHead As String = ""
        Select Case typ
            Case 0
                tmpHead = "Select Count(Distinct "
                tmpHead &= countColumn & ")"
            Case 1
                ' DistinctWithSort gets sortClause before the Visit_Date and Time_In fallbacks are
                ' added; both columns are already in Select_String.
                Dim sortClause As String = sqlClause_OrderBy

                tmpHead = "Select Distinct " & Share_Rpts.DistinctWithSort(Select_String, sortClause)

                'Need to handle sorting bug - adjust sort
                If sortClause.Length > 0 Then
                    ' ToLower makes the check case-insensitive, and any sort column whose name
                    ' contains visit_date counts as present. For example, a sort on Last_Name
                    ' alone gets Visit_Date desc and then Time_In appended, both on the Visit_Log
                    ' abbreviation.
                    If sortClause.ToLower.Contains("visit_date") = False Then
                        sortClause &= ", " & tblAbbr & ".Visit_Date desc"
                    End If
                    If sortClause.ToLower.Contains("time_in") = False Then
                        sortClause &= ", " & tblAbbr & ".Time_In"
                    End If
                Else
                    ' With no user sort, visits come newest date first and by ascending Time_In
                    ' within a day.
                    sortClause = "Order By " & tblAbbr & ".Visit_Date desc, " & tblAbbr & ".Time_In"
                End If

                cmdStr &= " " & sortClause
        End Select

        ' For typ 0 this joins the count head, From clause and filters, with no ORDER BY.
        cmdStr = tmpHead & " " & sqlClause_From & " " & cmdStr

        Return cmdStr
    End Function
End Class

''' <summary>
''' Visits Detail report: selects every Visit_Log column plus any outside sort columns. Unlike the
''' other visit reports, it has no branch for a sub-select from another report.
''' </summary>
Public Class clsIVisit_Dtl : Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing

        'Minimally you must specify all the standard FIRST for all reports of this type
        ReportName = "Visit_Dtl"
        Open_IRpts.Fill_Defaults(Me)

        Title = "Visits Detail"
        RecordDescrip = "# of Visits"
        KeyName = clsRptList.Get_Next_Key()

        TableList.Add("Students")

        'Minimally you must specify all the standard FIRST for all reports of this type
        Select_String = "0.Student_Key, " &
          "0.Visit_No, " &
          "0.Revision_No, " &
          "0.Visit_Type, " &
          "0.On_Going, " &
          "0.Visit_Date, " &
          "0.Time_In, " &
          "0.Time_Out, " &
          "0.Admitted_By, " &
          "0.ReleaseTo, " &
          "0.Student_Explanation, " &
          "0.Pain_Level_In, " &
          "0.Pain_Level_Out, " &
          "0.Temperature, " &
          "0.Notes, " &
          "0.Last_Changed, " &
          "0.SentFrom, " &
          "0.Contacted, " &
          "0.School_No as VSchool_No, " &
          "1.Last_Name, " &
          "1.First_Name, " &
          "1.Middle_Initial, " &
          "1.Gender, " &
          "1.Date_of_Birth, " &
          "1.Yr_Started_K, " &
          "1.Teacher_Key, " &
          "1.Insurance_Type, " &
          "1.CustomYN_1, " &
          "1.CustomYN_2, " &
          "1.CustomYN_3, " &
          "1.Custom, " &
          "1.Custom2, " &
          "1.Custom_Date, " &
          "1.Student_ID, " &
          "1.School_No, " &
          "1.Last_School_No"

        FileName = AppPath_data & "Reports\rptVisit_Dtl.htm"

        ReviewFlag = 1
        ReviewType = 0

    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            MyBase.ActiveReport = New RptVisit_Dtl
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Public Overrides Function GetSQLStatement(typ As Integer) As String
        Dim cmdStr As String = SQL_Stmt_Get(Me)
        Dim tmp As String = ""
        ' tLog ends in a dot, so the appended sort names and the StartsWith test below both use
        ' the full "abbreviation." prefix.
        Dim tLog As String = Share_Rpts.Table_Abbr("Visit_Log") & "."

        'Add select & from clauses
        Select Case typ
            Case 0
                tmp = "Select Count(Distinct "
                tmp &= countColumn & ")"
            Case 1
                ' Takes all Visit_Log columns through tLog*, so Select_String is not used by the
                ' row query.
                tmp = "Select Distinct " & tLog & "*"

                Dim sortClause As String = sqlClause_OrderBy

                'Need to handle sorting bug - adjust sort
                If sortClause.Length > 0 Then
                    If sortClause.ToLower.Contains("visit_date") = False Then
                        sortClause &= ", " & tLog & "Visit_Date desc"
                    End If
                    If sortClause.ToLower.Contains("time_in") = False Then
                        sortClause &= ", " & tLog & "Time_In"
                    End If
                Else
                    sortClause = "Order By " & tLog & "Visit_Date desc, " & tLog & "Time_In"
                End If

                ' SELECT DISTINCT needs its ORDER BY columns in the select list. Sort columns that
                ' do not start with the Visit_Log prefix, such as student fields, are appended
                ' after tLog*, while Visit_Log ones are already covered by it.
                Dim InterColumns As List(Of String) = Share_Rpts.Get_ColumnList(sortClause)
                'Need a little cleanup of the column list
                Dim sx As Integer
                For sx = 0 To InterColumns.Count - 1
                    If InterColumns.Item(sx).StartsWith(tLog) = False Then tmp &= ", " & InterColumns.Item(sx)
                Next

                'Add order by
                cmdStr = cmdStr & " " & sortClause
        End Select

        'Add select & from clauses
        cmdStr = tmp & " " & sqlClause_From & " " & cmdStr

        ' Only typ 1 carries an ORDER BY; a typ other than 0 or 1 returns text with no Select
        ' head.
        Return cmdStr
    End Function
End Class

''' <summary>
''' Visits S/O/I report: the same columns as the other visit reports and the same query building as
''' Visits Summary, including pass-through of another report's sub-select.
''' </summary>
Public Class clsIVisit_Mid : Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing

        'Minimally you must specify all the standard FIRST for all reports of this type
        ReportName = "Visit_Mid"
        Open_IRpts.Fill_Defaults(Me)

        Title = "Visits S/O/I"
        RecordDescrip = "# of Visits"
        KeyName = clsRptList.Get_Next_Key()

        TableList.Add("Students")

        Select_String = "0.Student_Key, " &
          "0.Visit_No, " &
          "0.Revision_No, " &
          "0.Visit_Type, " &
          "0.On_Going, " &
          "0.Visit_Date, " &
          "0.Time_In, " &
          "0.Time_Out, " &
          "0.Admitted_By, " &
          "0.ReleaseTo, " &
          "0.Student_Explanation, " &
          "0.Pain_Level_In, " &
          "0.Pain_Level_Out, " &
          "0.Temperature, " &
          "0.Notes, " &
          "0.Last_Changed, " &
          "0.SentFrom, " &
          "0.Contacted, " &
          "0.School_No as VSchool_No, " &
          "1.Last_Name, " &
          "1.First_Name, " &
          "1.Middle_Initial, " &
          "1.Gender, " &
          "1.Date_of_Birth, " &
          "1.Yr_Started_K, " &
          "1.Teacher_Key, " &
          "1.Insurance_Type, " &
          "1.CustomYN_1, " &
          "1.CustomYN_2, " &
          "1.CustomYN_3, " &
          "1.Custom, " &
          "1.Custom2, " &
          "1.Custom_Date, " &
          "1.Student_ID, " &
          "1.School_No, " &
          "1.Last_School_No"


        FileName = AppPath_data & "Reports\rptVisit_Mid.htm"

        ReviewFlag = 1
        ReviewType = 0

    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            MyBase.ActiveReport = New RptVisit_Mid
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    ''' <summary>
    ''' An empty SQL_Stmt_Get result skips the sub-select check. Otherwise a full Select from
    ''' another report is passed through, or wrapped for counting, before the usual count or row
    ''' query is built.
    ''' </summary>
    Public Overrides Function GetSQLStatement(typ As Integer) As String
        Dim cmdStr As String = SQL_Stmt_Get(Me)
        Dim tmp As String = ""

        Dim tblAbbr As String = Share_Rpts.Table_Abbr("Visit_Log")

        'Check if SQL is the Sub Select SQL from another report
        If cmdStr.Length > 0 Then
            ' Under Option Compare Text this prefix test ignores case.
            If "Select " = cmdStr.Substring(0, 7) Then
                If typ = 0 Then
                    ' IndexOf looks for "Order By" with this exact capitalization. When found, the
                    ' count wraps only the text before it, since a sort is not needed to count.
                    Dim dx As Integer = cmdStr.IndexOf("Order By")
                    If dx > -1 Then
                        cmdStr = cmdStr.Substring(0, dx)
                    End If
                    'Otherwise, we are altering the code for the count stmt - now we get all rows & cnt them.
                    cmdStr = "Select count(Distinct Student_Key) From (" & cmdStr & ") as tmp"
                End If
                ' For typ 1 the sub-select comes back untouched, with no extra sort added.
                Return cmdStr
            End If
        End If

        'Add select & from clauses
        Select Case typ
            Case 0
                tmp = "Select Count(Distinct "
                tmp &= countColumn & ")"
            Case 1
                Dim sortClause As String = sqlClause_OrderBy

                'Was having problems with DISTINCT
                tmp = "Select Distinct " & Share_Rpts.DistinctWithSort(Select_String, sortClause)

                'Need to handle sorting bug - adjust sort
                If sortClause.Length > 0 Then
                    ' Appends Visit_Date desc and then Time_In when the user's sort lacks them, so
                    ' visits sharing the user's keys still come out newest first.
                    If sortClause.ToLower.Contains("visit_date") = False Then
                        sortClause &= ", " & tblAbbr & ".Visit_Date desc"
                    End If
                    If sortClause.ToLower.Contains("time_in") = False Then
                        sortClause &= ", " & tblAbbr & ".Time_In"
                    End If
                Else
                    ' With no user sort, the order is newest Visit_Date first, then Time_In.
                    sortClause = "Order By " & tblAbbr & ".Visit_Date desc, " & tblAbbr & ".Time_In"
                End If

                'Add order by
                cmdStr = cmdStr & " " & sortClause
        End Select

        'Add select & from clauses
        cmdStr = tmp & " " & sqlClause_From & " " & cmdStr

        ' The WHERE text from SQL_Stmt_Get is used as is, with no extra filters of this report's
        ' own.
        Return cmdStr
    End Function
End Class

''' <summary>
''' Visits Summary: query building matches Visits S/O/I line for line, and flat-file output is
''' allowed.
''' </summary>
Public Class clsIVisit_Sumry : Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing

        'Minimally you must specify all the standard FIRST for all reports of this type
        ReportName = "Visit_Sumry"
        Open_IRpts.Fill_Defaults(Me)

        Title = "Visits Summary"
        RecordDescrip = "# of Visits"
        allowFlatFileCreation = True
        KeyName = clsRptList.Get_Next_Key()


        'School_No doesn't really indicate the student's school No, but the school
        '    where the visit occurred, so rename

        TableList.Add("Students")

        'Minimally you must specify all the standard FIRST for all reports of this type
        Select_String = "0.Student_Key, " &
          "0.Visit_No, " &
          "0.Revision_No, " &
          "0.Visit_Type, " &
          "0.On_Going, " &
          "0.Visit_Date, " &
          "0.Time_In, " &
          "0.Time_Out, " &
          "0.Admitted_By, " &
          "0.ReleaseTo, " &
          "0.Student_Explanation, " &
          "0.Pain_Level_In, " &
          "0.Pain_Level_Out, " &
          "0.Temperature, " &
          "0.Notes, " &
          "0.Last_Changed, " &
          "0.SentFrom, " &
          "0.Contacted, " &
          "0.School_No as VSchool_No, " &
          "1.Last_Name, " &
          "1.First_Name, " &
          "1.Middle_Initial, " &
          "1.Gender, " &
          "1.Date_of_Birth, " &
          "1.Yr_Started_K, " &
          "1.Teacher_Key, " &
          "1.Insurance_Type, " &
          "1.CustomYN_1, " &
          "1.CustomYN_2, " &
          "1.CustomYN_3, " &
          "1.Custom, " &
          "1.Custom2, " &
          "1.Custom_Date, " &
          "1.Student_ID, " &
          "1.School_No, " &
          "1.Last_School_No"


        FileName = AppPath_data & "Reports\rptVisit_Sumry.htm"

        ReviewFlag = 1
        ReviewType = 0

    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            MyBase.ActiveReport = New RptVisit_Sumry
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    ''' <summary>
    ''' Same steps as Visits S/O/I. A full sub-select is passed through or wrapped for counting;
    ''' otherwise a DISTINCT row query gets Visit_Date desc and Time_In appended to any sort lacking
    ''' them.
    ''' </summary>
    Public Overrides Function GetSQLStatement(typ As Integer) As String
        Dim cmdStr As String = SQL_Stmt_Get(Me)
        Dim tmp As String = ""
        Dim tblAbbr As String = Share_Rpts.Table_Abbr("Visit_Log")

        'Check if SQL is the Sub Select SQL from another report
        If cmdStr.Length > 0 Then
            ' Under Option Compare Text this test ignores case, so "SELECT " or "select " also
            ' counts as a sub-select.
            If "Select " = cmdStr.Substring(0, 7) Then
                If typ = 0 Then
                    Dim dx As Integer = cmdStr.IndexOf("Order By")
                    If dx > -1 Then
                        cmdStr = cmdStr.Substring(0, dx)
                    End If
                    'Otherwise, we are altering the code for the count stmt - now we get all rows & cnt them.
                    cmdStr = "Select count(Distinct Student_Key) From (" & cmdStr & ") as tmp"
                End If
                ' Returns early, so a sub-select never gets this report's DISTINCT head or sort
                ' fallbacks.
                Return cmdStr
            End If
        End If

        'Add select & from clauses
        Select Case typ
            Case 0
                tmp = "Select Count(Distinct "
                tmp &= countColumn & ")"
            Case 1
                Dim sortClause As String = sqlClause_OrderBy

                'Was having problems with DISTINCT
                tmp = "Select Distinct " & Share_Rpts.DistinctWithSort(Select_String, sortClause)

                'Need to handle sorting bug - adjust sort
                If sortClause.Length > 0 Then
                    If sortClause.ToLower.Contains("visit_date") = False Then
                        sortClause &= ", " & tblAbbr & ".Visit_Date desc"
                    End If
                    If sortClause.ToLower.Contains("time_in") = False Then
                        sortClause &= ", " & tblAbbr & ".Time_In"
                    End If
                Else
                    ' With no user sort, the order is newest Visit_Date first, then Time_In.
                    sortClause = "Order By " & tblAbbr & ".Visit_Date desc, " & tblAbbr & ".Time_In"
                End If

                'Add order by
                cmdStr = cmdStr & " " & sortClause
        End Select

        'Add select & from clauses
        cmdStr = tmp & " " & sqlClause_From & " " & cmdStr

        ' typ 0 yields a distinct count of countColumn over the same From and WHERE text, with no
        ' ORDER BY.
        Return cmdStr
    End Function
End Class

''' <summary>
''' Staff Visits Summary: visit rows whose Student_Key also appears as a Teacher_Key in Teachers,
''' selecting only Student_Key.
''' </summary>
Public Class clsIVisit_TchrSumry : Inherits GenericReport
    Public Sub New()
        ActiveReport = Nothing

        'Minimally you must specify all the standard FIRST for all reports of this type
        ReportName = "Visit_TchrSumry"
        Open_IRpts.Fill_Defaults(Me)

        SubReportNo = 10
        Title = "Staff Visits Summary"
        RecordDescrip = "# of Visits"
        KeyName = clsRptList.Get_Next_Key()

        TableList.Add("Students")

        'Minimally you must specify all the standard FIRST for all reports of this type
        Select_String = "0.Student_Key"


        FileName = AppPath_data & "Reports\rptVisit_TchrSumry.htm"

    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If Not MyBase.ActiveReport Is Nothing Then Return MyBase.ActiveReport
            ' Uses the same RptVisit_Sumry renderer as the Visits Summary and Attendance reports.
            MyBase.ActiveReport = New RptVisit_Sumry
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    ''' <summary>
    ''' Passes through a sub-select from another report, or else adds the Teachers key filter and
    ''' builds a count or DISTINCT row query.
    ''' </summary>
    Public Overrides Function GetSQLStatement(typ As Integer) As String
        Dim cmdStr As String = SQL_Stmt_Get(Me)
        Dim tmp As String = ""
        Dim tblAbbr As String = Share_Rpts.Table_Abbr("Visit_Log")

        'Check if SQL is the Sub Select SQL from another report
        If cmdStr.Length > 0 Then
            If "Select " = cmdStr.Substring(0, 7) Then
                If typ = 0 Then
                    Dim dx As Integer = cmdStr.IndexOf("Order By")
                    If dx > -1 Then
                        cmdStr = cmdStr.Substring(0, dx)
                    End If
                    'Otherwise, we are altering the code for the count stmt - now we get all rows & cnt them.
                    cmdStr = "Select count(Distinct Student_Key) From (" & cmdStr & ") as tmp"
                End If
                ' A sub-select from another report returns here, before the Teachers filter is
                ' added, so it is not limited to teacher keys.
                Return cmdStr
            Else
                ' Existing criteria get the Teachers filter joined with AND.
                cmdStr &= " And "
            End If
        Else
            ' With no criteria, the Teachers filter starts the WHERE clause.
            cmdStr = "Where "
        End If
        ' The subquery reads Teachers without an alias, so Teacher_Key needs no prefix.
        cmdStr &= Share_Rpts.Table_Abbr("Visit_Log") & ".Student_Key IN(Select Teacher_Key From Teachers)"

        'Add select & from clauses
        Select Case typ
            Case 0
                tmp = "Select Count(Distinct "
                tmp &= countColumn & ")"
            Case 1
                Dim sortClause As String = sqlClause_OrderBy

                'Need to handle sorting bug - adjust sort
                If sortClause.Length > 0 Then
                    If sortClause.ToLower.Contains("visit_date") = False Then
                        sortClause &= ", " & tblAbbr & ".Visit_Date desc"
                    End If
                    If sortClause.ToLower.Contains("time_in") = False Then
                        sortClause &= ", " & tblAbbr & ".Time_In"
                    End If
                Else
                    ' The fallback sort is settled before DistinctWithSort is called, so
                    ' Visit_Date and Time_In reach it. Select_String here holds only Student_Key,
                    ' so those columns are not otherwise in the select list.
                    sortClause = "Order By " & tblAbbr & ".Visit_Date desc, " & tblAbbr & ".Time_In"
                End If

                'Was having problems with DISTINCT
                tmp = "Select Distinct " & Share_Rpts.DistinctWithSort(Select_String, sortClause)

                '****** Now assemble entire SQL statement *******
                cmdStr = cmdStr & " " & sortClause
        End Select

        ' typ 0 gets the Teachers filter but no ORDER BY.
        cmdStr = tmp & " " & sqlClause_From & " " & cmdStr

        ' A typ other than 0 or 1 returns the From and WHERE text with no Select head.
        Return cmdStr
    End Function
End Class
