' Defines a family of report definitions. Each is a GenericReport subclass that fixes a report's
' name, title, extra joined tables, column list, output file and rendering object, and builds the
' SQL that report runs. Every constructor first clears ActiveReport, then sets ReportName and
' calls Open_IRpts.Fill_Defaults before assigning its own values, so those later assignments
' replace whatever the defaults set. Most GetSQLStatement overrides start from the filter returned
' by SQL_Stmt_Get, add the report's own conditions, and then branch on typ. Where a class builds
' both statements from that filter, typ 0 gives a count query and typ 1 the row query, with the
' caller's sort added.
Option Strict Off
Option Explicit On

Imports NAV4_DBAcc

''' <summary>
''' Counts students for the incomplete-records report. Its row query is always ordered, falling back
''' to school number when no sort is set.
''' </summary>
Public Class clsIIncompCnts
    Inherits GenericReport

    Public Sub New()
        Me.ActiveReport = Nothing
        Me.ReportName = "IncompCnts"
        Open_IRpts.Fill_Defaults(Me)
        Title = "Counts: Incomplete"
        Me.RecordDescrip = "# of Students"
        Me.KeyName = clsRptList.Get_Next_Key()

        ' In each Select_String here, the leading digit lines up with table position: 0 for the
        ' main table, then 1, 2 and so on in the order of the TableList.Add calls. Reordering
        ' those calls changes which table a column comes from. Here every column is from the main
        ' table.
        Me.Select_String = "0.School_No, 0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, " _
                & "0.Student_ID, 0.Yr_Started_K, 0.Date_of_Birth, 0.Gender, 0.Enrolled"

        Me.FileName = AppPath_data & "Reports\" & "rptIncompCnts.htm"

    End Sub

    ''' <summary>
    ''' Builds the RptIncompCnts renderer on the first read while the stored value is Nothing.
    ''' Assigning Nothing makes the next read build a fresh one; every class below follows the same
    ''' pattern with its own renderer.
    ''' </summary>
    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptIncompCnts()
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
    Overrides Function GetSQLStatement(typ As Integer) As String
        Dim Retrn As String = ""

        ' Only 0 and 1 produce SQL; any other typ returns the empty string held in Retrn.
        Select Case typ
            Case 0
                Retrn = MyBase.GetSQLStatement(typ) 'NOTE: Default
            Case 1
                'Return Report info
                Dim oBy As String
                ' The chosen order text is used twice: once passed to DistinctWithSort with the
                ' select list, and once appended at the end, so both get the same sort. Example:
                ' with no caller sort, the statement ends in " Order By " plus the main table's
                ' abbreviation and ".School_No".
                If sqlClause_OrderBy.Length > 0 Then
                    oBy = " " & sqlClause_OrderBy
                Else : oBy = " Order By " & Share_Rpts.Table_Abbr(MainTable) & ".School_No"
                End If
                ' The filter here comes from RptStuf.SQL_Stmt_Get rather than the unqualified
                ' SQL_Stmt_Get the other classes call.
                Retrn = "Select Distinct " & Share_Rpts.DistinctWithSort(Me.Select_String, oBy) & " " & Me.sqlClause_From & " " & RptStuf.SQL_Stmt_Get(Me) & oBy
        End Select

        Return Retrn
    End Function
End Class
''' <summary>
''' Lists incomplete student records with the teacher's name. Teachers is joined as table 1, and its
''' name columns get a T prefix so they do not clash with the student's Last_Name, First_Name and
''' Middle_Initial.
''' </summary>
Public Class clsIIncompRecs
    Inherits GenericReport

    Public Sub New()
        Me.ActiveReport = Nothing
        Me.ReportName = "IncompRecs"
        Open_IRpts.Fill_Defaults(Me)
        Title = "Incomplete Records ..."
        Me.RecordDescrip = "# of Students"
        Me.KeyName = clsRptList.Get_Next_Key()
        Me.allowFlatFileCreation = True

        Me.TableList.Add("Teachers")

        Me.Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.School_No, " _
                & "0.Student_ID, 0.Yr_Started_K, 0.Date_of_Birth, 0.Gender, 0.Enrolled, " _
                & "1.Last_Name as TLast_Name, 1.First_Name as TFirst_Name, 1.Middle_Initial as TMiddle_Initial"
        Me.FileName = AppPath_data & "Reports\" & "rptIncompRecs.htm"

        Me.ReviewFlag = 1
        Me.ReviewType = -12
    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptIncompRecs()
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
    Overrides Function GetSQLStatement(typ As Integer) As String
        Dim Retrn As String = ""

        Select Case typ
            Case 0
                Retrn = MyBase.GetSQLStatement(typ) 'NOTE: Default
            Case 1
                ' Both statements come from the base class. The row query uses its two-argument
                ' overload with True, whose effect lies in GenericReport.
                Retrn = MyBase.GetSQLStatement(1, True)
        End Select

        Return Retrn
    End Function
End Class
''' <summary>
''' Summarises the distinct bracketed intervention entries recorded on visit medications, rendered
''' by RptMedCodes.
''' </summary>
Public Class clsIInterventions
    Inherits GenericReport

    Public Sub New()
        Me.ActiveReport = Nothing
        Me.ReportName = "Interventions"
        Open_IRpts.Fill_Defaults(Me)
        SubReportNo = 1
        Title = "Interventions Summary"
        Me.RecordDescrip = "Summary Report"
        Me.KeyName = clsRptList.Get_Next_Key()
        Me.TableList.Add("vwHighest_Revno")
        Me.TableList.Add("Visit_Meds")

        ' Interventions comes from Visit_Meds (table 2, after vwHighest_Revno as table 1); the two
        ' times come from the main table.
        Select_String = "2.Interventions, 0.Time_In, 0.Time_Out"

        Me.FileName = AppPath_data & "Reports\" & "rptInterventions.htm"

    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptMedCodes()
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Public Overrides Function GetSQLStatement(typ As Integer) As String
        Dim tClause As String = SQL_Stmt_Get(Me)
        Dim Select_Stmt As String = ""
        Dim tTbl As String = Share_Rpts.Table_Abbr("Visit_Meds")

        ' Keeps only rows whose Interventions text begins with '['. An entry such as "[x] ..."
        ' passes, while an empty or plain-text one is dropped.
        Dim tClause2 As String = "Left(" & tTbl & ".Interventions, 1) = '['"
        ' Joins the caller's filter with And when there is one, otherwise starts a fresh Where, so
        ' the bracket test always applies.
        If tClause.Length > 0 Then tClause = tClause & " And " Else tClause = "Where "
        tClause = tClause & tClause2

        Select Case typ
            Case 0
                ' Counts distinct intervention strings rather than rows, so two visits with the
                ' same text count once.
                Select_Stmt = "Select Count(Distinct " & tTbl & ".Interventions)"
            Case 1
                tClause2 = Share_Rpts.Table_Abbr("Visit_Log")
                Select_Stmt = "Select Distinct " & Me.sqlClause_Select
                ' Sorting by the intervention text puts identical entries next to each other in
                ' the output.
                tClause = tClause & " Order By " & tTbl & ".Interventions"
        End Select
        ' Select, From and Where are assembled only after the branch, so each branch sets just the
        ' part that differs.
        tClause = Select_Stmt & " " & Me.sqlClause_From & " " & tClause
        Return tClause
    End Function
End Class
''' <summary>
''' A free-text printing report with no data source. It adds no tables or columns, and its query
''' returns a single constant row.
''' </summary>
Public Class clsIJustText
    Inherits GenericReport

    Public Sub New()
        Me.ActiveReport = Nothing
        Me.ReportName = "JustText"
        Open_IRpts.Fill_Defaults(Me)
        Title = "Text to Print"
        Me.RecordDescrip = "# of Pages"
        Me.KeyName = clsRptList.Get_Next_Key()
        ' do NOT include an ON statement ... add table instead!

        Me.Select_String = ""
        Me.FileName = AppPath_data & "Reports\" & "rptText2Print.htm"
    End Sub
    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptJustText()
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
    ''' <summary>
    ''' Both branches return the same "Select 1" text, so the count and the row query alike yield
    ''' one row holding the value 1.
    ''' </summary>
    Public Overrides Function GetSQLStatement(typ As Integer) As String
        Dim Retrn As String
        Select Case typ
            Case 0
                Retrn = "Select 1"
            Case Else
                Retrn = "Select 1"
        End Select
        Return Retrn
    End Function
End Class
''' <summary>
''' Audits medication records on visits. It lists each student and medication pair whose Visit_Meds
''' entry matches a MedGeneral record, rendered by the generic RptGeneric report.
''' </summary>
Public Class clsIMedCntAudit
    Inherits GenericReport

#Region "Properties"
    Public Sub New()
        Me.ActiveReport = Nothing
        Me.ReportName = "MedCntAudit"
        Open_IRpts.Fill_Defaults(Me)
        Title = "Med Count Audit"
        Me.RecordDescrip = "# of Records to check"
        Me.KeyName = clsRptList.Get_Next_Key()

        Me.TableList.Add("Students")
        Me.TableList.Add("Visit_Meds")
        Me.TableList.Add("MedGeneral")

        ' Student details come from Students (table 1), the medication key and number from
        ' MedGeneral (table 3), and Student_Key and the visit fields from the main table.
        Me.Select_String = "0.Student_Key, 1.Last_Name, 1.First_Name, 1.Middle_Initial, 1.Student_ID, " _
                & "1.Date_of_Birth, 1.Gender, " _
                & "0.Visit_No, 0.Visit_Date, " _
                & "3.Med_Key, 3.Med_No"

        Me.FileName = AppPath_data & "Reports\" & "rptMedCntAudit.htm"

        Me.ReviewFlag = 1
        Me.ReviewType = 0
    End Sub
    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptGeneric()
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
#End Region

#Region "Methods"
    Overrides Function GetSQLStatement(typ As Integer) As String
        ' The caller's filter is trimmed so that a whitespace-only result counts as empty and gets
        ' a fresh Where.
        Dim Where As String = SQL_Stmt_Get(Me).Trim
        Dim Select_Stmt As String = ""
        Dim tStr As String = ""
        Dim tTbl_Visits As String = Share_Rpts.Table_Abbr(MainTable)
        Dim tTbl_Students As String = Share_Rpts.Table_Abbr("Students")
        Dim tTbl_Meds As String = Share_Rpts.Table_Abbr("Visit_Meds")
        Dim tTbl_Log As String = Share_Rpts.Table_Abbr("MedGeneral")

        If Where.Length > 0 Then Where = Where & " And " Else Where = "Where "
        ' Rows without a student last name, or without a positive medication key, are excluded
        ' before the MedGeneral match.
        Where = Where & tTbl_Students & ".Last_Name Is Not NULL"
        Where = Where & " And " & tTbl_Meds & ".Med_Key > 0"
        ' The MedGeneral link needs both the same Med_Key and a Visit_Meds Med_No that, divided by
        ' 10000, equals the MedGeneral Med_No. Example: a Visit_Meds Med_No of 1230000 gives 123
        ' and matches MedGeneral Med_No 123. The parentheses opened here close at the end of the
        ' next line.
        Where = Where & " And (" & tTbl_Meds & ".Med_Key = " & tTbl_Log & ".Med_Key "
        Where = Where & " And (" & tTbl_Meds & ".Med_No / 10000) = " & tTbl_Log & ".Med_No) "

        Select Case typ
            Case 0
                ' Packs each student and medication pair into one number so Count(Distinct) counts
                ' pairs. Example: Student_Key 42 with Med_Key 7 gives 42 * 1000 + 7 = 42007. Pairs
                ' stay distinct only while Med_Key is below 1000. Converting to decimal first
                ' keeps the product out of the int range limit.
                tStr = "Select Count(Distinct Convert(Dec, " & tTbl_Visits & ".Student_Key) * 1000 + " & tTbl_Meds & ".Med_Key)"
                tStr = tStr & " " & Me.sqlClause_From
                ' Where is reused to hold the whole count statement, which is what the method
                ' returns.
                Where = tStr & " " & Where
            Case 1
                tStr = Me.sqlClause_OrderBy

                ' tStr first holds the caller's Order By and is then extended with Visit_Date
                ' below.
                Select_Stmt = "Select Distinct " & Share_Rpts.DistinctWithSort(Me.Select_String, tStr)
                Select_Stmt = Select_Stmt & " " & Me.sqlClause_From & " " & Where
                If tStr.Length > 0 Then
                    ' The upper-case check stops Visit_Date being added twice whatever its case.
                    ' Otherwise visit date becomes the last sort key, ascending. Example: "Order
                    ' By s.Last_Name" gains ", " plus the main table's Visit_Date with asc.
                    If tStr.ToUpper.Contains("VISIT_DATE") = False Then
                        tStr = tStr & ", " & tTbl_Visits & ".Visit_Date asc"
                    End If
                Else
                    ' With no caller sort, rows are ordered only by visit date, oldest first.
                    tStr = tStr & " Order By " & tTbl_Visits & ".Visit_Date asc"
                End If
                ' Where again ends up holding the full statement that is returned.
                Where = Select_Stmt & tStr

        End Select
        Return Where
    End Function
#End Region
End Class
''' <summary>
''' Summarises the distinct special codes found on visit medications. Its title uses the configured
''' med-code label when NA_Globals is set.
''' </summary>
Public Class clsIMedCodes
    Inherits GenericReport

    Public Sub New()
        Me.ActiveReport = Nothing
        Me.ReportName = "MedCodes"
        Open_IRpts.Fill_Defaults(Me)
        ' NA_Globals may be Nothing when this runs, so a fixed title is used in that case instead
        ' of reading Med_Code_Name.
        If NA_Globals Is Nothing Then
            Title = "Med Code Summary"
            Me.ShortDescrip = "Med Code Summary"
        Else
            Title = NA_Globals.Med_Code_Name & " Summary"
            Me.ShortDescrip = NA_Globals.Med_Code_Name & " Summary"
        End If
        Me.RecordDescrip = "Summary Report"
        Me.KeyName = clsRptList.Get_Next_Key()
        Me.TableList.Add("vwHighest_Revno")
        Me.TableList.Add("Visit_Meds")
        Me.TableList.Add("Med_Codes")

        ' Spec_Code comes from Visit_Meds (table 2), and Descrip is Med_Codes' Description (table
        ' 3) under an alias.
        Select_String = "2.Spec_Code, 0.Time_In, 0.Time_Out, 3.Description as Descrip"

        Me.FileName = AppPath_data & "Reports\" & "rptMedCodes.htm"

    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptMedCodes()
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
    Public Overrides Function GetSQLStatement(typ As Integer) As String
        Dim tClause As String = SQL_Stmt_Get(Me)
        Dim Select_Stmt As String = ""
        Dim tTbl As String = Share_Rpts.Table_Abbr("Visit_Meds")

        Dim tClause2 As String = ""
        ' Rejects null, single-space and empty codes so blank entries are neither counted nor
        ' listed as a code.
        tClause2 = tTbl & ".Spec_Code Is Not Null And "
        tClause2 = tClause2 & tTbl & ".Spec_Code <> ' ' And "
        tClause2 = tClause2 & tTbl & ".Spec_Code <> ''"
        If tClause.Length > 0 Then tClause = tClause & " And " Else tClause = "Where "
        tClause = tClause & tClause2

        Select Case typ
            Case 0
                ' Counts distinct codes, so repeated use of one code counts once.
                Select_Stmt = "Select count(Distinct " & tTbl & ".Spec_Code)"
            Case 1
                tClause2 = Share_Rpts.Table_Abbr("Visit_Log")
                ' String.Replace is case-sensitive and changes every "Select" in the text. If the
                ' column list does not start with that word, the next line adds the whole prefix
                ' instead. Example: "a.Spec_Code, ..." becomes "Select Distinct a.Spec_Code, ...".
                Select_Stmt = Me.sqlClause_Select.Replace("Select", "Select Distinct")
                If Select_Stmt.StartsWith("Select") = False Then Select_Stmt = "Select Distinct " & Select_Stmt
                ' Ordering by the code keeps the rows for each code together.
                tClause = tClause & " Order By " & tTbl & ".Spec_Code"
        End Select
        tClause = Select_Stmt & " " & Me.sqlClause_From & " " & tClause
        Return tClause
    End Function
End Class

''' <summary>
''' Visit summary for the med-code reports. It defines only settings, so its SQL comes entirely from
''' GenericReport, with Students joined as table 1 and RptVisit_Sumry as the renderer.
''' </summary>
Public Class clsIMedCodeVisit_Sumry
    Inherits GenericReport

#Region "Properties"
    Public Sub New()
        Me.ActiveReport = Nothing
        Me.ReportName = "MedCodeVisit_Sumry"
        Open_IRpts.Fill_Defaults(Me)
        Me.SubReportNo = 2

        If NA_Globals Is Nothing Then
            Title = "Med Code Visits"
            Me.ShortDescrip = "Med Code Visits"
        Else
            Title = NA_Globals.Med_Code_Name & " Visits"
            Me.ShortDescrip = NA_Globals.Med_Code_Name & " Visits"
        End If
        Me.RecordDescrip = "# of Visits to check"
        Me.KeyName = clsRptList.Get_Next_Key()

        'NOTE: DO not include table "VisitRNotes" because will dup records - use Flatfile option instead
        Me.TableList.Add("Students")

        Me.Select_String = "0.Student_Key, 0.Visit_No, 0.Revision_No, 0.Visit_Type, 0.On_Going, 0.Visit_Date, " _
                & "0.Time_In, 0.Time_Out, 0.Admitted_By, 0.ReleaseTo, 0.Student_Explanation, " _
                & "0.Pain_Level_In, 0.Pain_Level_Out, 0.Temperature, 0.Notes, 0.Last_Changed, " _
                & "0.SentFrom, 0.Contacted, 0.School_No"

        Me.FileName = AppPath_data & "Reports\" & "rptMedCodeVisit_Sumry.htm"
        Me.ReviewFlag = 1
        Me.ReviewType = 0
    End Sub
    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptVisit_Sumry()
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

#End Region

#Region "Methods"

#End Region
End Class

''' <summary>
''' Counts administered medications by med code, joining MedsList as table 3 for the code shown in
''' the report.
''' </summary>
Public Class clsIMedCounts
    Inherits GenericReport

    Public Sub New()
        Me.ActiveReport = Nothing
        Me.ReportName = "MedCounts"
        Open_IRpts.Fill_Defaults(Me)
        Title = "Counts of Medications Administered"
        Me.RecordDescrip = "# of Med Records"
        Me.KeyName = clsRptList.Get_Next_Key()
        Me.TableList.Add("Visit_Meds")
        Me.TableList.Add("vwHighest_Revno")
        Me.TableList.Add("MedsList")

        Me.Select_String = "3.Med_Code, 0.Visit_Date"

        Me.FileName = AppPath_data & "Reports\" & "rptMedCounts.htm"

    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptMedCounts()
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
    Public Overrides Function GetSQLStatement(typ As Integer) As String
        Dim tClause As String = SQL_Stmt_Get(Me)
        Dim Select_Stmt As String = ""
        Dim tTbl As String = Share_Rpts.Table_Abbr("Visit_Meds")

        ' Only medication rows with a positive Med_Key and a positive Med_Time pass, so entries
        ' with no administration time are left out.
        If tClause.Length > 0 Then tClause = tClause & " And " Else tClause = "Where "
        tClause = tClause & tTbl & ".Med_Key > 0"
        tClause = tClause & " And " & tTbl & ".Med_Time > 0"

        Select Case typ
            Case 0
                ' Count(*) counts joined rows rather than distinct students or medications,
                ' matching the "# of Med Records" label set in the constructor.
                Select_Stmt = "Select Count(*)"
            Case 1
                ' No Distinct is used here, so every qualifying row is returned, ordered by med
                ' code so each code's rows are adjacent.
                Select_Stmt = "Select " & Me.sqlClause_Select
                tClause = tClause & " Order By " & Share_Rpts.Table_Abbr("MedsList") & ".Med_Code"
        End Select
        Select_Stmt = Select_Stmt & " " & Me.sqlClause_From & " " & tClause
        Return Select_Stmt
    End Function
End Class
''' <summary>
''' Lists students with billable activity: a visit whose notes contain "billable", or an
''' administered medication. Non-administrators see only the records they admitted or administered.
''' </summary>
Public Class clsIMedicaidListVeltazo
    Inherits GenericReport

    Public Sub New()
        Me.ActiveReport = Nothing
        Me.ReportName = "MedicaidLstVeltazo"
        Open_IRpts.Fill_Defaults(Me)
        Me.SubReportNo = 10
        Title = "Medicaid Billable"

        Me.RecordDescrip = "Students Recs"
        Me.KeyName = clsRptList.Get_Next_Key()

        Me.TableList.Add("Visit_Meds")
        Me.TableList.Add("MedGeneral")
        Me.TableList.Add("vwHighest_Revno")
        Me.TableList.Add("Students")

        ' Student columns come from Students, which is table 4 after Visit_Meds, MedGeneral and
        ' vwHighest_Revno; Medicaid_No is the extra field.
        Me.Select_String = "0.Student_Key, 4.Last_Name, 4.First_Name, 4.Middle_Initial, 4.Student_ID, " _
                & "4.Date_of_Birth, 4.Medicaid_No"

        ' Unlike the other reports here, output goes to an .xls file name.
        Me.FileName = AppPath_data & "Reports\" & "rptMedicaidLst.xls"

        Me.ReviewFlag = 1
        Me.ReviewType = -52
    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptMedsLst()
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Public Overrides Function GetSQLStatement(typ As Integer) As String
        Dim Select_Stmt As String = ""
        Dim Where As String = SQL_Stmt_Get(Me)
        Dim tAd As String
        Dim tTbl As String = Share_Rpts.Table_Abbr(MainTable)

        If Where.Length = 0 Then Where = "Where " Else Where = Where & " And "
        ' Builds "(A Or (B))". A is the billable-notes test and B the medication test; the closing
        ' "))" added later ends both groups, so the Or stays inside the caller's filter. Example:
        ' "Where x And (n.Notes Like '%billable%' Or (m.Med_Key > 0 And m.Med_Time > 0))".
        Where = Where & "(" & tTbl & ".Notes Like '%billable%'"

        ' NA_Globals is read here without a Nothing check, so it must be set before this statement
        ' is built. For non-administrators, the nurse's initials go through GenDB.Prep_Fld and are
        ' matched against Admitted_By.
        If Not NA_Globals.IsAdministrator Then
            Where = Where & " And " & tTbl & ".Admitted_By = " & GenDB.Prep_Fld(NA_Globals.NursesInitials)
        End If

        tAd = Share_Rpts.Table_Abbr("Visit_Meds")
        Where = Where & " Or (" & tAd & ".Med_Key > 0"
        Where = Where & " And " & tAd & ".Med_Time > 0"
        ' The same restriction applies to the medication branch through Administer_By, so each
        ' branch filters on its own column.
        If Not NA_Globals.IsAdministrator Then
            Where = Where & " And " & tAd & ".Administer_By = " & GenDB.Prep_Fld(NA_Globals.NursesInitials)
        End If
        Where = Where & "))"

        Select Case typ
            Case 0
                ' Counts each student once, however many billable visits or doses they have.
                Select_Stmt = "Select count(Distinct " & tTbl & ".Student_Key)"

            Case 1
                Select_Stmt = "Select Distinct " & Share_Rpts.DistinctWithSort(Me.Select_String, Me.sqlClause_OrderBy)
                ' The caller's Order By is appended only when present; otherwise row order is left
                ' to the database.
                If Me.sqlClause_OrderBy.Length > 0 Then Where = Where & " " & Me.sqlClause_OrderBy

        End Select
        Select_Stmt = Select_Stmt & " " & Me.sqlClause_From & " " & Where
        Return Select_Stmt
    End Function
End Class
''' <summary>
''' Lists students with current medications. A student passes with a prescription value below 2, a
''' tracking record not yet expired, and a dose schedule not yet ended.
''' </summary>
Public Class clsIMedsLst
    Inherits GenericReport

    Public Sub New()
        Me.ActiveReport = Nothing
        Me.ReportName = "MedsLst"
        Open_IRpts.Fill_Defaults(Me)
        Title = "Medications (current)"
        Me.RecordDescrip = "Students w/ Meds"
        Me.KeyName = clsRptList.Get_Next_Key()

        Me.TableList.Add("MedGeneral")
        Me.TableList.Add("MedTrack")
        Me.TableList.Add("MedDoses")
        Me.TableList.Add("MedsList")

        Me.Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Student_ID, " _
                & "0.Date_of_Birth, 0.Gender"

        Me.FileName = AppPath_data & "Reports\" & "rptMedsLst.htm"

        Me.ReviewFlag = 1
        Me.ReviewType = -51
    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptMedsLst()
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property

    Public Overrides Function GetSQLStatement(typ As Integer) As String
        Dim tSelect_Stmt As String
        Dim Where As String = SQL_Stmt_Get(Me)
        Dim tTbl As String = Share_Rpts.Table_Abbr(MainTable)


        If Where.Length > 0 Then Where = Where & " And " Else Where = "Where "

        ' tSelect_Stmt is reused to hold each table abbreviation in turn before it becomes the
        ' statement.
        tSelect_Stmt = Share_Rpts.Table_Abbr("MedsList")
        Where = Where & tSelect_Stmt & ".Prescription < 2 And "
        tSelect_Stmt = Share_Rpts.Table_Abbr("MedTrack")
        ' A tracking row passes when it expires today or later, or when its date is on or before
        ' the fixed early cutoff literal. Any date between those two fails.
        Where = Where & "(" & tSelect_Stmt & ".Expiration_Date >= " & GenDB.Prep_Fld(Date.Today)
        Where = Where & " Or " & tSelect_Stmt & ".Expiration_Date <= " & GenDB.Prep_Fld(#1/3/1900#) & ")"
        ' Requiring MedTrack.Med_Key to be present keeps only students with a matching tracking
        ' row.
        Where = Where & " And " & tSelect_Stmt & ".Med_Key IS Not Null"

        tSelect_Stmt = Share_Rpts.Table_Abbr("MedDoses")
        ' The same today-or-cutoff test applies to the dose end date.
        Where = Where & " And (" & tSelect_Stmt & ".EndDate >= " & GenDB.Prep_Fld(Date.Today)
        Where = Where & " Or " & tSelect_Stmt & ".EndDate <= " & GenDB.Prep_Fld(#1/3/1900#) & ")"

        Select Case typ
            Case 0
                ' Counts each student once, however many medications they have.
                tSelect_Stmt = "Select count(Distinct " & tTbl & ".Student_Key)"

            Case 1
                tSelect_Stmt = "Select Distinct " & Share_Rpts.DistinctWithSort(Me.Select_String, Me.sqlClause_OrderBy)
                If Me.sqlClause_OrderBy.Length > 0 Then Where = Where & " " & Me.sqlClause_OrderBy

        End Select

        tSelect_Stmt = tSelect_Stmt & " " & Me.sqlClause_From & " " & Where
        Return tSelect_Stmt
    End Function
End Class
''' <summary>
''' Medication history. It uses the same student list as the current-medications report but has no
''' expiration or end-date test, so past medications count too. It shares that report's output file
''' and review settings and differs by SubReportNo.
''' </summary>
Public Class clsIMedsLst_History
    Inherits GenericReport

    Public Sub New()
        Me.ActiveReport = Nothing
        Me.ReportName = "MedsLstHist"
        Open_IRpts.Fill_Defaults(Me)
        Me.SubReportNo = 2
        Title = "Medications (history)"
        Me.RecordDescrip = "Students w/ Meds"
        Me.KeyName = clsRptList.Get_Next_Key()

        Me.TableList.Add("MedGeneral")
        Me.TableList.Add("MedsList")

        Me.Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Student_ID, " _
                & "0.Date_of_Birth, 0.Gender"

        Me.FileName = AppPath_data & "Reports\" & "rptMedsLst.htm"

        Me.ReviewFlag = 1
        Me.ReviewType = -51
    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptMedsLst()
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
    Public Overrides Function GetSQLStatement(typ As Integer) As String
        Dim tSelect_Stmt As String
        Dim Where As String = SQL_Stmt_Get(Me)
        Dim tTbl As String = Share_Rpts.Table_Abbr(MainTable)

        If Where.Length > 0 Then Where = Where & " And " Else Where = "Where "

        tSelect_Stmt = Share_Rpts.Table_Abbr("MedsList")
        Where = Where & tSelect_Stmt & ".Prescription < 2 And "
        tSelect_Stmt = Share_Rpts.Table_Abbr("MedGeneral")
        ' Only students with a MedGeneral record pass this test; MedTrack and MedDoses are not
        ' joined here.
        Where = Where & tSelect_Stmt & ".Med_Key IS Not Null"

        Select Case typ
            Case 0
                tSelect_Stmt = "Select count(Distinct " & tTbl & ".Student_Key)"

            Case 1
                tSelect_Stmt = "Select Distinct " & Share_Rpts.DistinctWithSort(Me.Select_String, Me.sqlClause_OrderBy)
                If Me.sqlClause_OrderBy.Length > 0 Then Where = Where & " " & Me.sqlClause_OrderBy

        End Select
        tSelect_Stmt = tSelect_Stmt & " " & Me.sqlClause_From & " " & Where
        Return tSelect_Stmt
    End Function
End Class
''' <summary>
''' Medications for the current period. The filter matches the current-medications report, with the
''' date cutoff moved from today back to SharedFns.Get_RecentStartDate.
''' </summary>
Public Class clsIMedsLst_Year
    Inherits GenericReport

    Public Sub New()
        Me.ActiveReport = Nothing
        Me.ReportName = "MedsLstYear"
        Open_IRpts.Fill_Defaults(Me)
        Me.SubReportNo = 1
        Title = "Medications (this year)"
        Me.RecordDescrip = "Students w/ Meds"
        Me.KeyName = clsRptList.Get_Next_Key()

        Me.TableList.Add("MedGeneral")
        Me.TableList.Add("MedTrack")
        Me.TableList.Add("MedDoses")
        Me.TableList.Add("MedsList")

        Me.Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial, 0.Student_ID, " _
                & "0.Date_of_Birth, 0.Gender"

        Me.FileName = AppPath_data & "Reports\" & "rptMedsLst.htm"

        Me.ReviewFlag = 1
        Me.ReviewType = -51
    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptMedsLst()
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
    Public Overrides Function GetSQLStatement(typ As Integer) As String
        Dim tSelect_Stmt As String
        Dim Where As String = SQL_Stmt_Get(Me)
        Dim tTbl As String = Share_Rpts.Table_Abbr(MainTable)


        If Where.Length > 0 Then Where = Where & " And " Else Where = "Where "

        tSelect_Stmt = Share_Rpts.Table_Abbr("MedsList")
        Where = Where & tSelect_Stmt & ".Prescription < 2 And "
        tSelect_Stmt = Share_Rpts.Table_Abbr("MedTrack")
        ' Get_RecentStartDate is called separately for each date test. Tracking rows pass when
        ' they expire on or after that date, or are dated at or before the fixed early cutoff.
        Where = Where & "(" & tSelect_Stmt & ".Expiration_Date >= " & GenDB.Prep_Fld(SharedFns.Get_RecentStartDate)
        Where = Where & " Or " & tSelect_Stmt & ".Expiration_Date <= " & GenDB.Prep_Fld(#1/3/1900#) & ")"
        Where = Where & " And " & tSelect_Stmt & ".Med_Key IS Not Null"

        tSelect_Stmt = Share_Rpts.Table_Abbr("MedDoses")
        Where = Where & " And (" & tSelect_Stmt & ".EndDate >= " & GenDB.Prep_Fld(SharedFns.Get_RecentStartDate)
        Where = Where & " Or " & tSelect_Stmt & ".EndDate <= " & GenDB.Prep_Fld(#1/3/1900#) & ")"

        Select Case typ
            Case 0
                tSelect_Stmt = "Select count(Distinct " & tTbl & ".Student_Key)"

            Case 1
                tSelect_Stmt = "Select Distinct " & Share_Rpts.DistinctWithSort(Me.Select_String, Me.sqlClause_OrderBy)
                If Me.sqlClause_OrderBy.Length > 0 Then Where = Where & " " & Me.sqlClause_OrderBy

        End Select
        tSelect_Stmt = tSelect_Stmt & " " & Me.sqlClause_From & " " & Where
        Return tSelect_Stmt
    End Function
End Class
''' <summary>
''' Lists students with medications or procedures scheduled on one date, taken from BodyText. With a
''' caller sort, doses whose Time_Of_Day is 0 sort after the others.
''' </summary>
Public Class clsIMedsSched
    Inherits GenericReport

    Public Sub New()
        Me.ActiveReport = Nothing
        Me.ReportName = "MedsSched"
        Open_IRpts.Fill_Defaults(Me)
        Title = "Scheduled Medications"
        Me.RecordDescrip = "# of Students"
        Me.KeyName = clsRptList.Get_Next_Key()

        Me.TableList.Add("MedGeneral")
        Me.TableList.Add("MedDoses")
        Me.TableList.Add("MedTrack")
        Me.TableList.Add("MedsList")
        Me.TableList.Add("Procedures")

        'RESEARCH ISSUE: Students missing if the fields.
        '                          So used INNER JOIN between tables on Med_Key instead
        Me.Select_String = "0.Student_Key, 0.Last_Name, 0.First_Name, 0.Middle_Initial," _
                & " 0.Gender, 0.Yr_Started_K, 0.School_No, 1.Med_Key, 2.Med_No, 2.Time_Of_Day," _
                & " 1.Strength, 2.Dosage, 2.Frequency, 1.Instructions, 3.Current_Level, 4.Med_Code"
        Me.FileName = AppPath_data & "Reports\" & "rptMedsSched.htm"

        Me.ReviewFlag = 1
        Me.ReviewType = -51
    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptMedsSched()
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
    Public Overrides Function GetSQLStatement(typ As Integer) As String
        Dim tSelect_Stmt As String = ""
        Dim Where As String = SQL_Stmt_Get(Me)
        Dim tOrder As String = ""
        Dim tTbl As String = Share_Rpts.Table_Abbr(MainTable)
        Dim tTOD As String = Share_Rpts.Table_Abbr("MedDoses")
        Dim aDate As Date
        Dim TStr As String = Share_Rpts.Table_Abbr("MedTrack")

        ' BodyText doubles as the schedule date. Blank text, or text that IsDate rejects, falls
        ' back to today.
        If Me.BodyText.Trim.Length = 0 Then 'NOTE: Default to TODAY if no date specified for "Scheduled" report
            aDate = Date.Today
        Else
            If IsDate(Me.BodyText) Then
                aDate = CDate(Me.BodyText)
            Else : aDate = Date.Today
            End If
        End If
        ' Writing the date back in M/d/yyyy form lets later reads of BodyText see the date
        ' actually used, including the today default.
        Me.BodyText = aDate.ToString("M/d/yyyy")

        If Where.Length > 0 Then Where = Where & " And " Else Where = "Where "
        ' The two schedule clauses from clsSchedMeds have their "Where " removed so they can be
        ' joined with Or inside parentheses after the caller's filter.
        Where = " " & Where & "((" & clsSchedMeds.Get_SQL_WhereClauseM(aDate, "", "").Replace("Where ", "") & ") Or (" & clsSchedMeds.Get_SQL_WhereClauseP(aDate, "", "").Replace("Where ", "") & "))"

        Select Case typ
            Case 0
                tSelect_Stmt = "Select count(Distinct " & tTbl & ".Student_Key)"

            Case 1
                ' Adds a computed TOD column: 1 when Time_Of_Day is 0, otherwise 0.
                tSelect_Stmt = ", TOD = Case " & tTOD & ".Time_Of_Day When 0 Then 1 Else 0 End"
                tSelect_Stmt = "Select " & Me.sqlClause_Select & tSelect_Stmt
                ' tStr is the same variable as TStr above, since Visual Basic names ignore case;
                ' it now holds the alias of the computed column.
                tStr = "TOD"
                tOrder = Me.sqlClause_OrderBy
                If tOrder.Length > 0 Then
                    ' Makes sure Time_Of_Day is in the sort, then puts TOD just before it.
                    ' Example: "Order By s.Last_Name" becomes "Order By s.Last_Name,
                    ' d.Time_Of_Day" and then "Order By s.Last_Name, TOD, d.Time_Of_Day", so rows
                    ' with Time_Of_Day 0 come last for each name. Without a caller sort, nothing
                    ' is appended.
                    If Not tOrder.ToLower.Contains(".time_of_day") Then tOrder = tOrder & ", " & tTOD & ".Time_Of_Day"
                    tOrder = tOrder.Replace(tTOD & ".Time_Of_Day", tStr & ", " & tTOD & ".Time_Of_Day")
                    Where = Where & " " & tOrder
                End If
        End Select

        tSelect_Stmt = tSelect_Stmt & " " & Me.sqlClause_From & " " & Where
        Return tSelect_Stmt
    End Function
End Class

''' <summary>
''' Summarises medication records per student with dose, tracking and med-code details; the count is
''' of distinct student and medication pairs.
''' </summary>
Public Class clsIMedSumry
    Inherits GenericReport

    Public Sub New()
        Me.ActiveReport = Nothing
        Me.ReportName = "MedSumry"
        Open_IRpts.Fill_Defaults(Me)
        Title = "Medications Summary"
        Me.RecordDescrip = "# of Med Records"
        Me.allowFlatFileCreation = True
        Me.KeyName = clsRptList.Get_Next_Key()

        Me.TableList.Add("MedDoses")
        Me.TableList.Add("MedTrack")
        Me.TableList.Add("Students")
        Me.TableList.Add("MedsList")

        ' Student columns come from Students (table 3), tracking dates from MedTrack (2), dose
        ' fields from MedDoses (1) and the code from MedsList (4). Med_Key and Strength come from
        ' the main table.
        Me.Select_String = "3.Student_Key, 3.Last_Name, 3.First_Name, 3.Middle_Initial, 3.Student_ID, " _
                        & "3.Date_of_Birth, 3.Gender, 3.Yr_Started_K, 3.School_No, " _
                        & "0.Med_Key, 2.Brought_Date, 2.Expiration_Date, 0.Strength, " _
                        & "1.Dosage, 1.Frequency, 1.Time_Of_Day, 4.Med_Code"

        Me.FileName = AppPath_data & "Reports\" & "rptMedSumry.htm"

        Me.ReviewFlag = 1
        Me.ReviewType = -51
    End Sub

    Public Overrides Property ActiveReport As NABaseRpt
        Get
            If MyBase.ActiveReport Is Nothing Then MyBase.ActiveReport = New RptMedsLst()
            Return MyBase.ActiveReport
        End Get
        Set(value As NABaseRpt)
            MyBase.ActiveReport = value
        End Set
    End Property
    Public Overrides Function GetSQLStatement(typ As Integer) As String
        Dim tSelect_Stmt As String = ""
        Dim Where As String = SQL_Stmt_Get(Me)
        Dim tTbl As String = Share_Rpts.Table_Abbr(MainTable)
        Dim tTbl_Students As String = Share_Rpts.Table_Abbr("Students")

        If Where.Length > 0 Then Where = Where & " And " Else Where = "Where "
        ' Only rows with a positive Med_No in the main table are included.
        Where = Where & tTbl & ".Med_No > 0"

        Select Case typ
            Case 0
                ' Student and medication keys are joined as text so each pair counts once. For
                ' example, Student_Key 42 and Med_Key 7 give "42-7".
                tSelect_Stmt = "Select Count(Distinct Cast(" & tTbl & ".Student_Key as varchar(9)) + '-' + Cast(" & tTbl & ".Med_Key as varchar(3)))"
            Case 1
                ' tSelect_Stmt is still empty here, so the concatenation simply starts the Select.
                tSelect_Stmt = tSelect_Stmt & "Select Distinct " & Share_Rpts.DistinctWithSort(Me.Select_String, Me.sqlClause_OrderBy)
                ' The caller's sort comes first and the fixed keys follow after a comma; with no
                ' caller sort, a fresh Order By is started. Example: "Order By s.Last_Name"
                ' becomes "Order By s.Last_Name, l.Med_Code, t.Brought_Date desc". This lists each
                ' student's medications by code, newest brought date first.
                If sqlClause_OrderBy.Length > 0 Then Where = Where & " " & Me.sqlClause_OrderBy & ", " Else Where = Where & " Order By "
                Where = Where & Share_Rpts.Table_Abbr("MedsList") & ".Med_Code, " & Share_Rpts.Table_Abbr("MedTrack") & ".Brought_Date desc"
        End Select
        tSelect_Stmt = tSelect_Stmt & " " & Me.sqlClause_From & " " & Where
        Return tSelect_Stmt
    End Function
End Class
