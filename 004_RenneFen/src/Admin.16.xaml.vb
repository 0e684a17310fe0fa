' Drives the report-selection panel of the Admin window. For a chosen field (a DorvaLor.sqlItem),
' Set_SelectedItem finds it in rpt_SelFlds, or adds it there and adds a matching display row to
' disp_FldsList, then selects that row in lv_FldsList. set_Operation fills cbo_FldOperation with
' the comparisons valid for the field's data type. Set_RptStepNo reads the numeric tag of the
' chosen operation to decide which step badges to show. Update_FldValues and Update_Sorts write
' user edits back into the stored items, and Validate_SelectionText checks typed values. Option
' Compare Text makes string comparisons with = and Select Case case-insensitive, but String
' methods such as Contains and IndexOf are not affected.
Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.CntrlHelpers

Partial Public Class Admin
Inherits System.Windows.Window



    ''' <summary>
    ''' Rebuilds cbo_FldOperation from the comparator characters in sqlItm.Comparators. Each allowed
    ''' character gets a caption chosen by data type and a numeric tag j, and any comparator without
    ''' a caption for this data type is deleted from sqlItm.Comparators. ByRef lets the
    ''' Students/Student_Key failure path hand a blank item back to the caller.
    ''' </summary>
    Private Sub set_Operation _
   (ByRef sqlItm As DorvaLor.sqlItem)

        '------------
        ' Called from Set_SelectedItem.
        '------------
        Dim i As Integer
        Dim itm As String
        Dim txt As String
        Dim j As Integer
        ' The list is walked in this fixed order, so combo entries always appear in this order,
        ' whatever order the characters have in sqlItm.Comparators.
        Dim comps As String = "=<>-%[{:^"
        ' Stays -1 unless the comparator that comes first in sqlItm.Comparators produces an entry.
        ' Example: a text field with Comparators "%=" gives "Has the exact text" (tag 0) at index
        ' 0 and "Contains the text" (tag 5) at index 1. IndexOf("%") is 0, so sel becomes 1.
        Dim sel As Integer = -1

        '-------- Set drop - down to appropriate type of comparators for the passed dataType.-------------
        cbo_FldOperation.Items.Clear()
        For i = 0 To comps.Length - 1
            itm = comps.Substring(i, 1)
            If sqlItm.Comparators.Contains(itm) Then
                txt = ""
                j = -1
                Select Case itm
                    Case "="   'equals
                        j = 0
                        Select Case sqlItm.DataType
                            Case DorvaLor.sqlItem.sqlItemDataType.boolean
                                txt = "Is set to"
                            Case DorvaLor.sqlItem.sqlItemDataType.date_
                                txt = "Has the date"
                            Case DorvaLor.sqlItem.sqlItemDataType.numeric
                                txt = "Has the value"
                            Case DorvaLor.sqlItem.sqlItemDataType.text
                                txt = "Has the exact text"
                            Case DorvaLor.sqlItem.sqlItemDataType.stringList,
                                DorvaLor.sqlItem.sqlItemDataType.stringList2
                                txt = "Has the exact text"
                            Case DorvaLor.sqlItem.sqlItemDataType.time
                                txt = "Has the time"
                            ' An empty caption here, as in the other Case Else branches, makes the
                            ' comparator get stripped after the Select.
                            Case Else
                        End Select
                    Case "<"   'less than or equal
                        j = 2
                        Select Case sqlItm.DataType
                            Case DorvaLor.sqlItem.sqlItemDataType.date_
                                txt = "On or before this date"
                            Case DorvaLor.sqlItem.sqlItemDataType.numeric
                                txt = "Smaller than or equal to the value"
                            Case DorvaLor.sqlItem.sqlItemDataType.text
                                txt = "In the alphabet on or before"
                            Case DorvaLor.sqlItem.sqlItemDataType.time
                                txt = "At or before this time"
                            Case Else
                        End Select
                    Case ">"   'greater than or equal
                        j = 3
                        Select Case sqlItm.DataType
                            Case DorvaLor.sqlItem.sqlItemDataType.date_
                                txt = "On or after this date"
                                ' For dates, two extra entries tagged 13 and 14 go in ahead of the
                                ' main entry. A date field whose Comparators start with ">"
                                ' therefore lists them at indexes 0 and 1, and sel becomes 2.
                                cbo_FldOperation.Add_cbo_Item(
                                    "This school year", 13)
                                cbo_FldOperation.Add_cbo_Item(
                                    "Last school year", 14)
                            Case DorvaLor.sqlItem.sqlItemDataType.numeric
                                txt = "Greater than or equal to the value"
                            Case DorvaLor.sqlItem.sqlItemDataType.text
                                txt = "In the alphabet on or after"
                            Case DorvaLor.sqlItem.sqlItemDataType.time
                                txt = "At or after this time"
                            Case Else
                        End Select
                    Case "-"   'between
                        j = 4
                        Select Case sqlItm.DataType
                            Case DorvaLor.sqlItem.sqlItemDataType.date_
                                txt = "Between dates"
                            Case DorvaLor.sqlItem.sqlItemDataType.numeric
                                txt = "Between values"
                            Case DorvaLor.sqlItem.sqlItemDataType.text
                                txt = "Alphabetically between strings"
                            Case DorvaLor.sqlItem.sqlItemDataType.time
                                txt = "Between times"
                            Case Else
                        End Select
                    Case "%"   'Containing
                        j = 5
                        Select Case sqlItm.DataType
                            Case DorvaLor.sqlItem.sqlItemDataType.text
                                txt = "Contains the text"
                            Case DorvaLor.sqlItem.sqlItemDataType.stringList,
                                DorvaLor.sqlItem.sqlItemDataType.stringList2
                                txt = "Contains the text"
                            Case Else
                        End Select
                    Case "["   'starts with
                        j = 6
                        Select Case sqlItm.DataType
                            Case DorvaLor.sqlItem.sqlItemDataType.text
                                txt = "Starts with the text"
                            Case Else
                        End Select
                    Case "{"   'containing one of
                        j = 7
                        Select Case sqlItm.DataType
                            Case DorvaLor.sqlItem.sqlItemDataType.stringList,
                                DorvaLor.sqlItem.sqlItemDataType.stringList2
                                txt = "Contains the items"
                            Case Else
                        End Select
                    Case ":"  'has any value
                        j = 8
                        Select Case sqlItm.DataType
                            ' lookup, lookup2 and dateTime are matched but given no caption, so
                            ' ":" is stripped for them just as for unlisted types.
                            Case DorvaLor.sqlItem.sqlItemDataType.lookup
                            Case DorvaLor.sqlItem.sqlItemDataType.lookup2
                            Case DorvaLor.sqlItem.sqlItemDataType.dateTime

                            Case DorvaLor.sqlItem.sqlItemDataType.date_
                                txt = "Has any date"
                            Case DorvaLor.sqlItem.sqlItemDataType.numeric
                                txt = "Has any value"
                            Case DorvaLor.sqlItem.sqlItemDataType.text
                                txt = "Has any text"
                            Case DorvaLor.sqlItem.sqlItemDataType.stringList,
                                DorvaLor.sqlItem.sqlItemDataType.stringList2
                                txt = "Has any text"
                            Case DorvaLor.sqlItem.sqlItemDataType.time
                                txt = "Has any time"
                            Case Else
                        End Select
                    ' Sort only is captioned for every data type, so "^" is never stripped.
                    Case "^"   'sort only
                        j = 9
                        txt = "Sort only"
                End Select

                ' Replace removes the comparator from the item itself, so later IndexOf checks in
                ' this loop see the shortened string. A comparator that is both first in
                ' Comparators and captionless leaves sel at -1.
                If txt.Length > 0 Then
                    cbo_FldOperation.Add_cbo_Item(txt, j)
                    If sqlItm.Comparators.IndexOf(itm) = 0 Then
                        sel = cbo_FldOperation.Items.Count - 1
                    End If
                Else
                    ' With an empty caption the comparator is not offered, and it is also dropped
                    ' from the item for good.
                    sqlItm.Comparators = sqlItm.Comparators.Replace(itm, "")
                End If
            End If
        Next
        '-------------------------------
        If sqlItm.Comparators.Length = 0 OrElse
                sqlItm.DataType = -1 Then
            txt_FldText0.Visibility = System.Windows.Visibility.Collapsed
            sp_Between.Visibility = System.Windows.Visibility.Collapsed
            sp_YandN.Visibility = System.Windows.Visibility.Collapsed
            lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
            lbl_FldName.Content = "Field name"
        Else
            ' Guard against a stale index. sel was taken from the item count at the moment of
            ' adding, so it should always be in range.
            If sel > -1 AndAlso sel < cbo_FldOperation.Items.Count Then
                'set initial selection of operation to first comparator listed in sqlitm.comparator
                cbo_FldOperation.SelectedIndex = sel
            Else
                ' No entry at all was produced. The only case handled is the student-key field;
                ' any other field is left with nothing selected.
                If cbo_FldOperation.Items.Count = 0 Then
                    If sqlItm.TableName = "Students" AndAlso
                        sqlItm.ColumnName = "Student_Key" Then
                        'In order to use this selection criterion, you must
                        'first Retrieve and select some students
                        'from the Group changes tab.

                        'This criterion may not be selected
                        'until that has been done.
                        Dim tmprec As New dispAuxRec
                        ' No students have been retrieved yet. After the warning, the field is
                        ' removed from both the display list and rpt_SelFlds. The caller's
                        ' variable is then replaced with a blank item, so callers must check for
                        ' Type -1 after this returns.
                        If lst_Students.Items.Count = 0 Then
                            SoundBeep()
                            txt = "In order to use this selection criterion, you must" & CRLF
                            txt &= "first Retrieve and (optionally) select " _
                   & "some students" & CRLF
                            txt &= "from the Group changes tab." & CRLF & CRLF
                            txt &= "This criterion may not be selected" & " until that has been done."
                            ShowMsg(txt, "Students Not Retrieved")
                            If Get_SelectionData(tmprec, sqlItm) Then
                                disp_FldsList.Remove(tmprec)
                                lv_FldsList.Items.Refresh()
                            End If
                            rpt_SelFlds.Remove(sqlItm)
                            sqlItm = New DorvaLor.sqlItem(-1)
                            Exit Sub
                        End If
                        'if any students were selected from this tab,
                        '  use them for selection.
                        'Otherwise, use all students.

                        txt = ""
                        ' DataSelected becomes a comma-space list of the Tag values of the
                        ' selected students, or of every listed student when none is selected.
                        ' Example: no selection and tags 12, 15 and 20 give "12, 15, 20".
                        If lst_Students.SelectedItems.Count = 0 Then
                            For i = 0 To lst_Students.Items.Count - 1
                                If txt.Length > 0 Then
                                    txt &= ", "
                                End If
                                txt &= CType(
                                lst_Students.Items(i),
                                ListBoxItem).Tag.ToString
                            Next
                        Else
                            For i = 0 To lst_Students.SelectedItems.Count - 1
                                If txt.Length > 0 Then
                                    txt &= ", "
                                End If
                                txt &= CType(
                                lst_Students.SelectedItems(i),
                                ListBoxItem).Tag.ToString
                            Next
                        End If

                        sqlItm.DataSelected = txt

                        ' The display row's second column is rebuilt from the new selection, and
                        ' the list is refreshed so the row shows it.
                        If Get_SelectionData(tmprec, sqlItm) Then
                            tmprec.Column2 = Build_SelDisplay(sqlItm)
                            lv_FldsList.Items.Refresh()
                            lv_FldsList.ScrollIntoView(tmprec)
                        End If
                        lv_Sort(lv_fldValues, "Put_Checks2Top")
                    End If
                Else
                    cbo_FldOperation.SelectedIndex = 0
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Highlights the step being worked on. The current step's badge is drawn 36 by 36 with
    ''' brush_Required, and the others 24 by 24 with brush_Acceptable. It reads the tag
    ''' set_Operation gave the chosen operation, so cbo_FldOperation must already be filled.
    ''' </summary>
    Private Sub Set_RptStepNo _
        (ByVal stepNo As Integer)
        Dim h As Integer
        Dim indx As Integer
        Dim itm As String
        Dim brsh As Brush

        '------------------------------------------
        ' Called when starting to create or edit report criteria
        ' and to indicate which step is currently being worked on.
        '   StepNo  1=report and or operator; 2=field; 3=second field
        '------------------------------------------
        indx = cbo_FldOperation.SelectedIndex
        If indx = -1 Then
            itm = ""
        Else
            ' The tag holds the j code that set_Operation passed to Add_cbo_Item, read back as a
            ' string.
            itm = CType(
                cbo_FldOperation.Items(indx),
                ComboBoxItem).Tag.ToString
        End If

        ' Tags 8 (has any value) and 9 (sort only) need no value, and neither does having no
        ' operation at all. In those cases a request for step 3 is lowered to step 2. Example:
        ' stepNo 3 with "Sort only" chosen enlarges badge 2 and hides badge 3.
        If stepNo > 2 Then
            If itm.Length = 0 OrElse
            itm = "8" OrElse
            itm = "9" Then
                stepNo = 2
            End If
        End If

        For i = 1 To 3
            If i = stepNo Then
                h = 36
                brsh = brush_Required
            Else
                h = 24
                brsh = brush_Acceptable
            End If
            Select Case i
                Case 1
                    lbl_RptSelStep1.Background = brsh
                    lbl_RptSelStep1.Height = h
                    lbl_RptSelStep1.Width = h
                Case 2
                    lbl_RptSelStep2.Background = brsh
                    lbl_RptSelStep2.Height = h
                    lbl_RptSelStep2.Width = h
                Case 3
                    ' Badge 3 is hidden under the same condition that lowered the step above, so a
                    ' hidden badge is never the highlighted one.
                    If itm.Length = 0 OrElse
                    itm = "8" OrElse
                    itm = "9" Then
                        lbl_RptSelStep3.Visibility = System.Windows.Visibility.Collapsed
                    Else
                        lbl_RptSelStep3.Visibility = System.Windows.Visibility.Visible
                    End If
                    lbl_RptSelStep3.Background = brsh
                    lbl_RptSelStep3.Height = h
                    lbl_RptSelStep3.Width = h
                Case Else
            End Select
        Next
    End Sub

    ''' <summary>
    ''' Returns the disp_FldsList index of the row for sqlItm, or -1 if there is none. An outer call
    ''' sets up the panel, and adds the field to rpt_SelFlds and disp_FldsList when it is missing,
    ''' then selects its row. A re-entrant call made while an outer call is still running skips all
    ''' of that and only searches for the row. Exceptions are swallowed, and i is returned as it
    ''' stood.
    ''' </summary>
    Private Function Set_SelectedItem _
        (ByRef sqlItm As DorvaLor.sqlItem,
        ByVal srchInLst As Boolean, ByVal isNew As Boolean _
        ) As Integer

        'set_SelectedItem sets the default paramaters corresponding to 
        '    the chosen new/found reportselection field.
        'When called from Admin, the sqlItm comes from one of three 
        '    sources. 
        '   1.The fields selected for the selected report.
        '   2.All remaining fields for each table associated with the report 
        '       (or,for large reports the key fields for the main table)
        '   3.For Subject Module, a field which appears in the report header 
        '       based on the unique key and orderby key embedded within the 
        '       clicked label's Tag attribute.

        Dim i As Integer = -1
        Dim itmRpts As Integer
        Dim i1 As Integer
        Dim allowSortOnly As Boolean
        Dim progCtrlOld As Boolean = prog_ctrl
        Dim selRpt As DorvaLor.GenericReport = Nothing
        Dim reportsProtected As Boolean
        ' Static locals persist across calls on this window. inSubs marks that an outer call is in
        ' progress and is cleared only by that outer call's Finally.
        Static inSubs As Boolean
        ' The column names, upper-case, that may put the field under report-specific Restrict
        ' handling. The list is built once, on first use. List.Contains is case-sensitive, which
        ' is why ColumnName is upper-cased before the lookup.
        Static set_SelectedItem_JustUpdated As List(Of String) = Nothing
        Dim skipRestChk As Boolean
        Dim itmIndx As Integer

        '--------------------------------
        ' Determine if the current report has SortNo/Sortdir keys that may be used.
        '   (also used to determine if grid .Column4 (sortdir) should be active.
        Try
            If inSubs Then
                skipRestChk = True
            Else
                skipRestChk = False
                inSubs = True
                If set_SelectedItem_JustUpdated Is Nothing Then
                    set_SelectedItem_JustUpdated = New List(Of String)
                    set_SelectedItem_JustUpdated.Add("IMMUNIZ_CODE")
                    set_SelectedItem_JustUpdated.Add("SCREENING_TYPE")
                    set_SelectedItem_JustUpdated.Add("MED_KEY")
                    set_SelectedItem_JustUpdated.Add("PROC_NO")
                    set_SelectedItem_JustUpdated.Add("ALERTTYPE")
                    set_SelectedItem_JustUpdated.Add("ALLERGY_NAME")
                    set_SelectedItem_JustUpdated.Add("ALERTALLERGY")
                    set_SelectedItem_JustUpdated.Add("CONTACT_TYPE")
                End If

                lbl_FldName.Content = sqlItm.DisplayText.Trim
                ' "~" in Comparators marks a field whose selection can be reversed. prog_ctrl is
                ' raised while the box is set and put back to its earlier value even if setting it
                ' fails.
                If sqlItm.Comparators.Contains("~") Then
                    chk_ReverseSel.Visibility = System.Windows.Visibility.Visible
                    Try
                        prog_ctrl = True
                        chk_ReverseSel.IsChecked = sqlItm.Reverse
                    Catch ex As Exception

                    Finally
                        prog_ctrl = progCtrlOld
                    End Try
                Else
                    chk_ReverseSel.Visibility = System.Windows.Visibility.Collapsed
                    chk_ReverseSel.IsChecked = False
                End If

                ' With no report selected, selRpt stays Nothing, so sort-only stays disabled and
                ' none of the protected checks below can succeed.
                itmRpts = lst_Reports.SelectedIndex
                If itmRpts > -1 Then
                    'identify information about the selected report
                    i1 = Get_lst_ItemKey(lst_Reports, itmRpts)
                    selRpt = Open_IRpts.Get_Rpt(i1)
                    ' A report with AllowedSorts other than None enables the matched row below.
                    allowSortOnly = (Not selRpt.AllowedSorts = INAReport.INASrtOrder.None)
                End If
                reportsProtected = False
                If set_SelectedItem_JustUpdated.Contains(sqlItm.ColumnName.ToUpper) Then
                    'this special processing will prevent un processing categories.
                    Select Case sqlItm.ColumnName.ToUpper
                        Case "IMMUNIZ_CODE"
                            If selRpt IsNot Nothing Then
                                ' String.Contains tests for a substring, so the report name counts
                                ' as listed if it occurs anywhere in this space-separated string.
                                ' Unlike the cases below, this one does not depend on
                                ' opt_RptFor_0.
                                reportsProtected = "IMMCOMPSTUDS IMMEXCEPTSEXEMPT IMMEXCEPTSNEXTDUE IMMNONCOMPSTUDS IMMNOTICEMULTI IMMSLABEL IMMSLAST IMMUNZ INCOMPRECS INCOMPCNTS".Contains(selRpt.ReportName.ToUpper)
                            End If

                        Case "MED_KEY"
                            If opt_RptFor_0.IsChecked Then
                                If selRpt IsNot Nothing Then
                                    selRpt = Open_IRpts.Get_Rpt(Get_lst_ItemKey(lst_Reports, lst_Reports.SelectedIndex))
                                    reportsProtected = "MEDSLSTYEAR MEDSLSTHIST".Contains(selRpt.ReportName.ToUpper)
                                End If
                            End If

                        Case "PROC_NO"
                            If opt_RptFor_0.IsChecked Then
                                If selRpt IsNot Nothing Then
                                    selRpt = Open_IRpts.Get_Rpt(Get_lst_ItemKey(lst_Reports, lst_Reports.SelectedIndex))
                                    reportsProtected = "PROCSLSTYEAR PROCSLSTHIST".Contains(selRpt.ReportName.ToUpper)
                                End If
                            End If

                        Case "ALERTTYPE", "ALLERGY_NAME", "ALERTALLERGY"
                            If opt_RptFor_0.IsChecked Then
                                If selRpt IsNot Nothing Then
                                    selRpt = Open_IRpts.Get_Rpt(Get_lst_ItemKey(lst_Reports, lst_Reports.SelectedIndex))
                                    reportsProtected = "AAI AASUMRY GENALERT".Contains(selRpt.ReportName.ToUpper)
                                End If
                            End If
                        ' SCREENING_TYPE and CONTACT_TYPE are in the list but fall through here,
                        ' so for them reportsProtected stays False.
                        Case Else
                    End Select
                End If

                Try
                    prog_ctrl = True
                    ' For a protected combination the Restrict checkbox is shown. When a new entry
                    ' copies a field already in rpt_SelFlds (same table and column), it gets the
                    ' opposite Restrict value. Example: the existing entry has Restrict True, so
                    ' the new one gets False and the box starts unchecked.
                    If reportsProtected Then
                        chk_ReportOnSelected.Visibility = System.Windows.Visibility.Visible
                        If isNew Then  'New report field to be searched for.
                            i = rpt_SelFlds.Find_Index(sqlItm.TableName, sqlItm.ColumnName)
                            If i > -1 Then
                                'reverse the restrict value for new entry to allow edit in grid.
                                sqlItm.Restrict = Not rpt_SelFlds(i).Restrict
                            End If
                            chk_ReportOnSelected.IsChecked = sqlItm.Restrict
                        Else
                            chk_ReportOnSelected.IsChecked = sqlItm.Restrict
                        End If
                    Else 'Not reportsProtected
                        chk_ReportOnSelected.Visibility = System.Windows.Visibility.Collapsed
                        chk_ReportOnSelected.IsChecked = False
                    End If
                    txt_FldText0.Visibility = System.Windows.Visibility.Collapsed
                    sp_Between.Visibility = System.Windows.Visibility.Collapsed
                    sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                    lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                Catch ex As Exception

                Finally
                    prog_ctrl = progCtrlOld
                End Try
                ' When srchInLst is False, i is set one past the end, so the item is always
                ' treated as new and appended without a search.
                If srchInLst Then
                    i = rpt_SelFlds.IndexOf(sqlItm)
                Else
                    i = rpt_SelFlds.Count
                End If

                If i < 0 OrElse i >= rpt_SelFlds.Count Then
                    'new field not found in list of report fields
                    '   so Add it (except when data item ^ indicating
                    '   a sort order.)
                    If sqlItm.Type = -1 Then
                        set_Operation(New DorvaLor.sqlItem(-1))
                    Else
                        ' A Comparators value of exactly "^&|" marks a sort field. It is numbered
                        ' one above the highest SortOrder already stored.
                        If sqlItm.Comparators = "^&|" Then
                            'sorts need an incrementing . SortOrder value.
                            sqlItm.SortOrder = rpt_SelFlds.Get_Highest_SortNo + 1
                        End If
                        rpt_SelFlds.Add(sqlItm)

                        i = disp_FldsList.Count
                        ' The new display row starts with Chr(249), which Update_Sorts reads as no
                        ' sort. It carries the item's UniqKey so the search below can match it.
                        disp_FldsList.Add(New dispAuxRec(
                                          Convert.ToChar(249), sqlItm.DisplayText.Trim,
                                          "", sqlItm.Index.ToString, sqlItm.UniqKey))
                    End If
                Else
                    ' The caller's variable is swapped for the stored instance, so later edits
                    ' change the entry already held in rpt_SelFlds.
                    sqlItm = rpt_SelFlds(i)
                End If
            End If

            'itmIndx is used to check if the selected sqlItm screen fields
            '     is already present in the selection listview. The displaytext
            '     is checked, but the data row being added carries extra info,
            '     so both the DisplayText and underlying disp_fldsList data line
            '     must be checked.
            itmIndx = -1
            i = -1
            ' A UniqKey match wins and ends the search. Failing that, a row with the same display
            ' text can match on its selection data: either both sides are empty, or Column2 ends
            ' with DataSelected and a leading ">" in Column2 agrees with Restrict. The loop keeps
            ' going after such a match, so the last matching row is the one remembered.
            For i1 = 0 To disp_FldsList.Count - 1
                With disp_FldsList(i1)
                    If .UniqKey = sqlItm.UniqKey Then
                        i = i1
                        Exit For
                    ElseIf .Column1 = sqlItm.DisplayText Then
                        If .Column2.Trim.Length = 0 AndAlso
                        sqlItm.DataSelected.Trim.Length = 0 Then
                            itmIndx = i1
                        ElseIf sqlItm.DataSelected.Trim.Length > 0 AndAlso
                            .Column2.EndsWith(sqlItm.DataSelected) AndAlso
                            sqlItm.Restrict = .Column2.StartsWith(">") Then
                            itmIndx = i1
                        End If
                    End If
                End With
            Next
            If i = -1 Then i = itmIndx

            ' Re-entrant calls end here with just the index, leaving the selection and row state
            ' as they were.
            If skipRestChk Then
                Return i
            End If
            ':::::::::::::::::::::::::::::::::
            If i > -1 Then
                ' The row is flagged selected, enabled only when the report allows sorting, and
                ' tagged with the item's Index.
                With disp_FldsList(i)
                    .IsEnabled = allowSortOnly
                    .IsSelected = True
                    .Tag = sqlItm.Index.ToString
                    ' If the list view does not yet show that many rows, its first row is selected
                    ' instead, while i still points to the new row. If setting the index does not
                    ' take effect, -1 is returned.
                    If i < lv_FldsList.Items.Count Then
                        lv_FldsList.SelectedIndex = i
                        If lv_FldsList.SelectedIndex > -1 Then
                            lv_FldsList.SelectedItem = disp_FldsList(i)
                        Else
                            i = -1
                        End If

                    ElseIf lv_FldsList.Items.Count > 0 Then
                        lv_FldsList.SelectedIndex = 0
                    End If
                End With
            End If
        Catch ex As Exception

        Finally
            ' Only the call that set inSubs clears it, so a nested call cannot reopen the full
            ' path for its outer caller.
            If Not skipRestChk Then
                inSubs = False
            End If
        End Try
        Return i
    End Function

    ''' <summary>
    ''' Appends a caption and its key, as a pair, for each custom yes/no option that is switched on,
    ''' taking the caption from the Global parameters. Example: with only options 2 and 4 on, the
    ''' list receives caption 2, "CustomYN_2", caption 4, "CustomYN_4", so readers must take the
    ''' entries two at a time.
    ''' </summary>
    Private Sub Set_YesNo_List(ByRef customs As List(Of String))

        If uiTrace Then
            Logit.LogMulti("Admin:Form_Load-Set yes/no list for report selections tab")
        End If
        Dim txt As String = ""

        If useYN1 = True Then
            txt = clsListParams.Value("Global", "CustomYN_1").Trim
            customs.Add(txt)
            customs.Add("CustomYN_1")
        End If
        If useYN2 = True Then
            txt = clsListParams.Value("Global", "CustomYN_2").Trim
            customs.Add(txt)
            customs.Add("CustomYN_2")
        End If
        If useYN3 = True Then
            txt = clsListParams.Value("Global", "CustomYN_3").Trim
            customs.Add(txt)
            customs.Add("CustomYN_3")
        End If
        If useYN4 = True Then
            txt = clsListParams.Value("Global", "CustomYN_4").Trim
            customs.Add(txt)
            customs.Add("CustomYN_4")
        End If
    End Sub
    ''' <summary>
    ''' Stores the reverse flag and the checked entries of lv_fldValues in the item that
    ''' Get_SelectionData returns for the current row, then rebuilds that row's text. If no item is
    ''' found, nothing is stored, but the list is still sorted with checked entries first.
    ''' </summary>
    Private Sub Update_FldValues()

        Dim tmprec As dispAuxRec = New dispAuxRec
        Dim sqlitm As New DorvaLor.sqlItem(-1)

        If Get_SelectionData(tmprec, sqlitm) Then
            sqlitm.Reverse = chk_ReverseSel.IsChecked
            sqlitm.DataSelected = Get_lv_ItemsChecked(lv_fldValues)
            tmprec.Column2 = Build_SelDisplay(sqlitm)
            lv_FldsList.Items.Refresh()
            lv_FldsList.ScrollIntoView(tmprec)
        End If
        lv_Sort(lv_fldValues, "Put_Checks2Top")
    End Sub

    ''' <summary>
    ''' Renumbers sort priority from the order of rows in the display list. Going top-down, each row
    ''' marked ascending or descending gets the next number starting at 1, and every other row gets
    ''' 0 and no direction. Example: marks ê, Chr(249), é give descending 1, then 0, then ascending
    ''' 2.
    ''' </summary>
    Private Sub Update_Sorts()
        Dim i As Integer = 0

        ''--------------------------------------------------
        ' Maintain report field sort orders when a sort field is affected.
        ' Called when a sort field is added, deleted, or the sort
        ' order (ascending/descending/None) changed.
        '
        ' All report field sort values for visible entries
        ' have preceded with the (0) display
        ' column chr(249) if no sort is to take place,
        ' 233 (é) for ascending,
        ' 234 (ê) for descending.
        '--------------------------------------------------
        Dim ord As Integer
        Dim Dir As String

        Dim sort_val As String
        For i2 As Integer = 0 To disp_FldsList.Count - 1
            sort_val = disp_FldsList(i2).Column0
            Select Case sort_val
                Case Convert.ToChar(233) '"é"
                    Dir = "ascending"
                    i += 1
                    ord = i
                Case Convert.ToChar(234) '"ê"
                    Dir = "descending"
                    i += 1
                    ord = i
                Case Convert.ToChar(249)
                    Dir = ""
                    ord = 0
                Case Else
                    Dir = ""
                    ord = 0
            End Select
            ' The fresh blank item is replaced at once by the lookup result. Type -1 means no
            ' stored item matches the row, and that row is left unchanged.
            Dim sqlItm As New DorvaLor.sqlItem(-1)
            sqlItm = FindInSelectionFields(disp_FldsList(i2))
            If sqlItm.Type <> -1 Then
                sqlItm.SortDirection = Dir
                sqlItm.SortOrder = ord
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns False only for a NUMBER, DATE or TIME entry that fails its check, after telling the
    ''' user. Blank input and unknown types pass. Text is adjusted in place through ByRef.
    ''' </summary>
    Private Function Validate_SelectionText(ByRef txt As String,
        ByVal typ As String, ByVal index As Integer, ByVal dataLen As Short) _
        As Boolean

        'Purpose:
        '   Verify that the field to be added contains a valid value
        '       according to its format.
        'Inputs:
        '     textbox contents
        '---------------------------------------------------------------------
        Dim ichk As Integer

        Dim typ1 As String
        If txt.Trim.Length = 0 Then
            Return True
        End If
        typ1 = typ.ToUpper
        Select Case typ1
            Case "TEXT"
                ' Text is first cut to dataLen, when dataLen is positive, and then cut just before
                ' the first semicolon, with a beep. Example: dataLen 10 and "abc;defghijk" give
                ' "abc;defghi" and then "abc", and the entry still passes.
                If dataLen > 0 AndAlso txt.Length > dataLen Then
                    txt = txt.Substring(0, dataLen)
                End If
                ichk = txt.IndexOf(";"c)
                If ichk > -1 Then
                    SoundBeep()
                    If ichk > 0 Then
                        txt = txt.Substring(0, ichk)
                    Else
                        txt = ""
                    End If
                End If
            Case "NUMBER"
                ' A ParseDbl result equal to 314159 is treated as a failed parse, and the entry is
                ' refused.
                If ParseDbl(txt, 314159) = 314159 Then
                    ShowMsg("Please enter a valid number.", "Invalid Entry")
                    Return False
                Else
                    If index > 0 Then
                        'do Nothing
                    End If
                End If
            Case "DATE"
                ' Dates are checked by Date_Chk in mode 1 with the pattern M/d/yy, and times below
                ' in mode 2 with HH:mm.
                If Not DorvaLor.Share_Rpts.Date_Chk(txt, 1, "M/d/yy") Then
                    ShowMsg("Please enter a valid date.", "Invalid Entry")
                    Return False
                Else
                    If index > 0 Then
                        'do Nothing
                    End If
                End If
            Case "TIME"
                If Not DorvaLor.Share_Rpts.Date_Chk(txt, 2, "HH:mm") Then
                    ShowMsg("Please enter a valid time.", "Invalid Entry")
                    Return False
                End If
            Case Else
                Return True
        End Select
        Return True
    End Function

End Class
