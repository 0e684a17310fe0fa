' Fills and filters the report list, stores report screenshots, and turns the user's field
' selections into sort rules, extra criteria, display text and supplementary WHERE clauses for the
' Admin window. LoadReportsLB keeps per-window static state, so the access list is read from
' UserAccess only on the first call. Build_Aux_WhereClauses reads rpt_SelFlds, the student list
' and the school settings, and may add "Students" to the report's TableList. Its clauses are
' joined as "|clause And |clause" for the caller to split. Under Option Compare Text, "=" string
' tests ignore case, but Contains, StartsWith, EndsWith and IndexOf do not.
Option Compare Text

#Region "Imports statements"
Imports System.Collections.ObjectModel
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports DorvaLor

#End Region

Partial Public Class Admin
    Inherits System.Windows.Window

#Region "Class-level declarations"



#End Region

#Region "Reports listbox and report selection fxns"

    ''' <summary>
    ''' Each entry in col has the form "number&gt;display text", for example "12&gt; Visit details",
    ''' which gives report 12 shown as "Visit details". An entry with no "&gt;" gets report number 0
    ''' and shows the whole string. Entries with empty text or a negative number are skipped.
    ''' </summary>
    Private Sub LoadReportsLB(ByRef col As Collection(Of String))

        Dim i As Integer
        Dim dx As Integer
        Dim sDisp As String
        Dim rptNo As Integer

        ' Static locals in an instance method persist for the life of this window, so the access
        ' list is parsed once and reused on later reloads.
        Static restrictedAccess As Boolean
        Static beenHere As Boolean
        Static arrList As List(Of String) = Nothing

        If Not beenHere Then
            If uiTrace Then Share_Rpts.Put2LogFile("Admin.LoadReportsLB: Entering, initializing")
            beenHere = True
            arrList = New List(Of String)
            sDisp = UserAccess.AccessLevel
            ' Words from index 5 onward of the space-separated access level are taken as report
            ' names the user may see.
            Dim words As String() = sDisp.Split(CChar(" "))
            For i = 5 To words.Length - 1
                arrList.Add(words(i))
            Next
            ' Set to True when no names follow; the name filter below is then bypassed and every
            ' listed report is shown.
            restrictedAccess = arrList.Count = 0
        Else
            If uiTrace Then Share_Rpts.Put2LogFile("Admin.LoadReportsLB: Entering, been here already")
        End If

        lst_Reports.Items.Clear()
        For i = 0 To col.Count - 1
            sDisp = col.Item(i)
            dx = sDisp.IndexOf(CChar(">"))
            If dx = -1 Then
                rptNo = 0
            Else
                rptNo = SharedFns.ParseInt(sDisp.Substring(0, dx))
                ' A ">" at the very end leaves no display text, so the entry is dropped by the
                ' length test below.
                If dx < sDisp.Length - 1 Then
                    sDisp = sDisp.Substring(dx + 1).Trim()
                Else
                    sDisp = ""
                End If
            End If

            If sDisp.Length > 0 AndAlso rptNo >= 0 Then
                ' arrList.Contains uses ordinary case-sensitive equality, so the names must match
                ' ReportName exactly.
                If restrictedAccess OrElse arrList.Contains(Open_IRpts.Get_Rpt(rptNo).ReportName) Then
                    CntrlHelpers.Add_lst_Item(lst_Reports, sDisp, rptNo)
                End If
            End If
        Next

    End Sub

    ''' <summary>
    ''' An empty image deletes the stored screenshot file for the report instead of writing an empty
    ''' file. Returns True on success. On an exception it returns False, unless the error handler
    ''' asks for a rethrow through the class-level rethrow flag.
    ''' </summary>
    Private Function SaveRptScrn(rptName As String, ByRef rptImg As String) As Boolean

        Try
            rptName = uiAppPath_data & "Reports\RptScrnShot_" & rptName & ".rtf"
            If rptImg.Length = 0 Then
                SharedFns.Kill_Rpt(rptName, False)
            Else
                Call WriteFile(rptName, rptImg)
            End If
            Return True
        Catch ex As Exception
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Err_MayTry, 235536, "Error saving report screenshots to file.", ex, "No remedy is available.", "Admin:SaveRptScrn")
            If rethrow Then Throw
        End Try

        Return False

    End Function

#End Region

#Region "Tree nodes fxns"

    ''' <summary>
    ''' Only top-level tree items are visited, and each must be a TreeViewItem or the cast throws.
    ''' "Students (Demographics)" is always expanded. Immunization, Screening and Visit open only
    ''' for report types 4, 5 and 1; everything else is collapsed.
    ''' </summary>
    Public Sub SetNodeExpansion(rptType As Integer)
        Dim tvi As TreeViewItem = Nothing
        Dim sDisp As String

        For j = 0 To tv_SelFlds.Items.Count - 1
            tvi = CType(tv_SelFlds.Items.Item(j), TreeViewItem)
            sDisp = tvi.Header.ToString.Trim
            If sDisp = "Students (Demographics)" Then
                tvi.IsExpanded = True
            ElseIf sDisp = "Immunization" AndAlso rptType = 4 Then
                tvi.IsExpanded = True
            ElseIf sDisp = "Screening" AndAlso rptType = 5 Then
                tvi.IsExpanded = True
            ElseIf sDisp = "Visit" AndAlso rptType = 1 Then
                tvi.IsExpanded = True
            Else
                tvi.IsExpanded = False
            End If
        Next

    End Sub

#End Region

    ''' <summary>
    ''' For each sorted medication or immunization key, adds a name column that takes over the key's
    ''' sort position, so results sort by readable name rather than by code. The key's own SortOrder
    ''' is zeroed to avoid sorting twice.
    ''' </summary>
    Private Sub AddSupCriteria()

        Dim ap As sqlItem

        ' The For bound is evaluated once, so items appended inside the loop are not revisited.
        For rw = 0 To rpt_SelFlds.Count - 1
            ap = rpt_SelFlds.Item(rw)
            If ap.ColumnName.ToUpper = "MED_KEY" Then
                If ap.SortOrder > 0 Then
                    Dim sql2 As New sqlItem(-1)
                    sql2.TableName = "MedsList"
                    sql2.ColumnName = "Med_Code"
                    sql2.Comparators = ap.Comparators
                    sql2.DataLength = 50
                    sql2.DataType = sqlItem.sqlItemDataType.String
                    sql2.DisplayText = "Medication name"
                    sql2.Level = 1
                    sql2.SortDirection = ap.SortDirection
                    sql2.SortOrder = ap.SortOrder
                    sql2.Type = sqlItem.sqlItemType.Criterion
                    ap.SortOrder = 0
                    ' The new item's key is one above the current highest, which keeps keys unique
                    ' as items are added.
                    sql2.UniqKey = rpt_SelFlds.Get_Highest_KeyNo() + 1
                    rpt_SelFlds.Add(sql2)
                End If
            ElseIf ap.ColumnName.ToUpper = "IMMUNIZ_CODE" AndAlso ap.SortOrder > 0 Then
                Dim sql2 As New sqlItem(-1)
                sql2.TableName = "State_Immunizations"
                sql2.ColumnName = "Immuniz_Name"
                sql2.Comparators = ap.Comparators
                sql2.DataLength = 20
                sql2.DataType = sqlItem.sqlItemDataType.String
                sql2.DisplayText = "Vaccine name"
                sql2.Level = 1
                sql2.SortDirection = ap.SortDirection
                sql2.SortOrder = ap.SortOrder
                sql2.Type = sqlItem.sqlItemType.Criterion
                ap.SortOrder = 0
                sql2.UniqKey = rpt_SelFlds.Get_Highest_KeyNo() + 1
                rpt_SelFlds.Add(sql2)
            End If
            ap = Nothing
        Next

    End Sub

    ''' <summary>
    ''' The result depends on the report type, then on the report name, table and column. The final
    ''' AND means a report whose AllowedSorts is None never allows sorting, whatever the table.
    ''' </summary>
    Private Function allowSort(rptNo As Integer, tblName As String, colName As String) As Boolean

        Dim ans As Boolean = False
        Dim rptdat As GenericReport = Open_IRpts.Get_Rpt(rptNo)

        Select Case rptdat.ReportType

            Case INAReport.INARptType.Operations
                If rptdat.ReportName.ToUpper = "ADMINTASKS" Then
                    If tblName = "Visit_Log" Then ans = True
                ElseIf rptdat.ReportName.ToUpper = "TEACHERS" OrElse rptdat.ReportName.ToUpper = "VISIT_TCHRSUMRY" Then
                    If tblName = "Teachers" OrElse tblName = "Schools" Then ans = True
                ElseIf rptdat.ReportName.ToUpper = "RPTCRIT" Then
                    ans = True
                End If

            Case INAReport.INARptType.Visits
                If tblName = "Students" OrElse tblName = "Visit_Log" Then ans = True

            Case INAReport.INARptType.Diagnoses
                ans = tblName = "Students"

            Case INAReport.INARptType.Immunizations
                If tblName = "Students" OrElse tblName = "Immunizations" OrElse tblName = "State_Immunizations" Then ans = True

            Case INAReport.INARptType.Screenings
                ' StartsWith and EndsWith are case-sensitive here even under Option Compare Text.
                If rptdat.ReportName.StartsWith("BMIRange") Then
                    ans = tblName = "Screenings" OrElse tblName = "Students"
                ElseIf rptdat.ReportName.StartsWith("BMISumry") Then
                    ans = False
                ElseIf tblName = "Students" Then
                    ans = True
                ElseIf tblName = "Screenings" Then
                    ' For reports whose name ends in "Last", only the type, date and measure
                    ' columns of Screenings are sortable.
                    If rptdat.ReportName.EndsWith("Last") Then
                        If colName = "Screening_Type" OrElse colName = "Screening_Date" OrElse colName = "Screening_Measure" Then ans = True
                    Else
                        ans = True
                    End If
                End If

            Case INAReport.INARptType.Students
                ans = tblName = "Students"

        End Select

        Return ans AndAlso rptdat.AllowedSorts <> INAReport.INASrtOrder.None

    End Function

    ''' <summary>
    ''' Returns "Failed" after showing a message when "selected students" is checked but none are
    ''' selected, so callers must test for that value before using the result.
    ''' </summary>
    Private Function Build_Aux_WhereClauses(ByRef rptdat As GenericReport, forTchrs As Boolean) As String

        ' Now add in clauses to get selected students and exclude test students
        Dim auxWhere As String = ""
        Dim temp As String
        Dim schlFltr As String

        If chk_StudList.IsChecked.GetValueOrDefault Then
            If lst_Students.SelectedItems.Count = 0 Then
                If lst_Students.Items.Count = 0 Then
                    temp = "To run a report of selected students, you must click the 'Retrieve'" & CRLF
                    temp &= "button on the 'Group Changes' tab, then select the students for" & CRLF
                    temp &= "whom you want to generate the report."
                Else
                    temp = "Please select the students on the 'Group Changes' tab for whom you want a report."
                End If
                SharedFns.ShowMsg(temp, "No Students Selected")
                Return "Failed"
            End If
            If auxWhere.Length > 0 Then auxWhere &= " And "
            auxWhere &= "|" & GetStudentKeys(Table_Abbr(rptdat.MainTable))
        End If

        ' Admin visits are hidden only when the user has not already put a Visit_Type criterion on
        ' the report.
        If rpt_SelFlds.Find_Index("Visit_Log", "Visit_Type") = -1 Then
            If rptdat.TableList.Contains("Visit_Log") AndAlso Not rptdat.ReportName = "NurseStats" AndAlso Not rptdat.ReportName = "NurseStats1" AndAlso Not rptdat.ReportName = "AdminTasks" Then
                ' And binds tighter than OrElse, so non-administrators always get the filter, and
                ' administrators get it on every report but the four visit reports.
                If NA_Globals.IsAdministrator = False OrElse rptdat.ReportName <> "Visit_Dtl" AndAlso rptdat.ReportName <> "Visit_Sumry" AndAlso rptdat.ReportName <> "Visit_Hist" AndAlso rptdat.ReportName <> "Visit_Mid" Then
                    temp = Table_Abbr("Visit_Log") & ".Visit_Type <> 'Admin'"
                    schlFltr = allSchls.SQL_WhichSchool(Table_Abbr("Visit_Log") & ".")
                    ' A filter without " > 0" names specific schools. In that case it is negated
                    ' and retargeted at Student_Key, excluding records whose Student_Key holds one
                    ' of those school numbers.
                    If Not schlFltr.Contains(" > 0") Then
                        temp = temp & " And (Not " & schlFltr & ")"
                        temp = temp.Replace("School_No", "Student_Key")
                    End If
                    If auxWhere.Length > 0 Then auxWhere &= " And "
                    auxWhere &= "|" & temp
                End If
            End If
        End If

        If rptdat.ReportName = "AdminTasks" Then
            ' WhichSchool is switched to "Current" only while the filter is built, then restored,
            ' so the global setting is unchanged afterwards.
            Dim savedSetting = NA_Globals.WhichSchool
            NA_Globals.WhichSchool = "Current"
            Dim wrkstr = Table_Abbr("Visit_Log")
            temp = wrkstr & ".Visit_Type = 'Admin' And "
            schlFltr = allSchls.SQL_WhichSchool(wrkstr & ".")
            temp &= schlFltr.Replace("School_No", "Student_Key")
            NA_Globals.WhichSchool = savedSetting
            If auxWhere.Length > 0 Then auxWhere &= " And "
            auxWhere &= "|" & temp
        ElseIf rptdat.ReportName = "Teachers" Then
            temp = allSchls.SQL_WhichSchool(Table_Abbr("Teachers") & ".")
            If auxWhere.Length > 0 Then auxWhere &= " And "
            auxWhere &= "|" & temp
        ElseIf rptdat.ReportName = "SQL_Logins" Then
        Else
            Dim wht = ""
            If forTchrs Then
                If -1 = rpt_SelFlds.Find_Index("Teachers", "School_No") Then
                    wht = Table_Abbr("Teachers") & ".School_No > 0"
                End If
            Else
                Dim wrk = False
                Dim whatTble = ""
                ' The school filter targets Visit_Log for visit reports and for the two count
                ' reports. Screening reports use Screenings only when the specific-school box is
                ' checked; otherwise they use Students.
                If rptdat.ReportName = "CntsList" OrElse rptdat.ReportName = "CntsVisits" OrElse clsRptList.Get_RptByName(rptdat.ReportName).ReportType = INAReport.INARptType.Visits Then
                    whatTble = "Visit_Log"
                ElseIf clsRptList.Get_RptByName(rptdat.ReportName).ReportType = INAReport.INARptType.Screenings Then
                    If chk_ScrnUseSpecSchl.IsChecked.GetValueOrDefault Then
                        whatTble = "Screenings"
                    Else
                        whatTble = "Students"
                    End If
                Else
                    whatTble = "Students"
                End If
                Dim AddedSchoolSelection = rpt_SelFlds.Find_Index("Students", "School_No")
                ' Without a non-empty Students.School_No criterion, the global school selection is
                ' used, and wrk records whether school 999 is among the selected schools.
                If AddedSchoolSelection = -1 OrElse rpt_SelFlds.Item(AddedSchoolSelection).DataSelected.Trim.Length = 0 Then
                    wht = allSchls.SQL_WhichSchool(Table_Abbr(whatTble) & ".")
                    wrk = allSchls.Contains(999)
                ElseIf whatTble <> "Students" AndAlso rpt_SelFlds.Find_Index(whatTble, "School_No") = -1 Then
                    wht = Table_Abbr(whatTble) & ".School_No IN("
                    schlFltr = rpt_SelFlds.Item(AddedSchoolSelection).DataSelected
                    Dim indx = schlFltr.IndexOf("["c)
                    While indx > -1
                        wht &= First_Word((schlFltr & " ").Substring(indx + 1)) & ", "
                        indx = schlFltr.IndexOf("["c, indx + 1)
                    End While
                    ' If no "[" was found, the list stays empty and the clause falls back to any
                    ' school greater than zero.
                    If wht.EndsWith(", ") Then
                        wht = wht.Substring(0, wht.Length - 2) & ")"
                        ' This is a substring test, so any listed number containing "999" sets the
                        ' flag.
                        wrk = wht.Contains("999")
                    Else
                        wht = Table_Abbr(whatTble) & ".School_No > 0"
                    End If
                End If

                If wrk Then
                    If wht.Length > 0 Then wht &= " And"
                    wht &= " " & Table_Abbr("Students") & ".Student_Key <> 99900000"
                End If
            End If

            If wht.Length > 0 Then
                ' The clause may refer to the Students abbreviation, so that table is added to the
                ' report's table list.
                If Not rptdat.TableList.Contains("Students") Then
                    rptdat.TableList.Add("Students")
                End If
                Dim visitSchlRpts = " Visit_Dtl Visit_Hist Visit_Mid Visit_Sumry Asthma BloodPress Diabetes PulseOx Visit_TchrSumry NurseStats NurseStats1"
                ' visitSchlRpts begins with a space, and Contains is a case-sensitive substring
                ' test on it. For these reports the clause is widened with OR, so visits logged at
                ' an active school also match, even when the student's own school does not.
                If visitSchlRpts.Contains(rptdat.ReportName) AndAlso wht.StartsWith(Table_Abbr("Visit_Log")) = False Then
                    wht = "(" & wht & " Or " & Table_Abbr("Visit_Log") & ".School_No IN(" & allSchls.ListofActiveSchools & "))"
                    If String.Compare(rptdat.ReportName, "Visit_TchrSumry", StringComparison.InvariantCultureIgnoreCase) = 0 Then
                        ' The teacher summary matches the teacher's school rather than the
                        ' student's.
                        wht = wht.Replace(Table_Abbr("Students") & ".School_No", Table_Abbr("Teachers") & ".School_No")
                    End If
                ElseIf String.Compare(rptdat.ReportName, "NurseStats", StringComparison.InvariantCultureIgnoreCase) = 0 OrElse String.Compare(rptdat.ReportName, "NurseStats1", StringComparison.InvariantCultureIgnoreCase) = 0 Then
                    ' The NurseStats reports widen on Visit_Log.Student_Key rather than School_No.
                    wht = "(" & wht & " Or " & Table_Abbr("Visit_Log") & ".Student_Key IN(" & allSchls.ListofActiveSchools & "))"
                ElseIf String.Compare(rptdat.ReportName, "CntsVisits", StringComparison.InvariantCultureIgnoreCase) = 0 Then
                    If NA_Globals.IsAdministrator Then
                        Dim indx = wht.Contains("> 0")
                    End If
                End If
                If auxWhere.Length > 0 Then auxWhere &= " And "
                auxWhere &= "|" & wht
            End If
        End If

        ' The clause from Where_Minimal, when there is one, is always appended last.
        Dim nursWhere = Where_Minimal(rptdat, forTchrs)
        If nursWhere.Length > 0 Then
            If auxWhere.Length > 0 Then auxWhere &= " And "
            auxWhere &= "|" & nursWhere
        End If

        Return auxWhere

    End Function

    ''' <summary>
    ''' The item is changed as well as read: date values lose the leading or trailing dash that
    ''' encoded a range, and "Exists" becomes "Has any date". Other data types show their value
    ''' only, apart from the Reverse and Restrict prefixes.
    ''' </summary>
    Private Function Build_SelDisplay(ByRef sqlItm As sqlItem) As String

        ' builds display for column on form from selection values
        Dim sDisp = ""   ' Return value

        If sqlItm.DataType = sqlItem.sqlItemDataType.noType Then Return ""

        If sqlItm.Comparators.StartsWith("^") Then
            sDisp = "Sort only"
        ElseIf sqlItm.DataType = sqlItem.sqlItemDataType.DateType Then
            ' Appending a space before Substring(0, 1) keeps an empty Comparators from throwing.
            If sqlItm.DataSelected.Trim().StartsWith("-") OrElse (sqlItm.Comparators & " ").Substring(0, 1) = "<" Then
                ' A value that is only "-" gets no "on/before " prefix.
                If sqlItm.DataSelected.Trim = "-" = False Then sDisp = "on/before "
                If sqlItm.DataSelected.Trim().StartsWith("-") Then
                    If Not sqlItm.Comparators.StartsWith("-") Then
                        ' A leading dash is removed unless the comparator itself starts with "-",
                        ' for example "-01/05/2020" becomes "01/05/2020".
                        sqlItm.DataSelected = (sqlItm.DataSelected.Trim & " ").Substring(1).Trim
                    End If
                End If
            ElseIf sqlItm.DataSelected.Trim().EndsWith("-") OrElse (sqlItm.Comparators & " ").Substring(0, 1) = ">" Then
                sDisp = "on/after "
                If sqlItm.DataSelected.Trim().EndsWith("-") Then
                    ' Prefixing a space and keeping the trimmed length drops the final character.
                    ' For example, "01/05/2020-" becomes "01/05/2020", giving "on/after
                    ' 01/05/2020".
                    sqlItm.DataSelected = (" " & sqlItm.DataSelected.Trim).Substring(0, sqlItm.DataSelected.Trim.Length).Trim
                End If
            ElseIf (sqlItm.Comparators & " ").Substring(0, 1) = "-" Then
                If sqlItm.DataSelected.Contains("-") = False Then
                    sDisp = "on/after "
                End If
            ElseIf sqlItm.DataSelected.Trim = "Exists" Then
                sqlItm.DataSelected = "Has any date"
            End If
            ' "[Not] " is added before ">", so an item with both flags shows ">[Not] on/before
            ' ...".
            If sqlItm.Reverse Then sDisp = "[Not] " & sDisp
            If sqlItm.Restrict Then sDisp = ">" & sDisp
            sDisp = sDisp & sqlItm.DataSelected
        Else
            If sqlItm.Reverse Then sDisp = "[Not] " & sDisp
            If sqlItm.Restrict Then sDisp = ">" & sDisp
            sDisp = sDisp & sqlItm.DataSelected
        End If

        Return sDisp

    End Function


End Class
