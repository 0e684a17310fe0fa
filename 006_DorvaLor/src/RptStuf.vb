' Shared helpers for the report program. Module-wide fields hold the database access object,
' cached lists, the local school and global settings, and other code must assign these before any
' routine here reads them. The routines rewrite report SQL text (screening queries, teacher
' unions, Order By merging, joins and Where splitting), filter keystrokes for WPF text boxes,
' convert control and report-field values with defaults, turn screening and immunization records
' into report text, fill page headers, run and dispose reports, and save window placement in
' My.Settings. Option Compare Text makes every string `=`, `<>`, `>` and Select Case test in this
' module ignore case, while String methods such as Contains, IndexOf and Replace keep their own
' case rules. GetScreeningData and GetGradeOffset keep Static state between calls.
Option Compare Text

Imports S = System.IO
Imports System.Data.SqlClient
Imports System.Reflection
Imports System.Windows.Input
Imports System.Windows.Controls
Imports System.Windows
Imports GCDoc = GrapeCity.ActiveReports.Document.Section
Imports NAIniDat = NAV4_DBAcc.IniDatum
Imports NAS = NAV4_DBAcc.SharedFns
Imports NASch = NAV4_DBAcc.School

''' <summary>
''' Members of a VB module are shared and reachable across the project without qualification, so the
''' fields below act as application-wide state.
''' </summary>
Module RptStuf
    Public Const Version_No As String = "4.40.00"
    Public Const Version_Date As Date = #8/11/2014#

#Region " Variables "
    ''' <summary>
    ''' Holds the result of errhdlr.HandleError in SetWindow and SetWindowValues, which rethrow when
    ''' it is True; being module-wide, it keeps the last handler's answer.
    ''' </summary>
    Friend rethrow As Boolean = False   'To rethrow exceptions.
    Friend prog_ctrl As Boolean = False
    ''' <summary>
    ''' Carriage return plus line feed, two characters; every multi-line report string here joins
    ''' lines with it, and SplitSelectionList trims exactly two characters on that basis.
    ''' </summary>
    Friend CRLF As String = Convert.ToChar(13) & Convert.ToChar(10)
    Friend Open_IRpts As clsRptList
    ''' <summary>
    ''' Read by BMI_Footnote, Get_NurseDesig, Fmt_Rpt_Header, GetSchool, isStudent and the screening
    ''' text without a check for Nothing, so it must be assigned before any of them run.
    ''' </summary>
    Friend DB_Access As NAV4_DBAcc.Acc_DB
    ''' <summary>
    ''' Used by Ina_Retrieve to display and clear errors and by SetWindow and SetWindowValues to
    ''' decide on rethrowing.
    ''' </summary>
    Friend errhdlr As NAV4_DBAcc.Error_Handler
    Friend studlst_All As NAV4_DBAcc.StudLst
    Friend allSchls As NAV4_DBAcc.SchoolList
    Friend Teacherlst_All As NAV4_DBAcc.Teachers
    Friend MedsLst_All As NAV4_DBAcc.MedsList
    ''' <summary>
    ''' Iterated by ChkImms, whose entries supply the Required flag, the immunization code and the
    ''' display name.
    ''' </summary>
    Friend Immunz_All As NAV4_DBAcc.St_Immunz
    ''' <summary>
    ''' Many routines read this school's number, address and state; Fmt_Rpt_Header may replace it
    ''' with a fresh GetSchool result, and every later caller then sees the replacement.
    ''' </summary>
    Friend Lcl_School As NAV4_DBAcc.School
    Friend ImmReqs As NAV4_DBAcc.ImmRex 'Immunization requirements.
    Friend revs As NAV4_DBAcc.Visit_Reviews
    ''' <summary>
    ''' Get_NurseName calls InitAllUsers before searching it.
    ''' </summary>
    Friend All_Users As NAV4_DBAcc.NA_Users
    ''' <summary>
    ''' Supplies the connection string for Ina_Retrieve, the database type for list lookups, the
    ''' administrator flag for GetSchool and display flags such as military time and both-eyes
    ''' vision.
    ''' </summary>
    Friend NA_Globals As NAV4_DBAcc.clsGlobals
    Friend INILists As clsIniLists
    ''' <summary>
    ''' Created on first need inside GetScreeningData and then reused for every later blood-pressure
    ''' assessment.
    ''' </summary>
    Friend BP_Assess As NAV4_DBAcc.BloodPressures
    Friend Logit As NAV4_DBAcc.Log2Ini          'Log object to log program events

    Friend rpt_meds As NAV4_DBAcc.MedGenerals
    Friend rpt_procs As NAV4_DBAcc.Procedures
    Friend rpt_clinks As NAV4_DBAcc.ContLinks
    Friend rpt_vmeds As NAV4_DBAcc.Visit_Meds
    Friend rpt_IHPnns As NAV4_DBAcc.IHP_NicNocs
    Friend rpt_vprocs As NAV4_DBAcc.Visit_Procs
    Friend rpt_genAlrtz As NAV4_DBAcc.AlertGenerals
    Friend rpt_vsts As NAV4_DBAcc.Visit_Logs
    Friend AppPath_data As String
    Friend AppPath_pgm As String
    ''' <summary>
    ''' Gates all tracing: Put2File and the error logging in ChkImms and lst_Load_from_INI write to
    ''' Logit only when this is True.
    ''' </summary>
    Friend naTrace As Boolean
    Friend Pass_Data As String
    Friend sqlVersionNo As Double

#End Region


    ''' <summary>
    ''' Overloads without a key store -999 in the item's Tag, so code that reads Tag can tell
    ''' keyless items apart; they also default to not selected.
    ''' </summary>
    Public Sub Add_lst_Item(ByRef lb As ListBox, ByVal txt As String)
        Add_lst_Item(lb, txt, -999, False)
    End Sub
    Public Sub Add_lst_Item(ByRef lb As ListBox, ByVal txt As String, ByVal slctd As Boolean)
        Add_lst_Item(lb, txt, -999, slctd)
    End Sub
    Public Sub Add_lst_Item(ByRef lb As ListBox, ByVal txt As String, ByVal ky As Integer)
        Add_lst_Item(lb, txt, ky, False)
    End Sub
    ''' <summary>
    ''' Text goes in Content and the integer key in Tag; selection is set before the item is added,
    ''' so the list box receives it already selected.
    ''' </summary>
    Public Sub Add_lst_Item(ByRef lb As ListBox, ByVal txt As String, ByVal ky As Integer, ByVal slctd As Boolean)
        Dim nwItm As New ListBoxItem

        nwItm.Content = txt
        nwItm.Tag = ky
        nwItm.IsSelected = slctd
        lb.Items.Add(nwItm)
    End Sub

    ''' <summary>
    ''' Appends the Student_Key of each row in row order. Duplicates are kept, and a DBNull key
    ''' makes CInt throw. RmvCol undoes this one row at a time.
    ''' </summary>
    Public Sub Add2col(col As List(Of Integer), dt As DataTable)
        Dim key As Integer
        Dim idx As Integer

        For idx = 0 To dt.Rows.Count - 1
            key = CInt(dt.Rows(idx).Item("Student_Key"))
            col.Add(key)
        Next
    End Sub

    ''' <summary>
    ''' Extends a student query so it also returns teachers: the student alias is swapped for a
    ''' Teachers alias and the two queries are joined with UNION. With the student abbreviation
    ''' written as X, "Select X.Name From Students as X Where X.Student_Key &gt; 0" gains " UNION
    ''' Select tch.Name From Teachers as tch Where tch.Teacher_Key &gt; 0". Text that never mentions
    ''' "Students" (a case-sensitive search) comes back unchanged.
    ''' </summary>
    Public Function AddTeacherClause(curSQL As String) As String
        Dim newSQL As String = curSQL
        Dim stdnt As String = "Students"
        Dim stdnt_abbr As String = Table_Abbr(stdnt)

        If curSQL.IndexOf(stdnt) > -1 Then
            ' Only the exact form "Students as <abbr>" is renamed; a From clause written another
            ' way leaves the student table in the second half.
            newSQL = newSQL.Replace(stdnt & " as " & stdnt_abbr, "Teachers as tch")
            newSQL = newSQL.Replace(stdnt_abbr & ".", "tch.")
            ' After the alias swap, the key column reads tch.Student_Key and is redirected to the
            ' teacher key, so the second query selects the matching teacher column.
            newSQL = newSQL.Replace("tch.Student_Key", "tch.Teacher_Key")
            ' The first half is the untouched input, so both halves must produce the same column
            ' count for the UNION to run.
            newSQL = curSQL & " UNION " & newSQL
        End If

        Return newSQL
    End Function

    Public Function AdjustSQL4Scrns(ByRef subRpt As NABaseSubRpt, typ As String) As String
        ' Returns full screening rows rather than a count.
        Return AdjustSQL4Scrns(subRpt, typ, False)
    End Function

    ''' <summary>
    ''' Builds a screening query from a sub-report's stored query parts. Screenings is added to the
    ''' table list only long enough to rebuild the From clause and fetch the statement, then removed
    ''' so the caller's list is left as it was. The select list is replaced by all screening columns
    ''' or a count of them. The Tag filter then decides whether only the sort changes or the filter
    ''' plus a screening-type test is spliced into the Where clause.
    ''' </summary>
    Public Function AdjustSQL4Scrns(ByRef subRpt As NABaseSubRpt, typ As String, justCounts As Boolean) As String
        Dim ScrnTbl As String = Table_Abbr("Screenings")
        ' The sub-report's Tag carries the student filter text; a Tag of Nothing throws here.
        Dim filter As String = subRpt.Tag.ToString
        Dim sttmt As String = ""
        Dim ndx As Integer
        Dim added As Boolean = False
        Dim dumSets As New clsSQL_Tables

        If Not subRpt.ReportData.TableList.Contains("Screenings") Then
            subRpt.ReportData.TableList.Add("Screenings")
            added = True
        End If

        subRpt.ReportData.sqlClause_From = dumSets.Build_SQL_FromClause(subRpt.ReportData.TableList)

        sttmt = subRpt.ReportData.GetSQLStatement(2)

        If added Then
            subRpt.ReportData.TableList.Remove("Screenings")
        End If

        ' Everything before the first " From " is dropped, so "Select X.Name, X.Grade From ..."
        ' becomes "Select <scr>.* From ..." or "Select Count(<scr>.*) From ...". A statement
        ' without " From " keeps its own select list.
        ndx = sttmt.IndexOf(" From ", StringComparison.CurrentCultureIgnoreCase)
        If ndx <> -1 Then
            If justCounts Then sttmt = "Select Count(" & ScrnTbl & ".*)" & sttmt.Substring(ndx) _
            Else sttmt = "Select " & ScrnTbl & ".*" & sttmt.Substring(ndx)
        End If

        ' When the filter names a qualified Student_Key, it is not spliced into the statement;
        ' only the count or sort form changes.
        If filter.Contains(".Student_Key") Then
            If justCounts Then
                'We want to get rid of any Sort info at the end of sttmt.
                ndx = sttmt.IndexOf(" Order By ", StringComparison.CurrentCultureIgnoreCase)
                ' A count needs no sort, so any Order By tail is cut off.
                If ndx > -1 Then sttmt = sttmt.Substring(0, ndx)
            Else
                ' Screening type and date, newest first, are appended to the existing sort unless
                ' already present. With an existing clause "X.Last_Name" the statement gains ",
                ' <scr>.Screening_Type desc, <scr>.Screening_Date desc"; with none it gains "
                ' Order By " and the same two columns. When a non-empty clause already holds both,
                ' only ", " is added, and the trailing comma is removed below.
                ndx = subRpt.ReportData.sqlClause_OrderBy.Trim.Length
                If ndx > 0 Then sttmt &= ", " Else sttmt &= " Order By "
                If Not subRpt.ReportData.sqlClause_OrderBy.ToLower.Contains("screening_type") Then sttmt &= ScrnTbl & ".Screening_Type desc, "
                If Not subRpt.ReportData.sqlClause_OrderBy.ToLower.Contains("screening_date") Then sttmt &= ScrnTbl & ".Screening_Date desc"

                sttmt = sttmt.Trim
                If sttmt.EndsWith(",") Then sttmt = sttmt.Substring(0, sttmt.Length - 1)
            End If
        Else
            ' Unqualified Student_Key references are tied to the screenings table, and the
            ' requested type is appended inside quotes exactly as given.
            filter = filter.Replace("Student_Key", ScrnTbl & ".Student_Key")
            filter &= " And Screening_Type = '" & typ & "'"

            ndx = sttmt.IndexOf(" Where ", StringComparison.CurrentCultureIgnoreCase)
            If ndx <> -1 Then
                ' Offset 7 is the length of " Where ", so the new conditions come first, followed
                ' by " And " and the existing ones. For example, "... Where X.Active = 1" becomes
                ' "... Where <scr>.Student_Key = 12 And Screening_Type = 'Vision' And X.Active =
                ' 1". A statement with no Where gets neither the filter nor the type test.
                sttmt = sttmt.Insert(ndx + 7, filter & " And ")
            End If

            ' Any existing sort is discarded; row queries get type then date, both descending, in
            ' its place.
            ndx = sttmt.IndexOf(" Order By ", StringComparison.CurrentCultureIgnoreCase)
            If ndx > -1 Then sttmt = sttmt.Substring(0, ndx)

            If Not justCounts Then sttmt &= " Order By " & ScrnTbl & ".Screening_Type desc, " & ScrnTbl & ".Screening_Date desc"
        End If

        Return sttmt
    End Function

    ''' <summary>
    ''' Merges an existing sort clause with pipe-separated required columns so that those columns
    ''' come last, in the given order. A required column already in the clause is moved to its place
    ''' at the end and keeps the wording it had, such as its direction. If Get_ColumnList returns
    ''' "X.Last_Name" and "S.Screening_Date asc" and colLst is "Screening_Type desc|Screening_Date
    ''' desc", the result is "Order By X.Last_Name, Screening_Type desc, S.Screening_Date asc". On
    ''' an exception the error is logged and the text built so far, initially the input clause, is
    ''' returned.
    ''' </summary>
    Public Function AssureAtEnd(ordrBy As String, colLst As String) As String
        Dim retStr As String = ordrBy
        Dim ndx As Integer
        Dim ndx2 As Integer
        Dim bad As List(Of String)        '-- List of columns we're looking for that have been changed.

        Try
            ' The appended space keeps Substring(8) valid when the input is exactly "Order By";
            ' matching uses the uppercased text, so any casing of the keyword is stripped.
            If ordrBy.Trim.ToUpper.StartsWith("ORDER BY") Then ordrBy = (ordrBy.Trim & " ").Substring(8).Trim

            If ordrBy.Length = 0 Then
                ' With no existing sort, the pipes simply become commas: "A|B desc" gives "Order
                ' By A, B desc".
                retStr = "Order By " & colLst.Replace("|", ", ")
            Else
                Dim newCols As String() = colLst.Split("|"c)
                Dim typ As String

                bad = Get_ColumnList(ordrBy, True)
                For ndx = 0 To newCols.Length - 1
                    ' The trailing space guarantees IndexOf finds one, so the first word is the
                    ' column name without its direction: "Screening_Date desc" yields
                    ' "SCREENING_DATE".
                    typ = newCols(ndx).Trim.ToUpper & " "
                    ndx2 = typ.IndexOf(" "c)
                    typ = typ.Substring(0, ndx2)

                    If typ.Length > 0 Then
                        ' Searching from the end picks the last existing column containing the
                        ' name. The test is a substring match, so "DATE" would also match
                        ' "Screening_Date". The matched entry is removed so it is not written
                        ' twice.
                        For ndx2 = bad.Count - 1 To 0 Step -1
                            If bad(ndx2).Trim.ToUpper.Contains(typ) Then
                                newCols(ndx) = bad(ndx2)
                                bad.RemoveAt(ndx2)
                                Exit For
                            End If
                        Next
                    End If
                Next

                typ = ""
                ' Columns left over from the existing clause are written first, each followed by
                ' ", ".
                If bad.Count <> 0 Then
                    For ndx2 = 0 To bad.Count - 1
                        typ &= bad(ndx2) & ", "
                    Next
                End If

                ' When nothing is left over, the first required column opens the clause and the
                ' loop below starts with the second. Otherwise the loop writes all of them after
                ' the leftovers, whose trailing comma is trimmed first.
                If typ.Length = 0 Then
                    retStr = "Order By " & newCols(0)
                    ndx = 1
                Else
                    retStr = "Order By " & typ
                    ndx = 0
                End If

                If retStr.Trim.EndsWith(",") Then
                    retStr = retStr.Trim
                    retStr = retStr.Substring(0, retStr.Length - 1)
                End If

                For ndx2 = ndx To newCols.Length - 1
                    retStr &= ", " & newCols(ndx2)
                Next
            End If
        Catch ex As Exception
            Put2LogFile("RptStuf.AssureAtEnd: Error - " & ex.Message)
        End Try

        Return retStr
    End Function

#Region " SQL related subs "
    ''' <summary>
    ''' Builds From-clause text for the listed tables. One table yields "Name as &lt;abbr&gt;
    ''' (Nolock)". With more, each distinct table after the first is joined through Join_Tables,
    ''' normally to the first table. Each join after the second wraps everything built so far in
    ''' parentheses, so for tables A, B and C the text becomes "(" &amp; joinAB &amp; ")" &amp;
    ''' joinC. At least one table must be supplied.
    ''' </summary>
    Public Function Bld_JoinClause(ByVal tbl_col As Collections.ObjectModel.Collection(Of String)) As String
        Dim retStr As String = ""
        Dim joinStr As String = ""
        Dim ndx2 As Integer
        Dim ndx As Integer
        Dim tbl As String
        Dim StndTbl1 As String
        Dim tables As New List(Of String)
        Dim tbl_Cnt As Integer

        ' The leading and trailing commas make Contains match whole table names only: ",Students,"
        ' does not match inside ",StudentsWithTeachers,".
        StndTbl1 = ",Students,StudentsWithTeachers,Teachers,"

        tbl_Cnt = tbl_col.Count
        If tbl_Cnt > 1 Then
            tbl = tbl_col(0).ToUpper
            tables.Add(tbl)
            For ndx = 1 To tbl_Cnt - 1
                tbl = tbl_col(ndx).ToUpper
                ' Repeats are detected on uppercased names and skipped without producing a join.
                If Not tables.Contains(tbl) Then
                    tables.Add(tbl)
                    joinStr = ""
                    ' Schools is joined only through a student or teacher table; when the first
                    ' table is not one of those three, the first one found anywhere in the list
                    ' becomes the partner.
                    If tbl_col(ndx) = "Schools" AndAlso Not StndTbl1.ToLower.Contains("," & tbl_col(0).ToLower & ",") Then
                        For ndx2 = 0 To tbl_col.Count - 1
                            If StndTbl1.ToLower.Contains("," & tbl_col(ndx2).ToLower & ",") Then
                                joinStr = Join_Tables(tbl_col(ndx2), tbl_col(ndx), (ndx > 1))
                                Exit For
                            End If
                        Next

                        If joinStr.Length = 0 Then
                            ' With no partner, StudentsWithTeachers is added to the caller's
                            ' collection and joined instead. The loop bound was fixed before the
                            ' loop, so the added name is not visited again, but the caller sees
                            ' it.
                            tbl_col.Add("StudentsWithTeachers")
                            joinStr = Join_Tables("StudentsWithTeachers", tbl_col(ndx), (ndx > 1))
                        End If
                    End If

                    ' Every other table is joined to the first table, and so is Schools when the
                    ' first table already qualifies; the third argument tells Join_Tables whether
                    ' this is past the second table.
                    If joinStr.Length = 0 Then
                        joinStr = Join_Tables(tbl_col(0), tbl_col(ndx), (ndx > 1))
                    End If

                    If ndx > 1 Then retStr = "(" & retStr & ")"
                    retStr &= joinStr
                End If
            Next
        Else
            retStr = tbl_col(0) & " as " & Table_Abbr(tbl_col(0)) & " (Nolock)"
        End If

        Return retStr
    End Function
#End Region

    Public Function BMI_Footnote() As String
        'Returns:   The footnote text for BMI percentiles over 85th.

        Dim retStr As String

        With DB_Access
            ' Looks the footnote up in the Global list through the source chosen by
            ' NAS.GetINISource.
            retStr = .Get_from_Lists(NAS.GetINISource("Global:BMI_Footnote"), "Global", "BMI_Footnote", "").Trim
        End With             '-- We will assume the database is right and INI stuff is wrong.

        ' A blank or missing configured footnote falls back to this built-in sentence.
        If retStr.Length = 0 Then retStr = "The American Academy of Pediatrics and the National Association of School Nurses recommend that children whose BMI is 85% or greater see their family doctor, who can help determine the cause of elevated BMI and the best course of action."
        Return retStr
    End Function

    Public Sub CancelAR(ByRef rpt As NABaseRpt)
        'Duplicates the function of Rpt_DataSvc.CancelAR but with an NABaseRpt.
        rpt.ByPassRptForm = True
        ' The bypass flag set just above makes RunReport skip opening the viewer for this report.
        rpt.Cancel()
    End Sub

    ''' <summary>
    ''' Predicts what a text box will hold after a keystroke and decides whether the key is allowed
    ''' for the field type. It returns -1 for a rejected key (after a beep, with the event handled),
    ''' 1 for Tab or Enter and for keys that filled the field automatically, and 0 otherwise; allTxt
    ''' receives the predicted text. Keys that are not rejected are normally left unhandled so the
    ''' control inserts them. Backspace and automatic fills are marked handled, so the caller must
    ''' write allTxt back. Filter names are matched by Select Case, so "date" and "Date" behave
    ''' alike.
    ''' </summary>
    Public Function Chk_KeyPress(e As System.Windows.Input.TextCompositionEventArgs, fltrType As String, ByRef allTxt As String) As Integer
        Dim retVal As Integer = 0
        Dim keyTxt As String = e.Text
        Dim selStart As Integer
        Dim selLen As Integer

        ' An empty composition carries no character to check, so it passes through.
        If keyTxt.Length = 0 Then
            e.Handled = False
            Return retVal
        End If

        ' The source is identified by its type name. For a grid cell, the editing TextBox inside
        ' it supplies the text and selection; any other source leaves allTxt as the caller passed
        ' it, with no selection.
        If e.OriginalSource.GetType.ToString.EndsWith("DataGridCell") Then
            Dim cell As DataGridCell = CType(e.OriginalSource, DataGridCell)
            If cell.Content.GetType.ToString.EndsWith("TextBox") Then
                Dim cellTxt As TextBox = CType(cell.Content, TextBox)
                allTxt = cellTxt.Text
                selStart = cellTxt.SelectionStart
                selLen = cellTxt.SelectionLength
                cellTxt = Nothing
            Else
                allTxt = ""
                selStart = 0
                selLen = 0
            End If
            cell = Nothing
        ElseIf e.OriginalSource.GetType.ToString.EndsWith("TextBox") Then
            Dim srcTxt As TextBox = CType(e.OriginalSource, TextBox)
            allTxt = srcTxt.Text
            selStart = srcTxt.SelectionStart
            selLen = srcTxt.SelectionLength
            srcTxt = Nothing
        End If

        ' Only the first character's code decides, but the whole composed text is inserted later.
        Select Case Asc(keyTxt)
            ' Ctrl+C here, and Ctrl+V, Ctrl+X and Ctrl+Z below, arrive as these control codes;
            ' they are left to the control and allTxt is not updated.
            Case 3
                e.Handled = False
                Return retVal
            Case 8
                ' Backspace removes the selection, or the character before the caret when nothing
                ' is selected. With "12/3" and the caret at the end, allTxt becomes "12/"; with
                ' the caret at position 0 the text is unchanged.
                If selStart > 0 AndAlso selStart <= allTxt.Length Then
                    If selLen > 0 Then
                        If selStart + selLen >= allTxt.Length Then
                            allTxt = allTxt.Substring(0, selStart)
                        Else
                            allTxt = allTxt.Substring(0, selStart) & allTxt.Substring(selStart + selLen)
                        End If
                    ElseIf selStart >= allTxt.Length Then
                        allTxt = allTxt.Substring(0, selStart - 1)
                    Else
                        allTxt = allTxt.Substring(0, selStart - 1) & allTxt.Substring(selStart)
                    End If
                End If
                e.Handled = True
                Return retVal
            ' Tab and Enter pass through and return 1, which KeypressValidate_Date treats as the
            ' signal to validate and move on.
            Case 9, 13
                e.Handled = False
                Return 1
            Case 22
                e.Handled = False
                Return retVal
            Case 24
                e.Handled = False
                Return retVal
            Case 26
                e.Handled = False
                Return retVal
            Case 32
                ' Spaces are refused in dates and numbers; other filter types accept them.
                Select Case fltrType
                    Case "Date", "Integer", "Real"
                        retVal = -1
                End Select
            Case 40
                Select Case fltrType
                    Case "Integer", "Real", "Date", "Time"
                        retVal = -1
                    ' A phone number may hold one opening and one closing parenthesis.
                    Case "Phone"
                        If allTxt.Contains("(") Then retVal = -1
                End Select
            Case 41
                Select Case fltrType
                    Case "Integer", "Real", "Date", "Time"
                        retVal = -1
                    Case "Phone"
                        If allTxt.Contains(")") Then retVal = -1
                End Select
            Case 44
                Select Case fltrType
                    Case "Date", "Phone", "Time"
                        retVal = -1
                End Select
            Case 45
                Select Case fltrType
                    Case "Integer", "Real"
                        ' Integer and Real accept a minus only in an empty field or with the caret
                        ' at the start. Any minus already present is removed, one is placed in
                        ' front, and nothing else is inserted: "42" with the caret at 0 becomes
                        ' "-42", and "-42" stays "-42".
                        If allTxt.Length = 0 OrElse selStart = 0 Then
                            allTxt = allTxt.Trim.Replace("-", "")
                            allTxt = "-" & allTxt
                            keyTxt = ""
                            selLen = 0
                        Else
                            retVal = -1
                        End If
                    Case "Date"
                        ' In a date a minus is written as a slash; an empty field is filled with
                        ' today's date in M/d/yy form instead.
                        keyTxt = "/"
                        If allTxt.Length = 0 Then
                            allTxt = Date.Today.ToString("M/d/yy")
                            e.Handled = True
                            Return retVal
                        End If
                    Case "Time"
                        retVal = -1
                End Select
            Case 46
                Select Case fltrType
                    Case "Date", "Phone", "Time", "Integer"
                        retVal = -1
                    Case "Real"
                        ' Real allows a single decimal point.
                        If allTxt.Contains(".") Then retVal = -1
                End Select
            Case 47
                Select Case fltrType
                    Case "Phone", "Time", "Integer", "Real"
                        retVal = -1
                    Case "Date"
                        If allTxt.Length = selLen - selStart Then allTxt = ""
                        ' A slash is refused once the date already holds two: in "1/2/" the search
                        ' finds a second slash after the first. An empty field is filled with
                        ' today's date in M/dd/yy form and returns 1.
                        Dim slashNdx As Integer = allTxt.IndexOf("/")
                        If slashNdx > -1 AndAlso allTxt.Length > slashNdx + 1 Then
                            slashNdx = allTxt.IndexOf("/", slashNdx + 1)
                            If slashNdx > -1 Then retVal = -1
                        ElseIf allTxt.Length = 0 Then
                            allTxt = Date.Today.ToString("M/dd/yy")
                            e.Handled = True
                            Return 1
                        End If
                End Select
            Case 48 To 57
                'Digits are accepted for every filter type.
            Case 58
                Select Case fltrType
                    Case "Phone", "Integer", "Real", "Date"
                        retVal = -1
                    ' A colon is accepted once in Time and FileName fields. An empty Time field is
                    ' filled with the current time, passed to NAS.FmtTime as an HHmm integer
                    ' (14:05 gives 1405), and returns 1.
                    Case "Time", "FileName"
                        If allTxt.Length = selLen - selStart Then allTxt = ""
                        If allTxt.Contains(":") Then
                            retVal = -1
                        ElseIf fltrType = "Time" AndAlso allTxt.Length = 0 Then
                            allTxt = NAS.FmtTime(CInt(Date.Now.ToString("HHmm")))
                            e.Handled = True
                            Return 1
                        End If
                End Select
            Case Else
                ' Any other character is refused in numeric, date and phone fields and accepted in
                ' fields of other types, apart from the Time and FileName rules below.
                Select Case fltrType
                    Case "Integer", "Real", "Date", "Phone"
                        retVal = -1
                    Case "Time"
                        ' String.Contains is case-sensitive regardless of Option Compare Text, so
                        ' lowercase a, p and m fail the first test and are raised to uppercase by
                        ' subtracting 32 from their character code.
                        If Not "APM".Contains(keyTxt) Then
                            If "apm".Contains(keyTxt) Then
                                keyTxt = Chr(Asc(keyTxt) - 32)
                            Else
                                retVal = -1
                            End If
                        End If
                    Case "FileName"
                        ' FileName fields accept only these symbols and letters here; digits and
                        ' the colon were handled above.
                        If Not ("~!@#$%^&*_+={}[]\;<>?" & "ABCDEFGHIJKLMNOPQRSTUVWXYZ" & "abcdefghijklmnopqrstuvwxyz").Contains(keyTxt) Then retVal = -1
                End Select
        End Select

        If retVal = -1 Then
            NAS.SoundBeep()
            e.Handled = True
        Else
            ' The predicted text replaces the selection with the key. "1234" with selection start
            ' 1, length 2 and the key "9" gives "194"; with no selection the key is inserted at
            ' the caret.
            If selStart >= 0 AndAlso selStart <= allTxt.Length Then
                If selLen > 0 Then
                    If selStart + selLen >= allTxt.Length Then
                        allTxt = allTxt.Substring(0, selStart) & keyTxt
                    Else
                        allTxt = allTxt.Substring(0, selStart) & keyTxt & allTxt.Substring(selStart + selLen)
                    End If
                ElseIf selStart >= allTxt.Length Then
                    allTxt = allTxt & keyTxt
                Else
                    allTxt = allTxt.Substring(0, selStart) & keyTxt & allTxt.Substring(selStart)
                End If
            End If
            e.Handled = False
        End If

        Return retVal
    End Function

    ''' <summary>
    ''' Lists the required immunizations the student has not satisfied as of asofDate, one per line
    ''' as "Name: problem". An empty restrict checks every code; otherwise only codes whose digits
    ''' appear in it are checked. Outside "OR" the requirement series check is used, and any
    ''' exception in it counts as -1, which GetImmFailedText turns into "Unrecognized immunization
    ''' code". Outer failures are reported through Err_Hndler, and the text gathered so far is
    ''' returned.
    ''' </summary>
    Public Function ChkImms(ByRef studImms As NAV4_DBAcc.Immunizations, gndr As String, _
                            dob As Date, grd As Integer, enrld As Date, _
                            asofDate As Date, ByVal restrict As String) As String
        'Displays list of Immunization requirements and the status of the student, given their grade.

        Dim retStr As String = ""
        Dim txt As String = ""
        Dim ndx As Integer
        Dim ndx3 As Integer
        Dim state_code As Integer
        Dim age As Integer
        Dim chkAll As Boolean = (restrict.Length = 0)

        Try
            ' A birth date before the cutoff is taken as not recorded and short-circuits every
            ' check.
            If dob < #1/1/1900# Then
                retStr = "All Imms.: No Date of Birth recorded."
                Return retStr
            End If

            For ndx = 0 To Immunz_All.Count - 1
                txt = ""
                With Immunz_All(ndx)
                    If .Required Then
                        ' The match is a substring test on the code's text, so code 12 also
                        ' matches a restrict text that holds 1012.
                        If chkAll OrElse restrict.Contains(.Immuniz_Code.ToString) Then
                            If Lcl_School.State = "OR" Then
                                age = NAS.Calc_Age(dob, asofDate)
                                state_code = State_ImmReqs.Det_OR_Imm_Category(studImms, .Immuniz_Code, dob, enrld, grd, age, asofDate, txt)
                                Select Case state_code
                                    Case 3, 4, 7
                                        txt = ""
                                    Case 1, 2, 5, 6, 8, 9
                                        txt = ""
                                    Case Else
                                        txt = ""
                                End Select
                            Else
                                Try
                                    ndx3 = ImmReqs.Get_Reqs(.Immuniz_Code).Check_ImmSeries(studImms, gndr, dob, grd, asofDate)
                                Catch ex As Exception
                                    If naTrace Then Logit.LogMulti("RptIncompRecs.ChkImms: Error in checking immunizations: " & ex.Message)
                                    ndx3 = -1
                                End Try
                                ' Only negative results from the series check produce text; zero
                                ' or positive results add nothing.
                                If ndx3 < 0 Then txt = GetImmFailedText(ndx3, .Immuniz_Code)
                            End If
                        End If
                    End If

                    If txt.Length > 0 Then
                        If retStr.Length > 0 Then retStr &= CRLF
                        retStr &= Immunz_All.Get_Name(.Immuniz_Code) & ": " & txt
                    End If
                End With
            Next
            Do_Events()
        Catch ex As Exception
            ' Passing False as the cancel flag makes Err_Hndler report the error.
            Err_Hndler(ex, False, "RptIncompRecs:ChkImms")
        End Try

        Return retStr
    End Function

    ''' <summary>
    ''' Maps the integers 0 to 5 to the listed NN_Type members; any other value becomes Daily.
    ''' </summary>
    Public Function Conv2NNType(typ As Integer) As NAV4_DBAcc.Acc_DB.NN_Type
        Dim retVal As NAV4_DBAcc.Acc_DB.NN_Type

        Select Case typ
            Case 0 : retVal = NAV4_DBAcc.Acc_DB.NN_Type.Daily
            Case 1 : retVal = NAV4_DBAcc.Acc_DB.NN_Type.Discharge
            Case 2 : retVal = NAV4_DBAcc.Acc_DB.NN_Type.Emergency
            Case 3 : retVal = NAV4_DBAcc.Acc_DB.NN_Type.HealthCare
            Case 4 : retVal = NAV4_DBAcc.Acc_DB.NN_Type.Transport_To
            Case 5 : retVal = NAV4_DBAcc.Acc_DB.NN_Type.Transport_From
            Case Else : retVal = NAV4_DBAcc.Acc_DB.NN_Type.Daily
        End Select

        Return retVal
    End Function

#Region " Control Value subs "
    Public Function ctlBool(ByVal txt As String) As Boolean
        Return ctlBool(txt, False)
    End Function
    ''' <summary>
    ''' Converts with VB's CBool, and any conversion failure returns dflt: "1" gives True, while
    ''' "yes" gives dflt.
    ''' </summary>
    Public Function ctlBool(ByVal txt As String, ByVal dflt As Boolean) As Boolean
        Try
            If IsDBNull(txt) Then Return dflt Else Return CBool(txt)
        Catch ex As Exception
            Return dflt
        End Try
    End Function
    Public Function ctlDat(ByVal txt As String) As Date
        Return ctlDat(txt, #1/1/1900#)
    End Function
    ''' <summary>
    ''' CDate parses with the current culture's date rules; unparsable text returns dflt, which
    ''' defaults to a fixed early date.
    ''' </summary>
    Public Function ctlDat(ByVal txt As String, ByVal dflt As Date) As Date
        Try
            If IsDBNull(txt) Then Return dflt Else Return CDate(txt)
        Catch ex As Exception
            Return dflt
        End Try
    End Function

    Public Function ctlDbl(ByVal txt As String) As Double
        Return ctlDbl(txt, 0.0)
    End Function
    ''' <summary>
    ''' CDbl follows the current culture's number format; unparsable text returns dflt.
    ''' </summary>
    Public Function ctlDbl(ByVal txt As String, ByVal dflt As Double) As Double
        Try
            If IsDBNull(txt) Then Return dflt Else Return CDbl(txt)
        Catch ex As Exception
            Return dflt
        End Try
    End Function
    Public Function ctlInt(ByVal txt As String) As Integer
        Return ctlInt(txt, 0)
    End Function
    ''' <summary>
    ''' CInt rounds halves to even, so "12.6" gives 13 and "12.5" gives 12; text that does not parse
    ''' or is out of Integer range returns dflt.
    ''' </summary>
    Public Function ctlInt(ByVal txt As String, ByVal dflt As Integer) As Integer
        Try
            If IsDBNull(txt) Then Return dflt Else Return CInt(txt)
        Catch ex As Exception
            Return dflt
        End Try
    End Function

    Public Function ctlStr(ByVal txt As String) As String
        Return ctlStr(txt, "")
    End Function
    Public Function ctlStr(ByVal txt As String, ByVal dflt As String) As String
        Try
            If IsDBNull(txt) Then Return dflt Else Return txt
        Catch ex As Exception
            Return dflt
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Reports an error only when cancelld is present and converts to False; Nothing or True means
    ''' the report was cancelled, and the error is dropped. The report uses the Fix_and_continue
    ''' action with a fixed error number and the caller's location text.
    ''' </summary>
    Public Sub Err_Hndler(ex As Exception, cancelld As Object, loc As String)
        If cancelld IsNot Nothing AndAlso Not CBool(cancelld) Then
            Dim myError As New NAV4_DBAcc.Error_Handler

            myError.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.Fix_and_continue, _
                                235532, "Error running Nurse's Aide report", ex, "", loc)
        End If
    End Sub

    ''' <summary>
    ''' WriteAllText creates or overwrites the file, and any exception is rethrown with its stack
    ''' intact. contents is passed ByRef but not changed.
    ''' </summary>
    Public Sub FileWrite(FN As String, ByRef contents As String)
        Try
            S.File.WriteAllText(FN, contents)
        Catch ex As Exception
            Throw
        End Try
    End Sub

    Public Function fldBool(ByRef rpt As NABaseRpt, colName As String) As Boolean
        Return fldBool(rpt, colName, False)
    End Function
    ''' <summary>
    ''' Reads the named field of the report's current record. DBNull, a conversion failure or any
    ''' other exception while reading gives dflt; the sibling fld functions follow the same rule
    ''' with CDate, CDbl, CInt and CStr.
    ''' </summary>
    Public Function fldBool(ByRef rpt As NABaseRpt, colName As String, dflt As Boolean) As Boolean
        Try
            If IsDBNull(rpt.Fields(colName).Value) Then Return dflt Else Return CBool(rpt.Fields(colName).Value)
        Catch ex As Exception
            Return dflt
        End Try
    End Function
    Public Function fldDat(ByRef rpt As NABaseRpt, colName As String) As Date
        Return fldDat(rpt, colName, #1/1/1900#)
    End Function
    Public Function fldDat(ByRef rpt As NABaseRpt, colName As String, dflt As Date) As Date
        Try
            If IsDBNull(rpt.Fields(colName).Value) Then Return dflt Else Return CDate(rpt.Fields(colName).Value)
        Catch ex As Exception
            Return dflt
        End Try
    End Function
    Public Function fldDbl(ByRef rpt As NABaseRpt, colName As String) As Double
        Return fldDbl(rpt, colName, 0.0)
    End Function
    Public Function fldDbl(ByRef rpt As NABaseRpt, colName As String, dflt As Double) As Double
        Try
            If IsDBNull(rpt.Fields(colName).Value) Then Return dflt Else Return CDbl(rpt.Fields(colName).Value)
        Catch ex As Exception
            Return dflt
        End Try
    End Function
    Public Function fldInt(ByRef rpt As NABaseRpt, colName As String) As Integer
        Return fldInt(rpt, colName, 0)
    End Function
    ''' <summary>
    ''' CInt rounds halves to even here too, so a field value of 2.5 gives 2.
    ''' </summary>
    Public Function fldInt(ByRef rpt As NABaseRpt, colName As String, dflt As Integer) As Integer
        Try
            If IsDBNull(rpt.Fields(colName).Value) Then Return dflt Else Return CInt(rpt.Fields(colName).Value)
        Catch ex As Exception
            Return dflt
        End Try
    End Function

    Public Function fldStr(ByRef rpt As NABaseRpt, colName As String) As String
        Return fldStr(rpt, colName, "")
    End Function
    Public Function fldStr(ByRef rpt As NABaseRpt, colName As String, dflt As String) As String
        Try
            If IsDBNull(rpt.Fields(colName).Value) Then Return dflt Else Return CStr(rpt.Fields(colName).Value)
        Catch ex As Exception
            Return dflt
        End Try
    End Function

    ''' <summary>
    ''' Formats minutes as hours and minutes: 45 gives "45mins.", 61 gives "1hr. 1min.", 135 gives
    ''' "2hrs. 15mins." and 60 gives "1hr. 0mins.". Hours get thousands separators, so 120000 gives
    ''' "2,000hrs. 0mins.". Below 60, including negative values, only minutes appear.
    ''' </summary>
    Public Function fmt_HrsMins(mins As Integer) As String
        Dim retTime As String

        If mins < 60 Then
            retTime = ""
        Else
            retTime = (mins \ 60).ToString("###,##0") & "hr"
            If mins >= 120 Then retTime &= "s"
            retTime &= ". "
            mins = mins Mod 60
        End If

        If mins = 1 Then retTime &= "1min." Else retTime &= mins.ToString & "mins."

        Return retTime
    End Function

    ''' <summary>
    ''' Fills the first page-header section of a report with the title, nurse, run time, school name
    ''' and address, matching controls by uppercased name; a report whose PrintWidth is 0 is left
    ''' alone. The nurse label and address block are built before the controls are visited.
    ''' </summary>
    Public Sub Fmt_Rpt_Header(rpt As NABaseRpt)
        Dim ndx As Integer
        Dim ndx2 As Integer
        Dim zip As String
        Dim txt As String
        Dim area As String
        Dim nurseNm As String = ""
        Dim addrStr As String = ""

        If rpt.PrintWidth <> 0 Then
            nurseNm = Get_NurseName(NA_Globals.NursesInitials.Trim)
            ' Get_NurseName may already return "Position: Name"; the designation is prefixed only
            ' when no colon is present, giving for example "Nurse: Name".
            If nurseNm.Length > 0 AndAlso Not nurseNm.Contains(":") Then nurseNm = Get_NurseDesig() & ": " & nurseNm

            ' A numbered school other than the current database school is replaced, and the
            ' replacement is stored in the shared Lcl_School; school number 0 is kept.
            If Lcl_School.School_No <> DB_Access.School_No AndAlso Lcl_School.School_No <> 0 Then Lcl_School = GetSchool(DB_Access.School_No)

            ' Each part present becomes a line ending in two spaces, with lines separated by CRLF:
            ' street lines, then "City, ST   Zip", then the nurse's phone or, when that is blank,
            ' the school phone. A blank city drops its state and zip too.
            area = Lcl_School.Address1
            If area.Length > 0 Then addrStr &= area & "  "
            area = Lcl_School.Address2
            If area.Length > 0 Then
                If addrStr.Length > 0 Then addrStr &= CRLF
                addrStr &= area & "  "
            End If
            area = Lcl_School.City
            If area.Length > 0 Then
                If Lcl_School.State.Length > 0 Then area &= ", " & Lcl_School.State
                zip = Lcl_School.Zip
                If zip.Length > 0 Then area &= "   " & zip
                If addrStr.Length > 0 Then addrStr &= CRLF
                addrStr &= area & "  "
            End If
            area = Lcl_School.Nurse_Phone.Trim
            If area.Length = 0 Then area = Lcl_School.Phone
            If area.Length > 0 Then
                If addrStr.Length > 0 Then addrStr &= CRLF
                addrStr &= area & "  "
            End If

            For ndx = 0 To rpt.Sections.Count - 1
                If rpt.Sections(ndx).Type = GCDoc.SectionType.PageHeader Then
                    With rpt.Sections(ndx)
                        For ndx2 = 0 To .Controls.Count - 1
                            txt = .Controls(ndx2).Name.ToUpper
                            Select Case txt
                                Case "TXT_RPTNAME"
                                    CType(.Controls(ndx2), GrapeCity.ActiveReports.SectionReportModel.TextBox).Text = rpt.ReportData.Title
                                Case "LBL_RPTTITLE"
                                    CType(.Controls(ndx2), GrapeCity.ActiveReports.SectionReportModel.Label).Text = rpt.ReportData.Title
                                Case "LBL_NURSENAME"
                                    CType(.Controls(ndx2), GrapeCity.ActiveReports.SectionReportModel.Label).Text = nurseNm
                                Case "LBL_DATETIME"
                                    ' The run time uses 24-hour "HH:mm" when military time is on,
                                    ' otherwise "hh:mm tt".
                                    If NA_Globals.UseMilitaryTime Then
                                        area = Date.Now.ToString("HH:mm")
                                    Else
                                        area = Date.Now.ToString("hh:mm tt")
                                    End If
                                    CType(.Controls(ndx2), GrapeCity.ActiveReports.SectionReportModel.Label).Text = "Run on: " & Date.Today.ToLongDateString & " at " & area
                                Case "LBL_SCHOOLNAME"
                                    CType(.Controls(ndx2), GrapeCity.ActiveReports.SectionReportModel.Label).Text = Lcl_School.School_Name
                                Case "LBL_ADDRESS"
                                    CType(.Controls(ndx2), GrapeCity.ActiveReports.SectionReportModel.Label).Text = addrStr
                            End Select
                        Next
                    End With
                    ' Only the first page header is filled.
                    Exit For
                End If
            Next
        End If
    End Sub
    Public Function Get_NurseDesig() As String
        Dim retStr As String

        With DB_Access
            ' "Nurse" is both the lookup default and the fallback for a blank configured value.
            retStr = .Get_from_Lists(NAS.GetINISource("Global:NurseDesig"), "Global", "NurseDesig", "Nurse").Trim
        End With             '-- We will assume the database is right and INI stuff is wrong.
        If retStr.Length = 0 Then retStr = "Nurse"
        Return retStr

    End Function
    ''' <summary>
    ''' Turns nurse initials into a display name. The user is searched at the local school, then at
    ''' school 999; a match must carry the same initials ignoring case, and a non-blank position is
    ''' prefixed as "Position: Name". Unmatched initials are returned as given, and blank initials
    ''' give the school's Nurse_Name.
    ''' </summary>
    Public Function Get_NurseName(inits As String) As String
        Dim retStr As String = inits
        Dim schlNo As Short = Lcl_School.School_No
        Dim nurseFnd As Boolean = False

        If inits.Length > 0 Then
            InitAllUsers()
            ' School numbers outside 1 to 999 are searched as 999.
            If schlNo < 1 OrElse schlNo > 999 Then schlNo = 999
            Dim nrsRec As NAV4_DBAcc.NA_User = All_Users.Find_Rec_Anywhere(schlNo, inits)
            If String.Compare(nrsRec.Initials.Trim, inits, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                retStr = nrsRec.User_Name.Trim
                nurseFnd = True
            Else
                With All_Users
                    If 999 <> schlNo Then
                        nrsRec = All_Users.Find_Rec_Anywhere(999, inits)
                        If String.Compare(nrsRec.Initials.Trim, inits, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                            retStr = nrsRec.User_Name.Trim
                            nurseFnd = True
                        End If
                    End If
                End With
            End If
            If nurseFnd AndAlso nrsRec.Position.Trim.Length > 0 Then retStr = nrsRec.Position.Trim & ": " & retStr
        End If

        If retStr.Length = 0 Then retStr = Lcl_School.Nurse_Name
        Return retStr
    End Function

    ''' <summary>
    ''' Walks the installed printers, naming each on a PrintDocument's settings until
    ''' IsDefaultPrinter is True, and returns that name. It returns an empty string when no printer
    ''' is the default or an error occurs.
    ''' </summary>
    Public Function GetDefaultPrinter() As String
        Dim prntrs As System.Drawing.Printing.PrinterSettings.StringCollection
        Dim ndx As Integer
        Dim defPrinter As String = ""
        Dim prt As String
        Dim pd As System.Drawing.Printing.PrintDocument

        pd = New System.Drawing.Printing.PrintDocument
        Try

            prntrs = System.Drawing.Printing.PrinterSettings.InstalledPrinters
            For ndx = 0 To prntrs.Count - 1
                prt = prntrs(ndx)
                pd.PrinterSettings.PrinterName = prt
                If pd.PrinterSettings.IsDefaultPrinter Then
                    defPrinter = prt
                    Exit For
                End If
            Next
        Catch ex As Exception
            defPrinter = ""
        End Try

        Return defPrinter
    End Function

    ''' <summary>
    ''' Returns 0 for dates after the recent start date; otherwise it returns minus one more than
    ''' the whole 365-day spans between the two dates. A date 10 days before gives -1, 400 days
    ''' before gives -2, and the start date itself gives -1. The start date comes from
    ''' NAS.Get_RecentStartDate on the first call and is kept in a Static; if it is earlier than the
    ''' cutoff in the test, it is read again on the next call.
    ''' </summary>
    Public Function GetGradeOffset(dat As Date) As Integer
        Static tempDat As Date

        If tempDat < #1/1/1950# Then tempDat = NAS.Get_RecentStartDate()

        Dim span As TimeSpan = tempDat.Subtract(dat)

        If tempDat < dat Then
            Return 0
        Else
            Return -(Math.Abs(span.Days) \ 365 + 1)
        End If
    End Function

    ''' <summary>
    ''' Turns a negative immunization check result into text. -10 and -30 mean no doses, -11 to -28
    ''' become "Failed (nth)" and -31 to -48 become "Nth not received", except that immunization
    ''' code 1012 reports "Booster due" for -11. Other negative values go through Set_Msg, so -2
    ''' gives "Date-of-Birth not valid" and -5 gives "Unknown result". Zero and positive results
    ''' give an empty string.
    ''' </summary>
    Public Function GetImmFailedText(errNo As Integer, immCod As Integer) As String
        Dim retStr As String = ""

        If errNo < 0 Then
            Select Case errNo
                Case -10, -30 : retStr = "No doses for this vaccine."
                Case -11, -31
                    If errNo = -11 Then
                        If immCod = 1012 Then retStr = "Booster due" Else retStr = "Failed (first)"
                    Else
                        retStr = "First not received"
                    End If
                Case -12, -32 : If errNo = -12 Then retStr = "Failed (second)" Else retStr = "Second not received"
                Case -13, -33 : If errNo = -13 Then retStr = "Failed (third)" Else retStr = "Third not received"
                Case -14, -34 : If errNo = -14 Then retStr = "Failed (fourth)" Else retStr = "Fourth not received"
                Case -15, -35 : If errNo = -15 Then retStr = "Failed (fifth)" Else retStr = "Fifth not received"
                Case -16, -36 : If errNo = -16 Then retStr = "Failed (sixth)" Else retStr = "Sixth not received"
                Case -17, -37 : If errNo = -17 Then retStr = "Failed (seventh)" Else retStr = "Seventh not received"
                Case -18, -38 : If errNo = -18 Then retStr = "Failed (eighth)" Else retStr = "Eighth not received"
                Case -19, -39 : If errNo = -19 Then retStr = "Failed (ninth)" Else retStr = "Ninth not received"
                Case -20, -40 : If errNo = -20 Then retStr = "Failed (tenth)" Else retStr = "Tenth not received"
                Case -21, -41 : If errNo = -21 Then retStr = "Failed (eleventh)" Else retStr = "Eleventh not received"
                Case -22, -42 : If errNo = -22 Then retStr = "Failed (twelvth)" Else retStr = "Twelvth not received"
                Case -23, -43 : If errNo = -23 Then retStr = "Failed (thirteenth)" Else retStr = "Thirteenth not received"
                Case -24, -44 : If errNo = -24 Then retStr = "Failed (fourteenth)" Else retStr = "Fourteenth not received"
                Case -25, -45 : If errNo = -25 Then retStr = "Failed (fifteenth)" Else retStr = "Fifteenth not received"
                Case -26, -46 : If errNo = -26 Then retStr = "Failed (sixteenth)" Else retStr = "Sixteenth not received"
                Case -27, -47 : If errNo = -27 Then retStr = "Failed (seventeenth)" Else retStr = "Seventeenth not received"
                Case -28, -48 : If errNo = -28 Then retStr = "Failed (eighteenh)" Else retStr = "Eighteenh not received"

                Case Is <= -3
                    retStr = Set_Msg(errNo)
                Case Else
                    retStr = Set_Msg(errNo)
            End Select
        End If

        Return retStr
    End Function
    ''' <summary>
    ''' Loads a school by number into a School object. For administrators, a missing school falls
    ''' back to school 999, any school record other than 999 has its name, nurse and contact fields
    ''' replaced with system-administrator values, and the number always ends as 0. For other users,
    ''' exactly one match is used; otherwise an empty School numbered with the database's school
    ''' number is returned.
    ''' </summary>
    Public Function GetSchool(schlNum As Short) As NAV4_DBAcc.School
        Dim lcl_School As New NAV4_DBAcc.School
        Dim schls As New NAV4_DBAcc.Schools
        Dim schlNdx As Integer

        schlNdx = schls.Get_Schools(schlNum)
        If NA_Globals.IsAdministrator Then
            If schlNdx = 0 Then
                schlNdx = schls.Get_Schools(999)
                If schlNdx = 0 Then
                    lcl_School = New NAV4_DBAcc.School
                Else
                    ' Get_Schools returns the count loaded, so schlNdx - 1 is the last record. Its
                    ' number is cleared before the check below, so its details are replaced as
                    ' well.
                    lcl_School = schls(schlNdx - 1)
                    lcl_School.School_No = 0
                End If
            Else
                lcl_School = schls(schlNdx - 1)
            End If

            With lcl_School
                If .School_No <> 999 Then
                    .School_Name = "System Administrator"
                    .Address1 = ""
                    .Address2 = ""
                    .Email = ""
                    .Fax = ""
                    .Nurse_Name = "System Administrator"
                    .Nurse_Initials = "SYS"
                    .Nurse_Phone = ""
                    .Phone = ""
                    .Zip = ""
                End If
                .School_No = 0
            End With
        Else
            ' Non-administrators get the school only when exactly one record matched.
            If schlNdx = 1 Then
                lcl_School = schls(0)
            Else
                lcl_School.School_No = DB_Access.School_No
            End If
        End If

        Return lcl_School
    End Function

    ''' <summary>
    ''' Hands out one formatted screening per call for a student, type, date and measure. A call
    ''' with iter 0 or with different arguments loads the matching screenings into a Static list,
    ''' keeping those whose measure equals the requested one, ignoring case and "+" signs. Later
    ''' calls with iter above 0 and the same arguments take the next record. The result is False
    ''' when the date does not parse, the list is empty or the record has no student key. Because
    ''' the list and arguments are Static, two interleaved loops with different arguments restart
    ''' each other.
    ''' </summary>
    Public Function GetScreeningData(iter As Integer, StudKey As Integer, scrnType As String, _
                ByVal scrnDate As String, _
                scrnMeasure As String, ByRef scrn As NAV4_DBAcc.Screening, _
                ByRef outScrnType As String, ByRef outRes As String _
                ) As Boolean
        Static prvStdKey As Integer = -1
        Static prvScrnType As String = ""
        Static prvScrnDate As String = ""
        Static prvScrnMeas As String = ""
        Dim ht, wt As Double
        Dim wrkDbl As Double
        Static screenList As New NAV4_DBAcc.Screenings
        Dim retVal As Boolean = False
        Dim unMet As Boolean = False

        Dim ageMos As Integer
        Dim ageYrs As Integer = 0
        Dim pipeNdx As Integer
        Dim gndr As String = ""
        Dim stTyp As String = ""
        Dim stListItms As String = ""
        Dim wrkStr As String = ""
        Dim eyeCond As String = ""
        Dim status As String = ""
        Dim tmpStr As String = ""
        Dim note As String = ""

        Dim strdt As Date

        ' Outputs are cleared and scrn reset before any early return, so a False result never
        ' carries the previous record's values.
        outScrnType = ""

        outRes = ""
        scrn = New NAV4_DBAcc.Screening

        If IsDate(scrnDate) Then strdt = CDate(scrnDate) Else Return False

        ' Plus signs are dropped before comparison and storage, so "20+" and "20" select the same
        ' screenings.
        scrnMeasure = scrnMeasure.Replace("+", "")
        If iter > 0 AndAlso prvStdKey = StudKey AndAlso prvScrnType = scrnType AndAlso prvScrnDate = scrnDate AndAlso prvScrnMeas = scrnMeasure Then
            'All OK
            If screenList.Count = 0 Then Return retVal
        Else
            prvStdKey = StudKey
            prvScrnType = scrnType
            prvScrnDate = scrnDate
            prvScrnMeas = scrnMeasure

            ' Get_Scrns returns the number loaded; when nothing loads, the sequence ends at once.
            If screenList.Get_Scrns(StudKey, scrnType, strdt) = 0 Then Return retVal
            If scrnMeasure.Trim.Length > 0 Then
                ' Walking backwards keeps indexes valid while non-matching measures are removed.
                For Idx As Integer = screenList.Count - 1 To 0 Step -1
                    If String.Compare(screenList(Idx).Screening_Measure.Replace("+", ""), scrnMeasure, True) <> 0 Then _
                        screenList.RemoveAt(Idx)
                Next

                If screenList.Count = 0 Then Return retVal
            End If
        End If

        ' Records are consumed from the front, so each call returns the next one in the order
        ' Get_Scrns loaded them.
        scrn = screenList(0)
        screenList.RemoveAt(0)
        scrnMeasure = scrn.Screening_Measure.Replace("+", "")

        If scrn.Student_Key < 1 Then
            retVal = False
        Else
            retVal = True
            With scrn
                Select Case scrnType.ToUpper
                    Case "VISION"
                        outScrnType = "Vision (" & scrnMeasure & ")"
                        ' Color vision shows the stored result alone. Other measures are split by
                        ' VisionParse: its first output is labelled left eye and its second right
                        ' eye, and the third is shown only when NA_Globals.ShowVisBothEyes is set.
                        Select Case scrnMeasure
                            Case "Color"
                                outRes = scrn.Result
                            Case Else
                                scrn.VisionParse(wrkStr, eyeCond, status)
                                If wrkStr.Length = 0 AndAlso eyeCond.Length = 0 AndAlso status.Length = 0 Then
                                    outRes = ""
                                Else
                                    If eyeCond.Length > 0 Then outRes = "Right eye: " & eyeCond
                                    If wrkStr.Length > 0 Then
                                        If outRes.Length > 0 Then outRes &= "   "
                                        outRes &= "Left eye: " & wrkStr
                                    End If
                                    If status.Length > 0 AndAlso NA_Globals.ShowVisBothEyes Then
                                        If outRes.Length > 0 Then outRes &= "   "
                                        outRes &= "Both eyes: " & status
                                    End If
                                End If

                                'Decode other result fields
                                outRes &= CRLF & "      Chart: " & scrn.ExtraInfo
                                If scrn.Condition.Trim.Length > 0 Then
                                    outRes &= CRLF & "      Lenses: " & scrn.Condition
                                End If
                                If scrn.TestRes2.Trim.Length > 0 Then
                                    ' The stored cover/uncover text is completed with "ment" for
                                    ' display.
                                    outRes &= CRLF & "      Cover/Uncover: " & scrn.TestRes2 & "ment"
                                End If
                                If scrn.TestRes1.Trim.Length > 0 Then
                                    outRes &= CRLF & "      Corneal light reflex: Light reflection " & scrn.TestRes1.ToLower
                                End If
                                If scrn.Device.Trim.Length > 0 Then
                                    outRes &= CRLF & "      Automated Screening: " & scrn.Device
                                End If
                                If scrn.ListItems.Trim.Length > 0 Then
                                    ' Multiple signs are stored separated by "~" and shown
                                    ' separated by "; ".
                                    If scrn.ListItems.Contains("~") Then
                                        stListItms = scrn.ListItems.Replace("~", "; ")
                                    Else
                                        stListItms = scrn.ListItems
                                    End If
                                    outRes &= CRLF & "      Signs/Symptoms: " & stListItms
                                End If
                        End Select
                    Case "HEARING"
                        ' Numeric measures are labelled in decibels, for example "Hearing (20
                        ' decibels)".
                        If IsNumeric(scrnMeasure) Then
                            outScrnType = "Hearing (" & scrnMeasure & " decibels)"
                        Else
                            outScrnType = "Hearing (" & scrnMeasure & ")"
                        End If

                        ' The value holds left/right flag pairs for five frequencies in its first
                        ' ten characters and two-digit frequency codes from position 12, so it
                        ' must be at least 22 characters long. For the pair "YN" at index 0 the
                        ' line reads "<freq>00 Hz:  Right ear - Fail    Left ear - Pass". A "." in
                        ' the left flag skips that frequency.
                        stListItms = .Screening_Value.Trim
                        If stListItms.Length > 0 Then
                            unMet = False
                            For Idx As Integer = 0 To 4
                                If stListItms.Substring(Idx * 2, 1) <> "." Then
                                    wrkStr = NAS.BLZ(stListItms.Substring(Idx * 2 + 12, 2)) & "00 Hz:  Right ear - "
                                    If stListItms.Substring(Idx * 2 + 1, 1) = "Y" Then wrkStr &= "Pass" Else wrkStr &= "Fail"
                                    If stListItms.Substring(Idx * 2, 1) = "Y" Then
                                        wrkStr &= "    Left ear - Pass"
                                    Else
                                        wrkStr &= "    Left ear - Fail"
                                    End If
                                    If outRes.Length > 0 Then
                                        status = ""
                                        If outRes.Substring(0, 1) <> " " Then status = " "
                                        ' Later frequency lines start on a new line indented by 18
                                        ' spaces, plus one more when the text does not begin with
                                        ' a space, so they line up under the first.
                                        outRes &= CRLF & "                  " & status
                                    End If
                                    outRes &= wrkStr
                                End If
                            Next
                        End If

                    Case "HT/WT"
                        outScrnType = "Ht/Wt"
                        ht = 0.0
                        wt = 0.0
                        ' HtWtParse fills height and weight; a height above 24 or a weight above
                        ' 20 counts as a real measurement.
                        If scrn.Screening_Value.Length > 0 Then scrn.HtWtParse(ht, wt)

                        If ht > 24.0 OrElse wt > 20.0 Then
                            Dim stdnts As New NAV4_DBAcc.Students
                            Dim wts As New NAV4_DBAcc.HtsWts

                            wrkDbl = Calc_BMI(ht, wt)
                            ' Height is split into whole feet and the remaining inches: 62.5 gives
                            ' 5 feet and 2.5 inches, which are shown after NAS.RoundNum along with
                            ' the total.
                            Dim hts As Integer = CInt(Math.Floor(ht)) \ 12

                            outRes = "Height: " & hts.ToString & "' " & CStr(NAS.RoundNum(ht - (hts * 12), 0.005)) & """ (" & CStr(NAS.RoundNum(ht, 0.005)) & """)"
                            outRes &= "    Weight: " & wt.ToString & " lbs."
                            outRes &= "    BMI: " & wrkDbl.ToString("#0.0")

                            ' The percentile needs a BMI above 1 and the student's record.
                            ' Calc_Age's result is treated here as months, giving whole years plus
                            ' the remaining months.
                            If wrkDbl > 1.0 AndAlso 0 < stdnts.Get_Students(scrn.Student_Key) Then
                                ageMos = NAS.Calc_Age(stdnts(0).Date_of_Birth, scrn.Screening_Date)
                                ageYrs = ageMos \ 12

                                stTyp = ""
                                wrkStr = ""
                                status = stdnts(0).Gender

                                wts.InterpolateStats(status, ageYrs, ageMos Mod 12, "B", wrkDbl, stTyp, tmpStr, wrkStr)

                                ' InterpolateStats returns the BMI percentile as text; the "%" is
                                ' stripped, and unparsable text becomes -1, which skips the
                                ' category.
                                wrkDbl = NAS.ParseDbl(tmpStr.Trim.Replace("%", ""), -1)
                                If wrkDbl >= 0 Then
                                    outRes &= " [" & wrkDbl.ToString("##0") & "%]"

                                    wrkStr = DB_Access.Get_from_Lists(NA_Globals.DBType, "Global", "Wt_Text", "").Trim

                                    ' Cases are tried in order, so shared boundaries fall to the
                                    ' earlier case: 5 is Underweight, 95 uses the configured
                                    ' Wt_Text or "Obese", 85 is Overweight, and values above 100
                                    ' are Unknown. The two upper bands set unMet, which adds an
                                    ' asterisk now and the BMI footnote at the end.
                                    Select Case wrkDbl
                                        Case 0.0 To 5.0
                                            status = "Underweight"
                                        Case 95.0 To 100.0
                                            If wrkStr.Length = 0 Then status = "Obese" Else status = wrkStr
                                            unMet = True
                                        Case 85.0 To 95.0
                                            status = "Overweight"
                                            unMet = True
                                        Case 5.0 To 85.0
                                            status = "Within normal range"
                                        Case Else
                                            status = "Unknown"
                                    End Select
                                    outRes &= " - " & status
                                    If unMet Then outRes &= "*" : note = "* " & BMI_Footnote()   'We're still using note
                                End If
                            End If
                        End If

                    Case "SPINAL"
                        ' Spinal results show the scoliometer reading when a value is stored,
                        ' otherwise the Pass, Fail or N/A result, and "???" for anything else.
                        If scrnMeasure.Trim.Length > 0 Then outScrnType = "Spinal (" & scrnMeasure & ")" Else outScrnType = "Spinal"
                        If .Screening_Value.Trim.Length > 0 Then
                            outRes &= "Scoliometer reading: " & .Screening_Value
                        ElseIf .Result = "Pass" Then
                            outRes = "Pass"
                        ElseIf .Result = "Fail" Then
                            outRes = "Fail"
                        ElseIf .Result = "N/A" Then
                            outRes = "N/A"
                        Else
                            outRes = "???"
                        End If

                        tmpStr = .ExtraInfo.Trim
                        If tmpStr.ToUpper.Contains("Y") Then
                            If outRes.Length = 0 Then outRes = "Observations:" Else outRes &= CRLF & "      Observations:"
                            Dim Obsrv As Collections.ObjectModel.Collection(Of String) = Spinal_Observation_List()

                            ' In the observation flags, the first six observations each have a
                            ' right and a left flag at positions 0 to 11, and observations 6 to 8
                            ' have single flags at positions 12 to 14. Padding to 15 keeps short
                            ' strings from overrunning; Spinal_Observation_List must return at
                            ' least nine entries.
                            tmpStr = tmpStr.PadRight(15, " "c)
                            For Idx As Integer = 0 To 8
                                If Idx < 6 Then
                                    If tmpStr.Substring(Idx * 2, 1) = "Y" Then outRes &= CRLF & "            " & Obsrv(Idx) & " (right)"
                                    If tmpStr.Substring(Idx * 2 + 1, 1) = "Y" Then outRes &= CRLF & "            " & Obsrv(Idx) & " (left)"
                                Else
                                    If tmpStr.Substring(6 + Idx, 1) = "Y" Then outRes &= CRLF & "            " & Obsrv(Idx)
                                End If
                            Next
                        End If

                    Case "ACANTHOSIS"
                        outScrnType = "Acanthosis"
                        tmpStr = .Screening_Value.Trim
                        ' An empty value means not present; "P", in either case under Option
                        ' Compare Text, means present; anything else is shown as a degree.
                        If tmpStr.Length = 0 Then
                            outRes = "AN not present"
                        ElseIf tmpStr = "P" Then
                            outRes = "AN present"
                        Else
                            outRes = "AN Degree: " & .Screening_Value
                        End If

                        ' Height and weight stored on the acanthosis record are used first. When
                        ' they are missing, the Ht/Wt screening closest to the requested date,
                        ' within the 120 limit passed to GetClosestScreening, supplies them.
                        .HtWtParse(True, ht, wt)
                        If ht < 24.0 OrElse wt < 20.0 Then
                            Dim pastScrn As New NAV4_DBAcc.Screenings
                            Dim cnt As Integer
                            If 0 < pastScrn.Get_Scrns(StudKey, "Ht/Wt") Then
                                cnt = pastScrn.GetClosestScreening(strdt, 120, "Ht/Wt")
                                If cnt > -1 Then
                                    With pastScrn(cnt)
                                        ht = 0.0
                                        wt = 0.0
                                        If .Screening_Value.Length > 0 Then .HtWtParse(ht, wt)
                                    End With
                                End If
                            End If
                        End If

                        If ht > 24.0 AndAlso wt > 20.0 Then
                            wrkDbl = Calc_BMI(ht, wt)
                            Dim stdnts As New NAV4_DBAcc.Students
                            Dim wts As New NAV4_DBAcc.HtsWts
                            Dim hts As Integer

                            outRes &= CRLF & Space(20)
                            hts = CInt(Math.Floor(ht)) \ 12

                            outRes = outRes & "Height: " & hts.ToString & "' " & CStr(NAS.RoundNum(ht - (hts * 12), 0.005)) & """ (" & CStr(NAS.RoundNum(ht, 0.005)) & """)"
                            outRes &= "    Weight: " & wt.ToString & " lbs."
                            outRes &= "    BMI: " & wrkDbl.ToString("#0.0")
                            If 0 < stdnts.Get_Students(.Student_Key) Then
                                ageMos = NAS.Calc_Age(stdnts(0).Date_of_Birth, .Screening_Date)
                                ageYrs = ageMos \ 12
                                ' Unlike the Ht/Wt case, ages above 18 years are capped at 18
                                ' before the percentile lookup.
                                If ageYrs > 18 Then ageYrs = 18

                                stTyp = ""
                                wrkStr = ""
                                gndr = stdnts(0).Gender

                                wts.InterpolateStats(gndr, ageYrs, ageMos Mod 12, "B", wrkDbl, stTyp, tmpStr, wrkStr)

                                wrkDbl = NAS.ParseDbl(tmpStr.Trim.Replace("%", ""), -1)
                                If wrkDbl >= 0 Then
                                    outRes &= " [" & wrkDbl.ToString("##0") & "%]"

                                    wrkStr = DB_Access.Get_from_Lists(NA_Globals.DBType, "Global", "Wt_Text", "").Trim

                                    Select Case wrkDbl
                                        Case 0.0 To 5.0
                                            tmpStr = "Underweight"
                                        Case 95.0 To 100.0
                                            If wrkStr.Length = 0 Then tmpStr = "Obese" Else tmpStr = wrkStr
                                            unMet = True
                                        Case 85.0 To 95.0
                                            tmpStr = "Overweight"
                                            unMet = True
                                        Case 5.0 To 85.0
                                            tmpStr = "Within normal range"
                                        Case Else
                                            tmpStr = "Unknown"
                                    End Select
                                    outRes &= " - " & tmpStr
                                    If unMet Then outRes &= "*" : note = "* " & BMI_Footnote()   'We're still using note
                                End If
                            End If
                            ' Inside this With block the date is the acanthosis record's own, and
                            ' it is shown when it differs from the requested date.
                            If .Screening_Date <> strdt Then outRes &= "    (" & .Screening_Date.ToString("M/d/yy") & ")"
                        End If
                        tmpStr = .ExtraInfo.Trim
                        ' Blood pressure reading 1 is in Condition, and reading 2 is the part of
                        ' ExtraInfo before any pipe.
                        pipeNdx = tmpStr.IndexOf("|"c)
                        If pipeNdx > -1 Then tmpStr = tmpStr.Substring(0, pipeNdx)
                        If .Condition.Trim.Length > 0 AndAlso tmpStr.Length > 0 Then
                            NAS.BP_Parse(.Condition.Trim, wrkStr, eyeCond)
                            Dim val1, val2 As Integer
                            val1 = NAS.ParseInt(wrkStr, 0) : val2 = NAS.ParseInt(eyeCond, 0)
                            NAS.BP_Parse(tmpStr, wrkStr, eyeCond)
                            Dim val1b, val2b As Integer
                            val1b = NAS.ParseInt(wrkStr, 0) : val2b = NAS.ParseInt(eyeCond, 0)
                            ' Each part is averaged only when both readings exceed 30; otherwise
                            ' the one above 30 is used, or 0 when neither is. "120/80" with
                            ' "110/70" gives "115/75" by integer division, and "20/80" with
                            ' "110/70" gives "110/75".
                            If val1 > 30 AndAlso val1b > 30 Then val1 = (val1 + val1b) \ 2 _
                            Else If val1 <= 30 Then If val1b > 30 Then val1 = val1b Else val1 = 0
                            If val2 > 30 AndAlso val2b > 30 Then val2 = (val2 + val2b) \ 2 _
                            Else If val2 <= 30 Then If val2b > 30 Then val2 = val2b Else val2 = 0
                            tmpStr = val1.ToString & "/" & val2.ToString

                            If outRes.Length > 0 Then outRes &= CRLF & Space(20)
                            outRes &= "Blood Pressure (Avg): " & tmpStr
                        ElseIf .Condition.Trim.Length > 0 Then
                            tmpStr = .Condition.Trim
                            If outRes.Length > 0 Then outRes &= CRLF & Space(20)
                            outRes &= "Blood Pressure #1: " & tmpStr
                        ElseIf tmpStr.Length > 0 Then
                            If outRes.Length > 0 Then outRes &= CRLF & Space(20)
                            outRes &= "Blood Pressure #2: " & tmpStr
                        Else
                            tmpStr = ""
                        End If

                        ' The assessment needs a real height and an age over 2 years; ageYrs is
                        ' set only when the student record was found above. Each part gets a "0"
                        ' prefix so an empty part parses as 0.
                        If tmpStr.Length > 0 AndAlso ht > 24.0 AndAlso ageYrs > 2 Then
                            If BP_Assess Is Nothing Then BP_Assess = New NAV4_DBAcc.BloodPressures

                            NAS.BP_Parse(tmpStr, wrkStr, eyeCond)
                            pipeNdx = BP_Assess.Assessment_Percentiles(gndr, ageYrs, ht, NAS.ParseInt("0" & wrkStr, 0), NAS.ParseInt("0" & eyeCond, 0))
                            tmpStr = BP_Assess.Assessment_Text(pipeNdx)
                            ' Stage labels are shortened, so text starting "Stage 1 h" becomes
                            ' text starting "H".
                            tmpStr = tmpStr.Replace("Stage 1 h", "H")
                            tmpStr = tmpStr.Replace("Stage 2 h", "H")
                            outRes &= " - " & tmpStr
                        End If

                    Case "DENTAL"
                        outScrnType = "Dental (" & scrnMeasure & ")"
                        outRes = .Result
                        tmpStr = .ExtraInfo.Trim
                        If tmpStr.Length > 0 Then
                            If outRes.Length = 0 Then outRes = "Observations:" Else outRes &= CRLF & "      Observations:"
                            ' Observations stored as "[a][b]" are shown one per indented line as
                            ' "a" and "b"; the first follows "Observations:" directly.
                            tmpStr = .ExtraInfo.Replace("][", CRLF & "            ").Replace("[", "").Replace("]", "")
                            If tmpStr.Length > 0 Then outRes &= tmpStr
                        End If

                    Case "HEAD LICE"
                        outScrnType = "Head Lice (" & scrnMeasure & ")"
                        outRes = .Result
                        tmpStr = .ExtraInfo.Trim
                        If tmpStr.ToUpper.Contains("Y") Then
                            If outRes.Length = 0 Then outRes = "Observations:" Else outRes &= CRLF & "      Observations:"
                            Dim Obsrv As New Collections.ObjectModel.Collection(Of String)
                            col_Load_from_INI(INILists.GetSource("Observe_HeadLice"), Obsrv, "Observe_HeadLice")

                            ageMos = Obsrv.Count
                            ' Each observation loaded from the Observe_HeadLice list has one flag.
                            ' Padding the flags to the list's length makes a short flag string
                            ' read as not observed.
                            tmpStr = tmpStr.PadRight(ageMos, " "c)
                            For Idx As Integer = 0 To Obsrv.Count - 1
                                If tmpStr.Substring(Idx, 1) = "Y" Then outRes &= CRLF & "            " & Obsrv(Idx)
                            Next
                        End If

                    Case "BLOOD PRESS"
                        outScrnType = "Blood Pressure"
                        outRes = .Screening_Value
                        tmpStr = .ExtraInfo.Trim
                        If tmpStr.Length > 0 Then
                            ' ExtraInfo holds the pulse before a pipe and height/weight text after
                            ' it. Without a pipe, text containing a colon is taken as
                            ' height/weight with no pulse, and any other text as the pulse.
                            ageMos = tmpStr.IndexOf("|")
                            If ageMos = -1 Then
                                If tmpStr.Contains(":") Then
                                    wrkStr = tmpStr
                                    tmpStr = ""
                                Else
                                    wrkStr = ""
                                End If
                            Else
                                wrkStr = (tmpStr & " ").Substring(ageMos + 1).Trim
                                tmpStr = tmpStr.Substring(0, ageMos)
                            End If
                            If wrkStr.Length > 0 Then
                                Dim stdnts As New NAV4_DBAcc.Students

                                If 0 < stdnts.Get_Students(.Student_Key) Then
                                    ageMos = NAS.Calc_Age(stdnts(0).Date_of_Birth, .Screening_Date)
                                    ageYrs = ageMos \ 12
                                    gndr = stdnts(0).Gender

                                    HtWtParse(wrkStr, ht, wrkDbl)
                                    ' The blood pressure assessment is added in parentheses only
                                    ' when the parsed height exceeds 24 and the student is older
                                    ' than 2 years.
                                    If ht > 24.0 AndAlso ageYrs > 2 Then
                                        If BP_Assess Is Nothing Then BP_Assess = New NAV4_DBAcc.BloodPressures

                                        NAS.BP_Parse(.Screening_Value, wrkStr, eyeCond)
                                        ageMos = BP_Assess.Assessment_Percentiles(gndr, ageYrs, ht, NAS.ParseInt("0" & wrkStr, 0), NAS.ParseInt("0" & eyeCond, 0))
                                        outRes &= " (" & BP_Assess.Assessment_Text(ageMos) & ")"
                                    End If
                                End If
                            End If

                            ' A pulse of "0" is treated as not taken.
                            If tmpStr.Length > 0 AndAlso tmpStr.Trim <> "0" Then outRes &= CRLF & "            Pulse: " & tmpStr
                        Else
                            ' With no extra information, the stored result follows the reading in
                            ' parentheses.
                            outRes &= " (" & .Result & ")"
                        End If
                    Case "DRUG"
                        outScrnType = "Drug"
                        outRes = .Result

                        ' These are string comparisons under Option Compare Text: a value such as
                        ' "1430" sorts after "0" and is shown, while "" and "0" are not.
                        If .Condition > "0" Then outRes &= CRLF & "      Time: " & NAS.FmtTime(NAS.ParseInt(.Condition, 0))
                        If .ExtraInfo > "0" Then outRes &= CRLF & "      Reason: " & .ExtraInfo

                        ' A measure beginning with "none", in any case, means the parent was not
                        ' notified.
                        If .Screening_Measure.ToUpper.StartsWith("NONE") Then
                            outRes &= CRLF & "      Parent was not notified"
                        Else
                            outRes &= CRLF & "      Parent was notified"
                        End If

                    Case Else
                        outScrnType = scrnType & " (" & scrnMeasure & ")"
                        outRes = .Result
                End Select
            End With
        End If
        ' The BMI footnote is added once, after all other text, when a weight band set unMet.
        If unMet Then outRes &= CRLF & note
        Return retVal
    End Function

    Public Function isStudent(studKey As Integer) As Boolean
        Dim SQL_Stmt As String
        ' The key is an Integer, so the criterion text only ever holds digits.
        SQL_Stmt = "Student_Key = " & studKey.ToString

        With DB_Access
            Return .RowsExist(NA_Globals.DBType, "Students", SQL_Stmt)
        End With
    End Function

    ''' <summary>
    ''' Fills a new DataTable from the main connection string; the adapter opens and closes its own
    ''' connection. On failure the shared error handler is shown and cleared, and an empty table is
    ''' returned.
    ''' </summary>
    Public Function Ina_Retrieve(ByVal SQL As String) As DataTable
        Ina_Retrieve = New DataTable
        Try
            Using iData As New SqlDataAdapter(SQL, NA_Globals.ConnectionStringMain)
                iData.Fill(Ina_Retrieve)
            End Using

        Catch exSQL As SqlException
            ' For this error code on a query containing " Distinct ", the keyword is removed and
            ' the query retried. Replace removes every occurrence, so the retry cannot match this
            ' branch again.
            If exSQL.ErrorCode = -2147467259 AndAlso SQL.IndexOf(" Distinct ") > -1 Then
                SQL = SQL.Replace("Distinct", "")
                Try
                    Ina_Retrieve = Ina_Retrieve(SQL)
                    Exit Function
                Catch ex As Exception
                    Throw
                End Try
            End If
            errhdlr.Display()
            errhdlr.Clear(False)
            Ina_Retrieve = New DataTable
        Catch ex As Exception
            errhdlr.Display()
            errhdlr.Clear(False)
            Ina_Retrieve = New DataTable
        End Try
    End Function

    ''' <summary>
    ''' Wraps text at spaces so each line's measured width, in pixels divided by dpi, stays within
    ''' wid. The first line starts with indent1, and continuation lines start with indent1 followed
    ''' by indent2. Each pass takes the longest prefix ending at a space that fits. If no space
    ''' fits, the line breaks at the first space and runs over; a remainder with no spaces is
    ''' emitted whole.
    ''' </summary>
    Public Function IndentText(txt As String, fnt As System.Drawing.Font, dpi As Integer, wid As Single, indent1 As String, indent2 As String) As String
        Dim tw As Double
        Dim ndx As Integer
        Dim retStr As String = ""

        txt = indent1 & txt
        indent2 = indent1 & indent2

        tw = System.Windows.Forms.TextRenderer.MeasureText(txt, fnt).Width / dpi
        If tw <= wid Then
            retStr = txt
        Else
            Do While tw > wid
                ndx = txt.LastIndexOf(" "c)
                If ndx = -1 Then
                    If retStr.Length > 0 Then retStr &= CRLF
                    retStr &= txt
                    Exit Do
                Else
                    tw = System.Windows.Forms.TextRenderer.MeasureText(txt.Substring(0, ndx), fnt).Width / dpi
                    Do While tw > wid
                        ' Steps back one space at a time until the prefix fits.
                        ndx = txt.LastIndexOf(" "c, ndx - 1)
                        If ndx = -1 Then ndx = txt.IndexOf(" "c) : Exit Do
                        tw = System.Windows.Forms.TextRenderer.MeasureText(txt.Substring(0, ndx), fnt).Width / dpi
                    Loop

                    If retStr.Length > 0 Then retStr &= CRLF
                    retStr &= txt.Substring(0, ndx)

                    ' Text that ended exactly at the break space has nothing left to place.
                    If txt.Length > ndx + 1 Then
                        txt = indent2 & txt.Substring(ndx + 1)
                    Else
                        Exit Do
                    End If
                End If

                ' Once the remaining text, with its indent, fits, it becomes the last line.
                tw = System.Windows.Forms.TextRenderer.MeasureText(txt, fnt).Width / dpi
                If tw <= wid Then
                    If retStr.Length > 0 Then retStr &= CRLF
                    retStr &= txt
                    Exit Do
                End If
            Loop
        End If

        Return retStr
    End Function

    Public Function KeypressValidate_Date(ByRef sender As Object, e As System.Windows.Input.TextCompositionEventArgs) As Integer
        ' The sender must be a TextBox, or the cast throws.
        Dim cntrl As TextBox = CType(sender, TextBox)

        Return KeypressValidate_Date(cntrl, e)
    End Function
    ''' <summary>
    ''' Applies Chk_KeyPress's "Date" rules and then updates the control itself; the event is always
    ''' marked handled, so the text box never inserts the key on its own. A 0 result writes the
    ''' predicted text and moves the caret. A 1 result writes the text and moves focus onward if
    ''' Date_Chk accepts it. A -1 result leaves everything unchanged.
    ''' </summary>
    Public Function KeypressValidate_Date(ByRef cntrl As TextBox, e As System.Windows.Input.TextCompositionEventArgs) As Integer
        Dim ndx As Integer
        Dim allTxt As String = ""
        Dim curPosn As Integer
        Dim selection As Integer
        Dim txt As TextBox

        Dim origTxt As String = cntrl.Text

        ' Keys in a read-only box are swallowed and reported as 0.
        If cntrl.IsReadOnly Then
            e.Handled = True
            Return 0
        End If

        ' Caret and selection are read from the event's original source, which must also be a
        ' TextBox.
        txt = CType(e.OriginalSource, TextBox)
        curPosn = txt.SelectionStart
        selection = txt.SelectionLength

        ndx = Chk_KeyPress(e, "Date", allTxt)
        If ndx <> -1 Then
            If ndx = 0 Then
                cntrl.Text = allTxt
                ' The caret moves by the change in length plus the replaced selection. Typing "/"
                ' after "12" gives "12/" and caret 2 + 1 + 0 = 3. Typing "9" over a selected "23"
                ' in "1234" gives "194" and caret 1 - 1 + 2 = 2, just after the 9.
                curPosn += allTxt.Length - origTxt.Length + selection
                If curPosn < 0 Then curPosn = 0
                CType(e.OriginalSource, TextBox).SelectionStart = curPosn
            ElseIf ndx = 1 Then
                If Date_Chk(allTxt, 1) Then
                    cntrl.Text = allTxt
                    cntrl.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
                Else
                    ' An invalid date keeps focus in the box.
                    cntrl.Focus()
                End If
            End If
        End If

        e.Handled = True
        Return ndx
    End Function

    Public Function lst_Load_from_INI(dbtyp As Short, ByRef cntrl As ListBox, ByVal Section As String) As Integer
        Return lst_Load_from_INI(dbtyp, cntrl, Section, False, False)
    End Function

    Public Function lst_Load_from_INI(dbtyp As Short, ByRef cntrl As ListBox, ByVal Section As String, ByVal add_Blank As Boolean) As Integer
        Return lst_Load_from_INI(dbtyp, cntrl, Section, add_Blank, False)
    End Function

    ''' <summary>
    ''' Refills a list box from an INI section: the list is cleared, an optional single-space item
    ''' is added first, and each entry becomes an item showing its value or, with twoflds, "Key -
    ''' Value". It returns the count Get_INI reported, not counting the blank item. Errors are
    ''' logged when tracing, and the count read so far is returned.
    ''' </summary>
    Public Function lst_Load_from_INI(dbtyp As Short, ByRef cntrl As ListBox, ByVal Section As String, ByVal add_Blank As Boolean, ByVal twoflds As Boolean) As Integer
        Dim ndx As Integer = 0
        Dim txt As String
        Try
            Dim INIList As New NAV4_DBAcc.Ini_Data
            ndx = INIList.Get_INI(dbtyp, Section)

            cntrl.Items.Clear()
            ' BeginInit and EndInit bracket the additions, and the early return for an empty
            ' section closes the bracket too.
            cntrl.BeginInit()
            If add_Blank Then Add_lst_Item(cntrl, " ")
            If ndx = 0 Then
                cntrl.EndInit()
                Return 0
            End If

            Dim iniItem As NAIniDat
            For Each iniItem In INIList
                txt = iniItem.Key_Value
                If twoflds Then txt = iniItem.Key_Name & " - " & txt
                Add_lst_Item(cntrl, txt)
            Next
            cntrl.EndInit()
        Catch ex As Exception
            If naTrace Then Logit.LogMulti("Share_Rpts.lst_Load_from_INI: Error - " & ex.Message)
        End Try

        Return ndx
    End Function

#Region " Merge Generic Report data "
    ''' <summary>
    ''' Copies a report definition from rptData onto baseRpt and returns baseRpt itself. Scalar
    ''' settings are overwritten, tables missing from baseRpt's list are appended in rptData's
    ''' order, and the criteria are replaced with each item's Copy. The statement moves through
    ''' SQL_Stmt_Get and SQL_Stmt_Set, which clears rptData.sqlStmt when rptData has a Where clause.
    ''' </summary>
    Public Function MergeRptData(ByRef baseRpt As GenericReport, ByRef rptData As GenericReport) As GenericReport
        Dim Idx As Integer

        With baseRpt
            .BodyText = rptData.BodyText
            .callingForm = rptData.callingForm
            .Flags = rptData.Flags
            .KeyName = rptData.KeyName
            .NameAddr = rptData.NameAddr
            SQL_Stmt_Set(baseRpt, SQL_Stmt_Get(rptData))
            For Idx = 0 To rptData.TableList.Count - 1
                If Not .TableList.Contains(rptData.TableList.Item(Idx)) Then .TableList.Add(rptData.TableList.Item(Idx))
            Next
            .sqlClause_From = rptData.sqlClause_From
            .sqlClause_OrderBy = rptData.sqlClause_OrderBy
            .sqlClause_Select = rptData.sqlClause_Select
            ' This is assigned after SQL_Stmt_Set, which clears the Where clause, so the delimited
            ' Where form is kept alongside the statement.
            .sqlClause_Where = rptData.sqlClause_Where_Delim
            .OrderBy = rptData.OrderBy
            .ReportCriteria = New sqlItems
            For Idx = 0 To rptData.ReportCriteria.Count() - 1
                .ReportCriteria.Add(rptData.ReportCriteria(Idx).Copy)
            Next
            .FileName = rptData.FileName
            .Destination = rptData.Destination
        End With

        Return baseRpt
    End Function
#End Region

    ''' <summary>
    ''' Pulls the comparison on one column out of SQL text and rewrites it with standard spacing.
    ''' The forms "col =", "col &lt;&gt;", "col IN" (any case), "col=" and "col&lt;&gt;" are tried
    ''' in that order, and all forms except IN are case-sensitive. A value ends at the first space
    ''' or ")", so "(X.Grade = 5) And" gives "X.Grade = 5" and "X.Grade In (1,2,3) And" gives
    ''' "X.Grade IN(1,2,3)". No match, or any exception, gives "".
    ''' </summary>
    Public Function ParseSQLNumericClause(colName As String, SQLstmt As String) As String
        Dim retClause As String
        Dim ndx As Integer
        Dim oprndLen As Integer = colName.Length
        Dim ndx3 As Integer

        Try
            If SQLstmt.Contains(colName & " =") Then
                ndx = SQLstmt.IndexOf(colName & " =")
                retClause = SQLstmt.Substring(ndx + oprndLen + 2).Trim
                If retClause.Contains(" ") OrElse retClause.Contains(")") Then
                    ndx = retClause.IndexOf(" "c)
                    ndx3 = retClause.IndexOf(")")
                    ' Whichever of the space and the closing parenthesis comes first ends the
                    ' value.
                    If ndx3 > -1 AndAlso (ndx = -1 OrElse ndx3 < ndx) Then ndx = ndx3
                    retClause = retClause.Substring(0, ndx)
                End If
                retClause = colName & " = " & retClause
            ElseIf SQLstmt.Contains(colName & " <>") Then
                ndx = SQLstmt.IndexOf(colName & " <>")
                retClause = SQLstmt.Substring(ndx + oprndLen + 3).Trim
                If retClause.Contains(" ") OrElse retClause.Contains(")") Then
                    ndx = retClause.IndexOf(" "c)
                    ndx3 = retClause.IndexOf(")")
                    If ndx3 > -1 AndAlso (ndx = -1 OrElse ndx3 < ndx) Then ndx = ndx3
                    retClause = retClause.Substring(0, ndx)
                End If
                retClause = colName & " <> " & retClause
            ElseIf SQLstmt.ToUpper.Contains(colName.ToUpper & " IN") Then
                ndx = SQLstmt.IndexOf(colName & " In", StringComparison.InvariantCultureIgnoreCase)
                retClause = SQLstmt.Substring(ndx + oprndLen + 3).Trim
                ndx = retClause.IndexOf(")")
                ' An IN list without a closing parenthesis is dropped.
                If -1 < ndx Then
                    retClause = retClause.Substring(0, ndx + 1)
                    retClause = colName & " IN" & retClause
                Else
                    retClause = ""
                End If
            ElseIf SQLstmt.Contains(colName & "=") Then
                ndx = SQLstmt.IndexOf(colName & "=")
                retClause = SQLstmt.Substring(ndx + oprndLen + 1).Trim
                If retClause.Contains(" ") OrElse retClause.Contains(")") Then
                    ndx = retClause.IndexOf(" "c)
                    ndx3 = retClause.IndexOf(")")
                    If ndx3 > -1 AndAlso (ndx = -1 OrElse ndx3 < ndx) Then ndx = ndx3
                    retClause = retClause.Substring(0, ndx)
                End If
                retClause = colName & " = " & retClause
            ElseIf SQLstmt.Contains(colName & "<>") Then
                ndx = SQLstmt.IndexOf(colName & "<>")
                retClause = SQLstmt.Substring(ndx + oprndLen + 2).Trim
                If retClause.Contains(" ") OrElse retClause.Contains(")") Then
                    ndx = retClause.IndexOf(" "c)
                    ndx3 = retClause.IndexOf(")")
                    If ndx3 > -1 AndAlso (ndx = -1 OrElse ndx3 < ndx) Then ndx = ndx3
                    retClause = retClause.Substring(0, ndx)
                End If
                retClause = colName & " <> " & retClause
            Else
                retClause = ""
            End If
        Catch ex As Exception
            retClause = ""
        End Try

        Return retClause
    End Function

    Friend Sub Put2File(ByVal txt As String)
        ' Blank text, or any text when tracing is off, writes nothing.
        If naTrace AndAlso txt.Trim.Length > 0 Then Logit.LogMulti(txt)
    End Sub

#Region " SQL related subs "
    ''' <summary>
    ''' Appends a sort to WhereClause, with each column qualified by the table abbreviation. Every
    ''' "." in OrderClause is replaced, so columns are expected as ".Name": with tblAbbr "vl",
    ''' ".Last_Name" becomes "vl.Last_Name". School_Name is then switched to the Schools
    ''' abbreviation, and School_No to the Students abbreviation when tblAbbr contains "VL" in any
    ''' case. These switches apply to the whole returned statement but not to the OrderClause passed
    ''' back.
    ''' </summary>
    Public Function Prep_OrderBy(WhereClause As String, ByRef OrderClause As String, tblAbbr As String) As String
        Dim retSQL As String = WhereClause
        Dim sschl_abr As String

        If OrderClause.TrimEnd.Length > 0 Then
            OrderClause = OrderClause.Replace(".", tblAbbr & ".")
            retSQL &= " Order By " & OrderClause
            If OrderClause.ToUpper.Contains("SCHOOL_NAME") Then
                sschl_abr = Table_Abbr("Schools")
                retSQL = retSQL.Replace(tblAbbr & ".School_Name", sschl_abr & ".School_Name")
            ElseIf OrderClause.ToUpper.Contains("SCHOOL_NO") AndAlso tblAbbr.ToUpper.Contains("VL") Then
                sschl_abr = Table_Abbr("Students")
                retSQL = retSQL.Replace(tblAbbr & ".School_No", sschl_abr & ".School_No")
            End If
        End If

        Return retSQL
    End Function
#End Region


    ''' <summary>
    ''' Removes one occurrence of each row's Student_Key from the list, so a key added twice
    ''' survives one matching row; keys not in the list are ignored.
    ''' </summary>
    Public Sub RmvCol(col As List(Of Integer), dt As DataTable)
        Dim ndx As Integer
        Dim key As Integer
        Dim pos As Integer

        For ndx = 0 To dt.Rows.Count - 1
            key = CInt(dt.Rows(ndx).Item("Student_Key"))
            pos = col.IndexOf(key)
            If pos > -1 Then col.RemoveAt(pos)
        Next
    End Sub

    ''' <summary>
    ''' Runs a prepared report. Unless cancelled, it sets the printer name, lets Submit produce the
    ''' report object, and opens the viewer when bit 1 of Destination is set and the report was not
    ''' bypassed. It then stops the report if State is not 2 and releases and disposes it. A Submit
    ''' failure is shown to the user, and the object taken from ActiveReport is still cleaned up.
    ''' </summary>
    Public Sub RunReport(ByRef RptIParms As GenericReport, ByRef callingForm As Object, rptCancelled As Boolean, prtrName As String)
        'In the base class themselves, the Submit function sets the Destination.
        Dim rptobj As NABaseRpt = Nothing

        Try
            If rptCancelled Then Exit Sub
            rptobj = RptIParms.ActiveReport

            If prtrName.Trim.Length > 0 Then
                rptobj.Document.Printer.PrinterName = prtrName
            Else
                ' A blank printer name is stored as an empty string rather than whitespace.
                rptobj.Document.Printer.PrinterName = ""
            End If
            rptobj = RptIParms.Submit(rptobj, callingForm)
        Catch ex As Exception
            If rptCancelled Then Exit Sub
            NAS.ShowMsg("There was an error when submitting this report." & CRLF & _
                    "Error: " & ex.Message, "Report Error")
        End Try

        ' Destination is treated as bit flags, and only bit 1 requests the viewer here.
        If rptobj IsNot Nothing AndAlso ((RptIParms.Destination And 1) = 1) AndAlso Not rptobj.ByPassRptForm Then ShowViewer(RptIParms, rptobj)

        If rptobj Is Nothing Then Exit Sub

        If rptobj.State <> 2 Then
            rptobj.StopReading = True
            rptobj.Stop()
        End If

        ' The report data's recordset and its reference back to the report are cleared before that
        ' data object is disposed; the report itself is disposed after.
        If rptobj.ReportData IsNot Nothing Then
            rptobj.ReportData.Recordset = Nothing
            rptobj.ReportData.ActiveReport = Nothing
            rptobj.ReportData.Dispose()
            rptobj.ReportData = Nothing
        End If

        rptobj.dr = Nothing

        rptobj.Dispose()
        rptobj = Nothing
    End Sub

    ' The viewer window is opened here, apart from RunReport, so a report sent to a file or a
    ' printer runs without loading the window's type.
    Private Sub ShowViewer(RptIParms As GenericReport, rptobj As NABaseRpt)
        Dim Rpt_Viewer As New ViewRpt() With {.Title = RptIParms.Title}
        ' Print widths above 7.5 switch the printer to landscape.
        rptobj.Document.Printer.Landscape = (RptIParms.PrintWidth > 7.5)
        Rpt_Viewer.AR_Report = rptobj
        ' Show is not modal, so control returns to RunReport at once.
        Rpt_Viewer.Show()
    End Sub


    ''' <summary>
    ''' Maps immunization status codes to text. 0 to 9 are completion, deferral, exemption and
    ''' not-required states; -1 to -3 are input and record errors; -11 to -28 name the incomplete
    ''' dose; and -31 to -48 name the dose not received. Every other value, including -4 to -10, -29
    ''' and -30, gives "Unknown result".
    ''' </summary>
    Public Function Set_Msg(indx As Integer) As String
        Dim retStr As String

        Select Case indx
            Case 9 : retStr = "Not required"

            Case 8 : retStr = "Exemption: Conscience"
            Case 7 : retStr = "Exemption: Medical"
            Case 6 : retStr = "Exemption: Immunity/Disease/Grandfathered"
            Case 5 : retStr = "Exemption: Philosophical"
            Case 4 : retStr = "Exemption: Deferred"
            Case 3 : retStr = "Exemption: Provisional"
            Case 2 : retStr = "Exemption: Other"
            Case 1 : retStr = "Deferral"
            Case 0 : retStr = "Completed requirements"

            Case -1 : retStr = "Unrecognized immunization code"
            Case -2 : retStr = "Date-of-Birth not valid"
            Case -3 : retStr = "No previous dose found (but is required)"

            Case -11 : retStr = "No record"
            Case -12 : retStr = "Incomplete: 2nd Dose"
            Case -13 : retStr = "Incomplete: 3rd Dose"
            Case -14 : retStr = "Incomplete: 4th Dose"
            Case -15 : retStr = "Incomplete: 5th Dose"
            Case -16 : retStr = "Incomplete: 6th Dose"
            Case -17 : retStr = "Incomplete: 7th Dose"
            Case -18 : retStr = "Incomplete: 8th Dose"
            Case -19 : retStr = "Incomplete: 9th Dose"
            Case -20 : retStr = "Incomplete: 10th Dose"
            Case -21 : retStr = "Incomplete: 11th Dose"
            Case -22 : retStr = "Incomplete: 12th Dose"
            Case -23 : retStr = "Incomplete: 13th Dose"
            Case -24 : retStr = "Incomplete: 14th Dose"
            Case -25 : retStr = "Incomplete: 15th Dose"
            Case -26 : retStr = "Incomplete: 16th Dose"
            Case -27 : retStr = "Incomplete: 17th Dose"
            Case -28 : retStr = "Incomplete: 18th Dose"

            Case -31 : retStr = "1st Dose not received"
            Case -32 : retStr = "2nd Dose not received"
            Case -33 : retStr = "3rd Dose not received"
            Case -34 : retStr = "4th Dose not received"
            Case -35 : retStr = "5th Dose not received"
            Case -36 : retStr = "6th Dose not received"
            Case -37 : retStr = "7th Dose not received"
            Case -38 : retStr = "8th Dose not received"
            Case -39 : retStr = "9th Dose not received"
            Case -40 : retStr = "10th Dose not received"
            Case -41 : retStr = "11th Dose not received"
            Case -42 : retStr = "12th Dose not received"
            Case -43 : retStr = "13th Dose not received"
            Case -44 : retStr = "14th Dose not received"
            Case -45 : retStr = "15th Dose not received"
            Case -46 : retStr = "16th Dose not received"
            Case -47 : retStr = "17th Dose not received"
            Case -48 : retStr = "18th Dose not received"

            Case Else : retStr = "Unknown result"
        End Select

        Return retStr
    End Function

    ''' <summary>
    ''' Applies the saved size and position from My.Settings to one of four windows chosen by name,
    ''' ignoring case, after NAS.CheckLocation is given the top and left. Unknown names change
    ''' nothing. A configuration error deletes the settings file it names and reloads the settings,
    ''' leaving this window unplaced. Other errors go to errhdlr, and rethrow decides whether the
    ''' exception propagates.
    ''' </summary>
    Public Sub SetWindow(wndName As String, ByRef wnd As Object)
        Try
            Dim ht As Integer
            Dim wid As Integer
            Dim tp As Integer
            Dim lft As Integer

            Select Case wndName.ToUpper
                Case "PRTRPT"
                    ht = My.Settings.PrtRpt_Height
                    wid = My.Settings.PrtRpt_Width
                    tp = My.Settings.PrtRpt_Top
                    lft = My.Settings.PrtRpt_Left
                    With CType(wnd, PrtRpt)
                        .Width = wid
                        .Height = ht
                        NAS.CheckLocation(tp, lft)
                        .Top = tp
                        .Left = lft
                        .InvalidateVisual()
                    End With

                Case "VIEWRPT"
                    ht = My.Settings.ViewRpt_Height
                    wid = My.Settings.ViewRpt_Width
                    tp = My.Settings.ViewRpt_Top
                    lft = My.Settings.ViewRpt_Left
                    With CType(wnd, ViewRpt)
                        .Width = wid
                        .Height = ht
                        NAS.CheckLocation(tp, lft)
                        .Top = tp
                        .Left = lft
                        .InvalidateVisual()
                    End With

                Case "INCOMPRECS"
                    ht = My.Settings.IncompRecs_Height
                    wid = My.Settings.IncompRecs_Width
                    tp = My.Settings.IncompRecs_Top
                    lft = My.Settings.IncompRecs_Left
                    With CType(wnd, IncompRecs)
                        .Width = wid
                        .Height = ht
                        NAS.CheckLocation(tp, lft)
                        .Top = tp
                        .Left = lft
                        .InvalidateVisual()
                    End With
                Case "PICKLIST"
                    ht = My.Settings.PickList_Height
                    wid = My.Settings.PickList_Width
                    tp = My.Settings.PickList_Top
                    lft = My.Settings.PickList_Left
                    With CType(wnd, PickList)
                        .Width = wid
                        .Height = ht
                        NAS.CheckLocation(tp, lft)
                        .Top = tp
                        .Left = lft
                        .InvalidateVisual()
                    End With

            End Select
        Catch ex As Configuration.ConfigurationException
            ' The inner exception must be a ConfigurationErrorsException for this cast to succeed.
            ' Its Filename is the settings file removed, so Reload starts from defaults.
            S.File.Delete(CType(ex.InnerException, Configuration.ConfigurationErrorsException).Filename)
            My.Settings.Reload()

        Catch ex As Exception
            rethrow = errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.clean_up_and_exit, _
                        235307, "Error opening form " & wndName & ".", ex, _
                        "No remedy is available.", "Generic.SetWindow")
            If rethrow Then Throw
        End Try
    End Sub

    ''' <summary>
    ''' Saves a window's size and position into My.Settings. All four values zero means nothing is
    ''' saved, and any single zero leaves that saved value unchanged, so 0 itself is never stored.
    ''' Unknown names exit before Save; known ones are saved once, after all four values are set.
    ''' Errors are handled as in SetWindow.
    ''' </summary>
    Public Sub SetWindowValues(wndName As String, ht As Integer, wid As Integer, tp As Integer, lft As Integer)
        Try
            If ht = 0 AndAlso wid = 0 AndAlso tp = 0 AndAlso lft = 0 Then Exit Sub

            Select Case wndName.ToUpper
                Case "PRTRPT"
                    If ht <> 0 Then My.Settings.PrtRpt_Height = ht
                    If wid <> 0 Then My.Settings.PrtRpt_Width = wid
                    If tp <> 0 Then My.Settings.PrtRpt_Top = tp
                    If lft <> 0 Then My.Settings.PrtRpt_Left = lft

                Case "VIEWRPT"
                    If ht <> 0 Then My.Settings.ViewRpt_Height = ht
                    If wid <> 0 Then My.Settings.ViewRpt_Width = wid
                    If tp <> 0 Then My.Settings.ViewRpt_Top = tp
                    If lft <> 0 Then My.Settings.ViewRpt_Left = lft

                Case "INCOMPRECS"
                    If ht <> 0 Then My.Settings.IncompRecs_Height = ht
                    If wid <> 0 Then My.Settings.IncompRecs_Width = wid
                    If tp <> 0 Then My.Settings.IncompRecs_Top = tp
                    If lft <> 0 Then My.Settings.IncompRecs_Left = lft

                Case "PICKLIST"
                    If ht <> 0 Then My.Settings.PickList_Height = ht
                    If wid <> 0 Then My.Settings.PickList_Width = wid
                    If tp <> 0 Then My.Settings.PickList_Top = tp
                    If lft <> 0 Then My.Settings.PickList_Left = lft
                Case Else
                    Exit Sub
            End Select
            My.Settings.Save()
        Catch ex As Configuration.ConfigurationException
            S.File.Delete(CType(ex.InnerException, Configuration.ConfigurationErrorsException).Filename)
            My.Settings.Reload()
        Catch ex As Exception
            rethrow = errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.clean_up_and_exit, _
                        235307, "Error saving form size/location: " & wndName & ".", ex, _
                        "No remedy is available.", "Generic.SetWindow")
            If rethrow Then Throw
        End Try
    End Sub

    Public Function SplitSelectionList(selLst As String) As String
        'Find all the "])" codes in a selLst and change them to "^^^^^^".
        Dim retStr As String

        ' Puts each "]"-ended item on its own line without splitting "])" or the first bracket of
        ' "]]". "[A][B]" gives "[A]" and "[B]" on two lines, and "[A]]" stays "[A]]". The
        ' placeholder runs of "^" and "~" must not occur in the input, or they too become
        ' brackets.
        retStr = selLst.Replace("])", "^^^^^^") _
.Replace("]]", "~~~~~~]") _
.Replace("]", "]" & CRLF) _
.Replace("~~~~~~", "]") _
.Replace("^^^^^^", "])")
        ' The last "]" also gained a CRLF, which is removed here.
        If retStr.EndsWith(CRLF) Then retStr = retStr.Substring(0, retStr.Length - 2)

        Return retStr
    End Function

    ''' <summary>
    ''' Splits a pipe-delimited list of conditions into a demographic Where and a screening Where,
    ''' skipping element 0 before the first pipe. Pieces naming the screenings abbreviation go to
    ''' scr, and also to dem when inclScrns is set; a screening School_No condition is copied to dem
    ''' with the Students abbreviation. Pieces are concatenated as they stand, so each must carry
    ''' its own " And ".
    ''' </summary>
    Public Sub SplitSQLClause(SQL As String,
                              ByRef dem As String, ByRef scr As String,
                  Optional inclScrns As Boolean = False)
        Dim strSQL As String
        Dim ar() As String
        Dim Idx As Integer

        Dim clmn As String = Table_Abbr("Screenings") & "."

        dem = "Where "
        scr = "Where "

        strSQL = SQL.Trim
        ' Blank input leaves both clauses as "Where ".
        If strSQL.Length > 0 Then
            ar = strSQL.Split("|"c)
            For Idx = 1 To ar.GetUpperBound(0)
                strSQL = ar(Idx)
                If strSQL.Contains(clmn) Then
                    scr = scr & strSQL
                    If strSQL.ToUpper.Contains(".SCHOOL_NO") Then
                        dem &= strSQL.Replace(clmn & "School", Table_Abbr("Students") & ".School")
                    ElseIf inclScrns Then
                        dem = dem & strSQL
                    End If
                Else
                    dem = dem & strSQL
                End If
            Next
            dem = dem.Trim
            ' Each clause is left ready for one more condition: a bare "Where" becomes "Where ",
            ' text ending in " And" gets a space, and anything else gets " And ". For example,
            ' "Where X.Grade = 5 And " ends as "Where X.Grade = 5 And ".
            If dem = "Where" Then dem = "Where " Else If dem.EndsWith(" And") Then dem &= " " Else dem &= " And "
            scr = scr.Trim
            If scr = "Where" Then scr = "Where " Else If scr.EndsWith(" And") Then scr &= " " Else scr &= " And "
        End If
    End Sub
#Region " NA Report Data subs "
    ''' <summary>
    ''' The Where clause wins over the stored statement, and when it is used, sqlStmt is cleared.
    ''' </summary>
    Public Function SQL_Stmt_Get(ByRef rpt As GenericReport) As String
        Dim sqlStmt As String = ""

        If rpt.sqlClause_Where.Trim.Length > 0 Then
            sqlStmt = rpt.sqlClause_Where.Trim
            rpt.sqlStmt = ""
        Else
            sqlStmt = rpt.sqlStmt.Trim
        End If

        Return sqlStmt
    End Function

    ''' <summary>
    ''' Storing a statement clears the Where clause, so a later SQL_Stmt_Get returns this text.
    ''' </summary>
    Public Sub SQL_Stmt_Set(ByRef rpt As GenericReport, stmt As String)
        rpt.sqlClause_Where = ""
        rpt.sqlStmt = stmt.Trim
    End Sub
#End Region

    ''' <summary>
    ''' Strips a medication or procedure label from note text. Leading bracketed groups are set
    ''' aside and put back in front; then an optional ";" is removed, and text starting with one of
    ''' the listed labels loses the label and its parenthesized part. When FindClosingParen returns
    ''' each closer's index, "[A][B]; PRN MED (dose) calm" becomes "[A][B]calm". For labels ending
    ''' in "-", only the parenthesized part goes: "DAILY MED- X (info) rest" becomes "DAILY MED- X
    ''' rest".
    ''' </summary>
    Public Function StripPgmText(txt As String) As String
        Dim txtFull As String = txt
        Dim txt1 As String = String.Empty
        Dim ndx1 As Integer
        Dim pgmNames As List(Of String)
        Dim pName As String

        pgmNames = New List(Of String)
        pgmNames.Add("PRN MED")
        pgmNames.Add("PRN PROC")
        pgmNames.Add("DAILY MED-")
        pgmNames.Add("DAILY MED -")
        pgmNames.Add("DAILY MED")
        pgmNames.Add("DAILY PROC-")
        pgmNames.Add("DAILY PROC -")
        pgmNames.Add("DAILY PROC")
        pgmNames.Add("MISSED MED")
        pgmNames.Add("MISSED PROC")
        pgmNames.Add("MED GIVEN")
        ' List order matters: "DAILY MED-" is tested before "DAILY MED", and text starting with a
        ' dash falls to this last entry.
        pgmNames.Add("-")

        txt = txt.Trim

        While txt.StartsWith("[")
            ndx1 = FindClosingParen(txt, 0, "", "[]")
            If ndx1 = -1 Then Exit While
            txt1 &= txt.Substring(0, ndx1 + 1)
            ' Text made only of bracketed groups is returned exactly as passed in.
            If txt.Length > ndx1 + 1 Then txt = txt.Substring(ndx1 + 1) Else Return txtFull
        End While

        txt = txt.Trim
        If txt.StartsWith(";") Then If txt.Length > 1 Then txt = txt.Substring(1).Trim Else txt = ""

        txtFull = txt
        ' Labels are matched on an uppercased copy, while the cut is made on txtFull, so the kept
        ' text keeps its case.
        txt = txt.ToUpper
        For Each pName In pgmNames
            If txt.StartsWith(pName) Then
                ndx1 = txt.IndexOf("("c)
                If -1 < ndx1 Then
                    Dim strtPos As Integer = 0
                    If pName.EndsWith("-") Then strtPos = ndx1
                    ndx1 = FindClosingParen(txt, ndx1)
                    ' Without a closing parenthesis, everything after the kept prefix is dropped.
                    If ndx1 = -1 Then ndx1 = txt.Length - 1
                    txtFull = txtFull.Substring(0, strtPos) & (txtFull & " ").Substring(ndx1 + 1).Trim
                End If
                Exit For
            End If
        Next

        ' A ";" left at the front after the label is removed too.
        If txtFull.StartsWith(";") Then If txtFull.Length > 1 Then txtFull = txtFull.Substring(1).Trim Else txtFull = ""
        Return txt1 & txtFull
    End Function
End Module
