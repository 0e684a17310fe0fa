' Handles the Admin window's interactive events: the grade, school, compare-set, font, field and
' field-value list views, the main and selection sub-tabs, the report list and the saved-criteria
' list. Mouse and keyboard handlers locate the affected dispSimpleItem, toggle its check and pass
' it to helpers such as WriteGrades2Table, procSchoolChange, Set4SelectedCS or Update_FldValues.
' The shared prog_ctrl flag is saved, set and then restored around programmatic selections so that
' other handlers can skip work the code itself caused. Report selection keeps rpt_SelFlds and
' disp_FldsList aligned by index, and guards each index into disp_FldsList against its Count.
' Option Compare Text makes = and Select Case string tests ignore case, but String methods such as
' Replace and Contains still match case.
Option Compare Text

Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.CntrlHelpers
Imports NA_rtfEditor.NA_rtfEditor
Imports DorvaLor
Imports DorvaLor.Share_Rpts
Imports DorvaLor.ProjStuf
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Windows.Markup

Partial Public Class Admin
    Inherits System.Windows.Window

#Region " Listview Handlers "

#Region " Mouse "
    ''' <summary>
    ''' Hit-tests the release point. A click on blank space in lv_FldsList scrolls lv_fldValues back
    ''' to its first row. A grade click toggles the grade and writes it back. A school click goes to
    ''' procSchoolChange. A compare-set click selects the set whose text matches. Clicks in the font
    ''' and field lists are absorbed with no further action.
    ''' </summary>
    Private Sub lv_MouseUp(sender As Object, e As MouseButtonEventArgs) Handles lv_Grades.MouseUp, lv_FldsList.MouseUp, lv_fldValues.MouseUp, lv_Schools.MouseUp, lv_CS_Fonts.MouseUp, lv_CS_List.MouseUp
        Dim newPopup As NAV4_DBAcc.dispSimpleItem
        Dim WorkListView As ListView
        Dim clickPosition As Point
        Dim objUnderMouse As Object
        Dim WorkRow As NAV4_DBAcc.dispSimpleItem

        ' Marked handled before any checks, so even a click on empty space stops routing to parent
        ' elements.
        e.Handled = True

        WorkListView = CType(sender, ListView)
        clickPosition = e.GetPosition(WorkListView)
        ' A Nothing result is treated as a click outside any row.
        objUnderMouse = GetElementFromPoint(WorkListView, clickPosition)
        If objUnderMouse Is Nothing Then
            Select Case WorkListView.Name
                Case "lv_FldsList"
                    Share_Rpts.lv_Scroll2Index(lv_fldValues, 0)

            End Select
        Else
            Select Case WorkListView.Name
                Case "lv_Grades"
                    ' The rows of lv_Grades are assumed to be dispSimpleItem; any other row type
                    ' makes DirectCast throw InvalidCastException.
                    WorkRow = DirectCast(objUnderMouse, NAV4_DBAcc.dispSimpleItem)
                    WorkRow.IsChecked = Not WorkRow.IsChecked
                    ' Refresh redraws the rows so the toggled check shows before the new grade set
                    ' is saved.
                    lv_Grades.Items.Refresh()
                    WriteGrades2Table()

                Case "lv_Schools"
                    newPopup = DirectCast(objUnderMouse, NAV4_DBAcc.dispSimpleItem)
                    procSchoolChange(newPopup)

                Case "lv_CS_List"
                    Dim newIndex As Integer
                    newPopup = DirectCast(objUnderMouse, dispSimpleItem)
                    ' The set is found by its display text; a result of -1 (no match) leaves the
                    ' current set unchanged.
                    newIndex = disp_SL_CS_List.Get_Index(newPopup.Text)
                    If newIndex > -1 Then
                        Set4SelectedCS(newIndex)
                    End If

                Case "lv_CS_Fonts"
                Case "lv_FldsList"

            End Select
        End If
    End Sub
#End Region

#Region " Keyboard "
    ''' <summary>
    ''' Space toggles the check on the selected row of whichever list raised the event. Tab from the
    ''' values list collapses it when expanded. Every other key goes to lv_Process_NavigationKeys.
    ''' Only Space is marked handled, so Tab still moves focus normally.
    ''' </summary>
    Private Sub lv_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles lv_Grades.PreviewKeyDown, lv_Schools.PreviewKeyDown, lv_CS_List.PreviewKeyDown, lv_CS_Fonts.PreviewKeyDown, lv_FldsList.PreviewKeyDown, lv_fldValues.PreviewKeyDown
        If e.Key = Key.Space Then
            e.Handled = True
            Select Case DirectCast(sender, ListView).Name
                Case "lv_Grades"
                    If lv_Grades.SelectedIndex > -1 Then
                        Dim workDisp As dispSimpleItem = DirectCast(lv_Grades.SelectedItem, dispSimpleItem)
                        workDisp.IsChecked = Not workDisp.IsChecked
                        lv_Grades.Items.Refresh()
                        WriteGrades2Table()
                    End If

                Case "lv_Schools"
                    If lv_Schools.SelectedIndex > -1 Then
                        Dim workDisp As dispSimpleItem = DirectCast(lv_Schools.SelectedItem, dispSimpleItem)
                        workDisp.IsChecked = Not workDisp.IsChecked
                        procSchoolChange(workDisp)
                    End If

                ' This may look wrong but actually right in that if the operator puts a bullet on a field then they want to see 
                ' it's values and be able to change the checkmark on these values.   Up arrow and down arrow will allow you to
                ' navigate beetween this ListView and the 'fields selected' list while it has the current focus  
                Case "lv_fldValues"
                    If lv_fldValues.SelectedIndex > -1 Then
                        Dim workDisp As dispSimpleItem = DirectCast(lv_fldValues.SelectedItem, dispSimpleItem)
                        workDisp.IsChecked = Not workDisp.IsChecked
                        Update_FldValues()
                    End If

                Case "lv_CS_List"
                    Dim selIDX As Integer = lv_CS_List.SelectedIndex
                    If selIDX > -1 Then
                        ' The ListView index is used directly on disp_SL_CS_List, so the list and
                        ' its collection must share order at this point. The sort on the next
                        ' lines changes that order afterwards.
                        disp_SL_CS_List(selIDX).IsChecked = Not disp_SL_CS_List(selIDX).IsChecked
                        If disp_SL_CS_List(selIDX).IsChecked = True Then
                            Set4SelectedCS(selIDX)
                        End If
                        ' After a toggle, checked sets are moved to the top and the in-use list is
                        ' rebuilt, whether the set was checked or unchecked.
                        lv_Sort(lv_CS_List, "Put_Checks2Top")
                        Put_InUseList()
                    End If

                Case "lv_CS_Fonts"
                    Dim selIDX As Integer = lv_CS_Fonts.SelectedIndex
                    If selIDX > -1 Then
                        Dim workDisp As dispSimpleItem = DirectCast(lv_CS_Fonts.SelectedItem, dispSimpleItem)
                        workDisp.IsChecked = Not workDisp.IsChecked
                        If workDisp.IsChecked Then
                            ' Fonts behave like radio buttons: checking one clears all checks and
                            ' selections first, so at most one font is checked. Unchecking leaves
                            ' none checked and does not change CS_Current.CS_Font.
                            For X As Integer = 0 To disp_SL_CS_Fonts.Count - 1
                                disp_SL_CS_Fonts(X).IsChecked = False
                                disp_SL_CS_Fonts(X).IsSelected = False
                            Next
                            workDisp.IsChecked = True
                            workDisp.IsSelected = True
                            disp_SL_CS_Fonts.SortByChecked()
                            CS_Current.CS_Font = workDisp.Text
                            Update_ClrTab_Colors(11)
                        End If
                        ' Clearing and reassigning ItemsSource forces the view to rebuild from the
                        ' collection after SortByChecked has reordered it.
                        lv_CS_Fonts.ItemsSource = Nothing
                        lv_CS_Fonts.ItemsSource = disp_SL_CS_Fonts
                    End If
            End Select
        ElseIf e.Key = Key.Tab Then
            If DirectCast(sender, ListView).Name = "lv_fldValues" Then
                If is_lv_FldValues_Expanded() Then
                    set_FldValues(0)
                End If
            End If
        Else
            lv_Process_NavigationKeys(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' When focus truly leaves the compare-set or font list, the list scrolls back to its first
    ''' row. When lv_HasLostFocus reports otherwise, marking the preview event handled cancels the
    ''' focus change in WPF.
    ''' </summary>
    Private Sub lv_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles lv_CS_List.PreviewLostKeyboardFocus, lv_CS_Fonts.PreviewLostKeyboardFocus

        'Returns true when the Listview has actually lost focus
        If lv_HasLostFocus(sender, e) Then
            Dim workListview As ListView = TryCast(sender, ListView)
            If workListview IsNot Nothing Then
                lv_Scroll2Index(workListview, 0)
            End If
        Else
            e.Handled = True
        End If

    End Sub
#End Region

#End Region

#Region " Container Size Change "

    Private Sub lv_SizeChanged(sender As Object, e As SizeChangedEventArgs) _
            Handles lv_FldsList.SizeChanged, lv_Grades.SizeChanged, lv_CS_List.SizeChanged, lv_CS_Fonts.SizeChanged, lv_fldValues.SizeChanged
        lv_Resize(sender, e)

    End Sub
#End Region

#Region " Tab Sections "
    ''' <summary>
    ''' The selected TabItem's Name is passed to SelectTab. SelectionChanged is a bubbling routed
    ''' event, so marking it handled stops it reaching outer handlers.
    ''' </summary>
    Private Sub tab_Admin_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles tab_Admin.SelectionChanged
        If tab_Admin.SelectedItem Is Nothing Then Exit Sub
        SelectTab(DirectCast(tab_Admin.SelectedItem, TabItem).Name)
        e.Handled = True

    End Sub

    Private Sub tab_Sel_Sub_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles tab_Sel_Sub.SelectionChanged
        If tab_Sel_Sub.SelectedItem Is Nothing Then Exit Sub

        ' The field-selection page shows the field data and button panels. The saved-selection
        ' page collapses both and passes zero heights to set_Height_Selections.
        Select Case DirectCast(tab_Sel_Sub.SelectedItem, TabItem).Name
            Case "tab_Sel_Sub_FldSelect"
                DisplayInfo.Text = "Select the fields that determine your selection criteria."
                dp_SelFld_Buttons.Visibility = Visibility.Visible
                set_Height_Selections(0, 2)
                dp_FldData.Visibility = Visibility.Visible

            Case "tab_Sel_Sub_SavSelect"
                DisplayInfo.Text = "Save current selection criteria, or choose from previously saved."
                dp_FldData.Visibility = Visibility.Collapsed
                dp_SelFld_Buttons.Visibility = Visibility.Collapsed
                set_Height_Selections(0, 0)
        End Select

        e.Handled = True

    End Sub
#End Region

#Region " School Selection "
    ''' <summary>
    ''' Selecting row 0 happens with prog_ctrl set, so selection handlers can tell it was not the
    ''' user. The old value is restored in Finally, not forced to False, so an outer caller that had
    ''' already set it keeps it. Exceptions here are ignored.
    ''' </summary>
    Private Sub lv_Schools_GotFocus(sender As Object, e As RoutedEventArgs) Handles lv_Schools.GotFocus
        Dim holdPrgCtrl As Boolean = prog_ctrl

        Try
            DisplayInfo.Text = "Select the schools whose students will be displayed."

            prog_ctrl = True
            If lv_Schools.Items.Count > 0 Then lv_Schools.SelectedIndex = 0
        Catch ex As Exception
        Finally
            prog_ctrl = holdPrgCtrl
        End Try

    End Sub

    ''' <summary>
    ''' On a real loss of focus, resetSchools must return True for focus to leave. On False the move
    ''' is cancelled and focus is put back on lv_Schools.
    ''' </summary>
    Private Sub lv_Schools_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles lv_Schools.PreviewLostKeyboardFocus

        'Returns true when the Listview has actually lost focus
        If lv_HasLostFocus(sender, e) = True Then
            If Not resetSchools() Then
                e.Handled = True
                lv_Schools.Focus()
            End If
        End If

    End Sub
#End Region

#Region " Report Selection "
    Private Sub lst_Reports_GotFocus(eventSender As Object, eventArgs As EventArgs) Handles lst_Reports.GotFocus _
        , lst_Reports.GotMouseCapture

        DisplayInfo.Text = "Select a type of report to be created."

        ' While the report list has focus, its group box spans two rows and the form-letter box is
        ' narrowed to one column. LostKeyboardFocus reverses both.
        Grid.SetColumnSpan(gb_FormLetter, 1)
        Grid.SetRowSpan(gb_Reports, 2)

    End Sub

    Private Sub lst_Reports_LostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles lst_Reports.LostKeyboardFocus
        Grid.SetRowSpan(gb_Reports, 1)
        ' After the list shrinks back to one row, the selected report is scrolled back into view.
        lst_Reports.ScrollIntoView(lst_Reports.SelectedItem)

        Grid.SetColumnSpan(gb_FormLetter, 2)

    End Sub

    ''' <summary>
    ''' Resolves the selected report's key. In letters mode, a key of -999 opens a care-plan
    ''' document through PrepareDoc and exits. Any other key loads a GenericReport from Open_IRpts.
    ''' The method then shows the letter or the report's screen shot, sets the minimal-data default,
    ''' and adds or removes the student-name sort field. It also sets comparators for the visit date
    ''' and applies default dates.
    ''' </summary>
    Private Sub lst_Reports_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles lst_Reports.SelectionChanged
        ' returns the report name as in Report.Active_Reports

        Dim edIdx As Integer
        Dim RptTitle As String = ""
        Dim rptBtnTxt As String = ""
        Dim wrk_IdentLetter As GenericReport = Nothing

        Try
            Dim letterName As String
            Dim rptKey As Integer
            Dim schlNo As Integer
            Dim schlIdx As Integer
            Dim scrnShot As String
            Dim rptSelect As String

            If uiTrace Then Put2LogFile("Admin.lst_Reports_SelectionChanged: Entering")

            If lst_Reports.SelectedItems.Count = 0 Then Exit Sub

            edIdx = lst_Reports.SelectedIndex
            If edIdx = -1 Then Exit Sub

            If uiTrace Then Put2LogFile("Admin.lst_Reports_SelectionChanged: time check #1")
            ' Get the selected reports name.  The tab control won't be displayed until ONE report is selected.
            rptKey = Get_lst_ItemKey(lst_Reports, edIdx)
            ' Key -999 takes the care-plan path. A selection made while prog_ctrl is set stops
            ' here, and a document already open blocks opening a second one.
            If rptKey = -999 Then
                If prog_ctrl Then Exit Sub

                ' Only one ed_Form may be open at one time.  Without testing for 'edocIsOpen', the
                ' message could be displayed for EACH element in 'lst_reports'.

                If edocIsOpen Then
                    ShowMsg("There is a Care Plan currently open for editing." & CRLF &
                            "Only one Care Plan may be open at a time." & CRLF & CRLF &
                            "Close the open Care Plan so that you can open this one.", "Care Plan Not Opened")
                    Exit Sub
                End If
            Else
                wrk_IdentLetter = Open_IRpts.Get_Rpt(rptKey)
            End If

            If uiTrace Then Put2LogFile("Admin.lst_Reports_SelectionChanged: time check #2")
            Dim tmpTxt As String = Get_lst_ItemText(lst_Reports, edIdx)
            ' String.Replace matches case even under Option Compare Text; for example
            ' "Immunization Report" becomes "Immunization", but "immunization report" stays
            ' unchanged apart from trimming.
            rptBtnTxt = tmpTxt.Replace("Report", "").Trim

            If uiTrace Then Put2LogFile("Admin.lst_Reports_SelectionChanged: time check #3")
            If opt_RptFor_3.IsChecked Then        'Letters - letter dimensions are specified in child app (in IRpts.Get_Rpt) when the report was created
                ' NOTE: The ONLY thing diff'nt about the letters is that we have to go to the edoc table to get them. 
                ' So ALL logic is the same as for any other report - scrnshots, etc.  Except for LetterName...

                rtb_Letter.Clear()
                If edIdx > -1 And edIdx < lst_Reports.Items.Count Then
                    RptTitle = Get_lst_ItemText(lst_Reports, edIdx)
                    ' A letter title may start with a school number before the first dash:
                    ' "12-Welcome" gives school 12 and title "Welcome". Without a dash, the
                    ' current local school is used.
                    schlIdx = RptTitle.IndexOf("-"c)  'D09551 - letter name contained school number

                    If schlIdx = -1 Then
                        schlNo = tLcl_School.School_No
                    Else
                        schlNo = ParseInt(RptTitle.Substring(0, schlIdx))
                        RptTitle = RptTitle.Substring(schlIdx + 1).Trim
                    End If

                    ' The school number is clamped to 1..999 by forcing any value out of range to
                    ' 999: 0 becomes 999 and 1200 becomes 999.
                    If schlNo < 1 Then schlNo = 999
                    If schlNo > 999 Then schlNo = 999

                    If rptKey = -999 Then
                        edoc = GetCarePlanEDoc(schlNo, RptTitle)
                        ' A blank Document_Type means no school-specific care plan was found, so
                        ' the lookup is repeated with school -1.
                        If edoc.Document_Type.Trim.Length = 0 Then edoc = GetCarePlanEDoc(-1, RptTitle)
                        txt_LetterName.Text = RptTitle
                        ' edocIsOpen is True only while PrepareDoc runs, so a selection change
                        ' raised during it hits the one-open-document guard above. Exit Sub skips
                        ' the rest of the method, but the Finally block still runs.
                        edocIsOpen = True
                        RptTitle = PrepareDoc(edoc, True)
                        edoc.FileName = RptTitle
                        edocIsOpen = False
                        Exit Sub

                    Else
                        ' The letter number isn't used for anything. Nonetheless, we have to retrieve the letter number, because the invoking
                        ' application - FLetters/Print ... - parses on the filename AND the original request for the letter.

                        Dim x As New FormLetters

                        If opt_RptFor_3.IsChecked Then
                            rptSelect = Get_cbo_SelectedText(cbo_FormLtrTypes)
                        Else
                            rptSelect = "IHP"
                        End If

                        ' FormLetters.Fetch takes the school number as a Short, which is safe here
                        ' because of the 1..999 clamp. The letter it returns is loaded into
                        ' rtb_Letter, and its name, save and delete controls are then enabled.
                        letterName = x.Fetch(CShort(schlNo), RptTitle, rptSelect, NA_Globals.DBType)
                        RTF_Control_Fill(letterName, rtb_Letter)
                        wrk_IdentLetter.Title = RptTitle

                        txt_LetterName.Text = RptTitle
                        cmd_SaveLetter.IsEnabled = True
                        cmd_DelLetter.IsEnabled = True
                        txt_LetterName.IsReadOnly = False
                    End If

                Else
                    ' An index outside the list disables letter editing and clears the name.
                    cmd_SaveLetter.IsEnabled = False
                    cmd_DelLetter.IsEnabled = False
                    txt_LetterName.IsReadOnly = True
                    txt_LetterName.Text = ""
                End If

            Else
                ' The immunization assessment controls are shown only for the named PCA and TB
                ' reports and are collapsed for every other report in those groups.
                If opt_RptFor_4.IsChecked Then     'PCA
                    If wrk_IdentLetter.ReportName = "ImmExceptsExemp" Then
                        txt_ImmAssessFrom.Visibility = Visibility.Visible
                        lbl_ImmAssessTo.Visibility = Visibility.Visible
                    Else
                        txt_ImmAssessFrom.Visibility = Visibility.Collapsed
                        lbl_ImmAssessTo.Visibility = Visibility.Collapsed
                    End If
                ElseIf opt_RptFor_5.IsChecked Then     'TB Spec
                    If wrk_IdentLetter.ReportName = "ScrnMissedTX" Then
                        dp_ImmAssess.Visibility = Visibility.Visible
                    Else
                        dp_ImmAssess.Visibility = Visibility.Collapsed
                    End If
                End If

                ' An empty screen-shot string collapses the preview box; otherwise the RTF text is
                ' shown in rtb_Letter.
                scrnShot = Chk4RptScrnShot(wrk_IdentLetter.ReportName)

                If scrnShot.Length > 0 Then
                    gb_FormLetter.Visibility = Visibility.Visible
                    rtb_Letter.SetRTF(scrnShot)

                Else
                    gb_FormLetter.Visibility = Visibility.Collapsed

                End If

            End If

            If uiTrace Then Put2LogFile("Admin.lst_Reports_SelectionChanged: time check #4")
            ' The Boolean returned by Set_Default_Value for the MinimalData field directly sets
            ' the minimal-data checkbox.
            If clsRptList.Set_Default_Value(wrk_IdentLetter.ReportName, clsRptList.dfltFields.MinimalData, RptTitle) Then
                chk_MinimalData.IsChecked = True
            Else
                chk_MinimalData.IsChecked = False
            End If

            If uiTrace Then Put2LogFile("Admin.lst_Reports_SelectionChanged: time check #5")
            If wrk_IdentLetter.AllowedSorts Then
                ' schlIdx is reused here as the position of the student-name field in rpt_SelFlds,
                ' with -1 meaning it is absent.
                schlIdx = rpt_SelFlds.Find_Index("Students", "Last_Name, First_Name, Middle_Initial")

                If wrk_IdentLetter.ReportName = "BMISumry" OrElse wrk_IdentLetter.ReportName = "BMISumryCDC" Then
                    ' This report NEVER sorts by Student name
                    If schlIdx > -1 Then
                        ' Removing the field from both rpt_SelFlds and disp_FldsList at the same
                        ' index keeps the two lists aligned.
                        rpt_SelFlds.RemoveAt(schlIdx)
                        If schlIdx < disp_FldsList.Count Then disp_FldsList.RemoveAt(schlIdx)
                    End If
                Else
                    If wrk_IdentLetter.MainTable = "Students" Then
                        If schlIdx = -1 Then
                            ' The student-name field is copied from the full field list selFlds
                            ' and appended as an ascending sort. With three fields and a highest
                            ' key of 7, it gets SortOrder 4 and UniqKey 8. The matching display
                            ' row carries the same key.
                            schlIdx = selFlds.Find_Index("Students", "Last_Name, First_Name, Middle_Initial")
                            If schlIdx >= 0 Then
                                Dim rptField As sqlItem = selFlds.CopyItem(schlIdx)
                                With rptField
                                    .SortOrder = rpt_SelFlds.Count + 1
                                    .SortDirection = "ascending"
                                    .UniqKey = rpt_SelFlds.Get_Highest_KeyNo + 1
                                    disp_FldsList.Add(New dispAuxRec(CChar("é"), .DisplayText.Trim, "Sort only", .Index.ToString, .UniqKey))
                                End With
                                rpt_SelFlds.Add(rptField)
                            End If
                        End If
                    End If
                End If
                ' All field rows are re-enabled, so rows greyed out by an earlier non-sortable
                ' report become usable again.
                disp_FldsList.AllEnabled(lv_FldsList) = True

            Else
                ' NOTE: Field list items still appear, but are greyed-out
                For X As Integer = rpt_SelFlds.Count - 1 To 0 Step -1
                    Dim workField As sqlItem = rpt_SelFlds(X)
                    ' fields that are allowed to be sorted have already had the Sort Direction info added to their display name. We need to remove it.
                    If workField.DisplayText.Contains("(sort only)") Then
                        rpt_SelFlds.RemoveAt(X)
                        If X < disp_FldsList.Count Then disp_FldsList.RemoveAt(X)
                    Else
                        If workField.SortOrder > 0 Then
                            workField.SortOrder = 0
                            If X < disp_FldsList.Count Then
                                disp_FldsList(X).Column0 = CChar("ù")
                                disp_FldsList(X).IsEnabled = False
                            End If
                        Else
                            If X < disp_FldsList.Count Then disp_FldsList(X).IsEnabled = False
                        End If
                    End If
                    workField = Nothing
                Next
            End If

            If uiTrace Then Put2LogFile("Admin.lst_Reports_SelectionChanged: time check #6")
            For X As Integer = rpt_SelFlds.Count - 1 To 0 Step -1
                Dim workField As sqlItem = rpt_SelFlds(X)
                ' Every Visit_Log.Visit_Date field in the report selection gets this fixed
                ' comparator set. The = tests here ignore case under Option Compare Text.
                If workField.TableName = "Visit_Log" AndAlso workField.ColumnName = "Visit_Date" Then
                    workField.Comparators = "-=:<>^&|~"
                End If
                workField = Nothing
            Next

            If uiTrace Then Put2LogFile("Admin.lst_Reports_SelectionChanged: time check #7")
            Set_Dflt_Dates(wrk_IdentLetter.ReportName, True)

            ' ensure pre-selected fields are displayed on the selection fields listview
            lv_FldsList.ItemsSource = disp_FldsList

        Catch ex As Exception
            ' The error is logged through errhdlr, and it propagates only when HandleError returns
            ' True.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.NoAction, 235245,
                                          "Error encountered while selecting a report.", ex, "No remedy is available.",
                                          "Admin:lst_Reports_SelectedIndexChanged")
            If rethrow Then
                Throw
            End If

        Finally
            ' Finally runs on every Exit Sub inside the Try, so the Print button text is always
            ' reset. If the method exits before the report text is read, rptBtnTxt is still empty.
            cmd_Print.Content = "Run '" & rptBtnTxt & "' _Report"
            e.Handled = True
            If uiTrace Then Put2LogFile("Admin.lst_Reports_SelectionChanged: Exiting")

        End Try
    End Sub

    Private Sub lst_SavedCrit_GotFocus(eventSender As Object, eventArgs As EventArgs) Handles lst_SavedCrit.GotFocus

        DisplayInfo.Text = "Select the saved criteria that you want to use."

    End Sub

    ''' <summary>
    ''' Shows the part of the saved-criteria name after its first dash as the editable name, and
    ''' passes the full name to SavedCrit_Display.
    ''' </summary>
    Private Sub lst_SavedCrit_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles lst_SavedCrit.SelectionChanged
        ' Returns dispLastName-dispFirstName MI report contents, value list, grouping / sorting info
        If lst_SavedCrit.SelectedItems.Count = 0 Then Exit Sub

        Dim index As Integer = lst_SavedCrit.SelectedIndex
        If index = -1 Then Exit Sub

        Dim critName As String
        Dim critIdx As Integer
        Dim winCrit As String


        critName = Get_lst_ItemText(lst_SavedCrit, index)

        critIdx = critName.IndexOf("-")
        If critIdx > -1 Then
            ' Appending a space keeps Substring in range when the dash is the last character: for
            ' "Fall-", index 4 gives Substring(5) of "Fall- ", which is " ", trimmed to an empty
            ' name.
            winCrit = (critName & " ").Substring(critIdx + 1).Trim
        Else
            winCrit = critName
        End If

        txt_CriteriaName.Text = winCrit

        SavedCrit_Display(critName)
        set_Height_Selections(0, 0)
        set_Height_Selections(1, 2)

    End Sub

#End Region

#Region " Column Selection "

    ''' <summary>
    ''' The Static variables keep their values between calls. isRunning blocks re-entry while this
    ''' handler changes selection. While lv_fldValues is visible, a new selection that arrives
    ''' within 250 ms of the previous one is reverted to prevSel. prevWhen starts at Date.Today, so
    ''' the first call is never treated as too soon.
    ''' </summary>
    Private Sub lv_FldsList_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles lv_FldsList.SelectionChanged

        Static isRunning As Boolean = False
        Static prevSel As Integer = 0
        Static prevWhen As Date = Date.Today

        Try
            If prog_ctrl Then Exit Sub
            If isRunning Then Exit Sub

            If lv_fldValues.Visibility = Visibility.Visible Then
                If 250 > Date.Now.Subtract(prevWhen).TotalMilliseconds Then
                    lv_FldsList.SelectedIndex = prevSel
                    ' This early exit still passes through Finally, which records the time again,
                    ' so repeated quick changes keep being reverted.
                    Exit Sub
                End If
            End If

            isRunning = True

            If e.AddedItems.Count > 0 Then
                Dim workDisp As dispAuxRec = DirectCast(e.AddedItems(0), dispAuxRec)
                Dim workField As New sqlItem(True)
                workField = FindInSelectionFields(workDisp)

                ' A Type of -1 means the row was not found in the selection fields. Finally still
                ' clears isRunning.
                If workField.Type = -1 Then Exit Sub

                ' The clicking of a checkbox implies the 'user selection' returns a sqlItem from the ALL field sql list.  Thus
                ' the Auxillary tag is false.
                Set_SelectedItem(workField, True, False)
                set_Operation(workField)
                ' After a field is chosen, the report moves to step 2, value selection.
                Set_RptStepNo(2)

            ElseIf e.RemovedItems.Count > 0 Then

            End If

        Catch
        Finally
            prevSel = lv_FldsList.SelectedIndex
            prevWhen = Date.Now
            e.Handled = True
            isRunning = False

        End Try
    End Sub
#End Region

#Region " Value Selection "

    ''' <summary>
    ''' Runs on both focus and mouse capture. Row 0 is selected and the list expanded while
    ''' prog_ctrl is set. A click that originates on the header checkbox flips every value's check,
    ''' but only while hasMinTimeElapsed returns False for the given argument.
    ''' </summary>
    Private Sub lv_fldValues_GotFocus(sender As Object, e As RoutedEventArgs) Handles lv_fldValues.GotFocus, lv_fldValues.GotMouseCapture
        Dim holdPrgCtrl As Boolean = prog_ctrl

        Try
            prog_ctrl = True
            If lv_fldValues.Items.Count > 0 Then lv_fldValues.SelectedIndex = 0
            set_FldValues(1)
            Set_RptStepNo(3)

            Dim headerChk As CheckBox = TryCast(e.OriginalSource, CheckBox)
            ' This toggles the check mark for all items on the fldValues listbox
            If headerChk IsNot Nothing AndAlso headerChk.Name = "chk_lv_Header" AndAlso Not hasMinTimeElapsed(5000000) Then
                ' The new state is the inverse of the header's current state, and it is then
                ' applied to both the header and every value.
                Dim y As Boolean = Not headerChk.IsChecked.Value

                headerChk.IsChecked = y
                For X As Integer = 0 To disp_SL_fldValues.Count - 1
                    disp_SL_fldValues(X).IsChecked = y
                Next

                Update_FldValues()
            End If

            DisplayInfo.Text = "Select the values for the field from this list. Click on the '" & Chr(51) & "' to shrink the list."

        Catch ex As Exception
            Put2LogFile("Admin.lv_fldValues_GotFocus: Error - " & ex.Message)
        Finally
            prog_ctrl = holdPrgCtrl

        End Try
    End Sub

    ''' <summary>
    ''' The list collapses only if it is expanded and focus has really left it. In every case it
    ''' scrolls back to the top and the report returns to step 1.
    ''' </summary>
    Private Sub lv_fldValues_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles lv_fldValues.PreviewLostKeyboardFocus
        'Returns true when the Listview has actually lost focus

        If is_lv_FldValues_Expanded() Then
            If lv_HasLostFocus(sender, e) Then set_FldValues(0)
        End If

        lv_Scroll2Index(lv_fldValues, 0)
        Set_RptStepNo(1)

    End Sub

    ''' <summary>
    ''' Handles a press in the values list. A press on a row toggles that value. A press in the
    ''' small header area, with X between 10 and 30 and Y between 3 and 28, toggles every value. In
    ''' both cases the press is marked handled so the list's default selection does not follow. The
    ''' values are saved and selections reset after any press, and a collapsed list is expanded to
    ''' step 3.
    ''' </summary>
    Private Sub lv_fldValues_PreviewMouseDown(sender As Object, e As MouseButtonEventArgs) Handles lv_fldValues.PreviewMouseDown
        Dim newItem As NAV4_DBAcc.dispSimpleItem
        Dim WorkListView As ListView
        Dim clickPosition As Point
        Dim objUnderMouse As Object

        WorkListView = CType(sender, ListView)
        clickPosition = e.GetPosition(WorkListView)

        objUnderMouse = GetElementFromPoint(WorkListView, clickPosition)

        If objUnderMouse IsNot Nothing Then
            newItem = DirectCast(objUnderMouse, NAV4_DBAcc.dispSimpleItem)
            newItem.IsChecked = Not newItem.IsChecked
            e.Handled = True

        ElseIf clickPosition.Y > 3 AndAlso clickPosition.Y < 28 AndAlso
            clickPosition.X > 10 AndAlso clickPosition.X < 30 Then
            ' Toggle the check mark on the WHOLE listview
            Dim X As Integer

            ' Tag holds the last all-toggle state as text: "True" in any case gives False, and
            ' anything else gives True. Tag must not be Nothing, because ToString on Nothing
            ' throws NullReferenceException.
            Dim setval As Boolean = If(lv_fldValues.Tag.ToString.ToLower = "true", False, True)
            lv_fldValues.Tag = setval.ToString

            For X = 0 To disp_SL_fldValues.Count - 1
                disp_SL_fldValues(X).IsChecked = setval
            Next

            e.Handled = True

        End If

        Update_FldValues()

        reset_TV_Sels()

        If Not is_lv_FldValues_Expanded() Then
            set_FldValues(1)
            Set_RptStepNo(3)
        End If

    End Sub
#End Region

End Class
