' Handles the student window's events for the procedures list, the screening observation lists,
' the screening-type tabs, the visits list and the IHP/EAP list. The handlers share a few pieces
' of state. The `prog_ctrl` flag is raised while code changes selections itself, so that selection
' handlers which check it do nothing. `Me("...") = True` flags a section for saving. `cur_stud`
' holds the student's records, while `disp_Procs` and `disp_Visits` hold the rows on screen. Each
' screening handler builds a new value from the checked items and compares it with the stored one,
' and only a real change records the screening, adjusts the result checkboxes, refreshes the
' history grid and flags "Screenz". Under `Option Compare Text`, `=` and `<>` on strings such as
' `Screening_Type` ignore case, but `String.Contains` stays case-sensitive.
Option Compare Text
Option Strict Off
Option Explicit On
Imports System.Windows
Imports System.Windows.Controls
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.CntrlHelpers
Imports Logit


Partial Public Class StudentInfo
    Inherits System.Windows.Window

#Region "Module level declarations"

#End Region

#Region "Procedure Control Tab & Controls -- Codes"
    ' ------------------------------------------------------------------------------------------
    ' This code allows you to delete a single procedure item from the Procedures List if it has not been administered and it is selected and 'shift-del' is pressed.
    ' ------------------------------------------------------------------------------------------

    Private Sub lv_ProcsList_KeyUp(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles lv_ProcsList.KeyUp
        ' The modifier test is an exact match, so Shift+Delete triggers a delete but
        ' Ctrl+Shift+Delete does not; every other key falls through with no effect.
        If e.KeyboardDevice.Modifiers = Input.ModifierKeys.Shift _
                                        AndAlso e.Key = System.Windows.Input.Key.Delete Then
            If Not canChangeProcs() Then
                SoundBeep()
                ShowMsg("You must press the 'Allow Changes' button before you will be allowed to delete a procedure.", "Changes not yet Allowed")
                Exit Sub
            End If
            If uiTrace Then Logit.LogMulti("StudentInfo.lv_ProcsList_KeyUp: Starting delete process.")

            ' An empty list ends the handler without any message, and no selection shows a prompt;
            ' neither case changes any data.
            Dim Src_idx, idx As Integer
            If lv_ProcsList.Items.Count = 0 Then
                If uiTrace Then
                    Logit.LogMulti("StudentInfo.lv_ProcsList_KeyUp: Exiting since no procedures in listview.")
                End If
                Exit Sub
            End If
            If lv_ProcsList.SelectedIndex = -1 Then
                ShowMsg("Please select the row that you want to delete.", "Nothing to delete")
                If uiTrace Then
                    Logit.LogMulti("StudentInfo.lv_ProcsList_KeyUp: Exiting since no procedure selected.")
                End If
                Exit Sub
            End If
            ' The selected position is saved before anything is removed so that the cursor can be
            ' put back near the same place afterwards.
            Dim sv_SelectedIdx = lv_ProcsList.SelectedIndex

            Dim disp_X As dispProc = CType(lv_ProcsList.SelectedItem, dispProc)
            Src_idx = disp_X.FindSourceIndex(cur_stud.Procs)
            ' When `FindSourceIndex` gives -1 there is no matching student record, so only the
            ' display row is dropped and the student is not flagged for saving.
            If Src_idx = -1 Then
                If uiTrace Then Logit.LogMulti("StudentInfo.lv_ProcsList_KeyUp: Procedure item not found; deleting procedures list row item.")
                If lv_ProcsList.Items.Count = 0 Then Exit Sub
                idx = lv_ProcsList.SelectedIndex
                disp_Procs.RemoveAt(idx)
                If uiTrace Then Logit.LogMulti("StudentInfo.lv_ProcsList_KeyUp: Procedures List row item (" & idx.ToString & ") removed")
                Exit Sub
            End If
            ' Every record from `Src_idx` on that has the same `Proc_No` is checked before any
            ' removal, so a single administered entry blocks the whole delete and nothing is
            ' removed partly.
            For idx = Src_idx To cur_stud.Procs.Count - 1
                If cur_stud.Procs(idx).Proc_No = disp_X.Proc_No Then
                    If cur_stud.Procs(idx).hasBeenAdmined() Then
                        ShowMsg("That procedure already has been administered, so may not be deleted.", "Procedure Already Administered")
                        If uiTrace Then Logit.LogMulti("StudentInfo.lv_ProcsList_KeyUp: Exiting since procedure has been administered.")
                        Exit Sub
                    End If
                End If
            Next
            ' The loop runs backwards because `RemoveAt` shifts later items down. With matches at
            ' 2 and 4, removing 4 first keeps index 2 valid, whereas going forwards would skip or
            ' misplace entries.
            For idx = cur_stud.Procs.Count - 1 To Src_idx Step -1
                If cur_stud.Procs(idx).Proc_No = disp_X.Proc_No Then
                    cur_stud.Procs.RemoveAt(idx)
                    If uiTrace Then Logit.LogMulti("StudentInfo.lv_ProcsList_KeyUp: Removed " & disp_X.Proc_No & " [" & disp_X.Seq_No.ToString & "].")
                End If
            Next
            disp_Procs.Remove(disp_X)
            Me("Procs") = True  ' Mark student for Save.
            lv_ProcsList.Items.Refresh()
            ' Once the last displayed procedure is gone, the detail tab is cleared and the Add
            ' button is shown again so that a new procedure can be entered.
            If disp_Procs.Count = 0 Then
                Clear_Tab_Procs()
                cmd_ProcAdd.Visibility = Visibility.Visible
            Else
                ' Keeps the cursor at the deleted row's position, clamped to the displayed
                ' procedure rows, so deleting the last row selects the new last one.
                If sv_SelectedIdx >= disp_Procs.Count Then
                    ' For example, with 5 rows and the row at index 4 deleted, 4 rows remain; the
                    ' saved 4 is at least the count, so it becomes 3.
                    sv_SelectedIdx = disp_Procs.Count - 1
                ElseIf sv_SelectedIdx < 0 Then
                    sv_SelectedIdx = 0
                End If
                ' Assigning a `SelectedIndex` the list already has raises no `SelectionChanged`,
                ' so it is reset to -1 first. Setting the real index then always fires
                ' `lv_ProcsList_SelectionChanged`, which reloads the details for the row now at
                ' that position.
                If lv_ProcsList.SelectedIndex = sv_SelectedIdx Then lv_ProcsList.SelectedIndex = -1
                lv_ProcsList.SelectedIndex = sv_SelectedIdx 'saved to handle different positions on deletes
                Set_Access_Procs(True)
            End If

            If uiTrace Then Logit.LogMulti("StudentInfo.lv_ProcsList_KeyUp: Exiting procedure.")
            Exit Sub
        End If
    End Sub

    Private Sub lv_ProcsList_PreviewMouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles lv_ProcsList.PreviewMouseDown
        ' `ChkProc` runs when the mouse goes down. Marking this tunnelling event handled keeps the
        ' click from reaching the list, so the current row stays selected while its edits fail the
        ' check.
        If Not ChkProc(True) Then e.Handled = True

    End Sub


    Private Sub lv_ProcsList_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles lv_ProcsList.SelectionChanged
        ' These statics persist between calls and remember the last accepted row and student.
        ' `ChkProc` therefore runs only when the row or the student really changes, not on
        ' repeated events for the same row.
        Static prev_Row As Integer = -1
        Static prev_skey As Integer = -1
        Dim row_i As Integer = -1
        e.Handled = True
        If StartUp_Shutdown Then GoTo Proc_exit

        row_i = lv_ProcsList.SelectedIndex
        If row_i = -1 Then GoTo Proc_exit ' There's no data in lv_ProcsList so exit.
        If row_i <> prev_Row OrElse prev_skey <> cur_stud.Student_Key Then
            ' If the check fails, pending messages are pumped and the previous row is reselected.
            ' That re-enters this handler with `row_i` equal to `prev_Row`, so the check is
            ' skipped there when the student is unchanged. The bounds test guards against a list
            ' that has shrunk since `prev_Row` was stored.
            If Not ChkProc(True) Then
                SafeNativeMethods.Do_Events()
                If prev_Row > -1 AndAlso prev_Row < lv_ProcsList.Items.Count Then
                    lv_ProcsList.SelectedIndex = prev_Row
                End If
                Exit Sub
            End If
            prev_Row = row_i
            prev_skey = cur_stud.Student_Key
        End If

        ' The `IsSelected` flags on the display items are cleared and set again so that exactly
        ' one row carries the flag; the details are then loaded by `Proc_No` and `Seq_No`.
        disp_Procs.deSelectAll(lv_ProcsList)
        disp_Procs(row_i).IsSelected = True
        Fill_ProcsDtl(disp_Procs(row_i).Proc_No, disp_Procs(row_i).Seq_No)

        ' The Change button is offered only when procedure changes are allowed and the selection
        ' came from the user rather than from code.
        If OK2ChangeProcs() AndAlso Not prog_ctrl Then
            cmd_ProcChg.Visibility = Visibility.Visible
        Else
            cmd_ProcChg.Visibility = Visibility.Collapsed
        End If

Proc_exit:

    End Sub
#End Region

#Region "Screening Tab & Controls -- Codes"
    Private Sub lv_ObsrvListDental_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles lv_ObsrvListDental.GotFocus
        ' The caller's `prog_ctrl` value is restored in `Finally` rather than set to False, so
        ' that an outer routine that raised the flag keeps it. Selecting item 0 while the flag is
        ' up leaves any selection handler that checks it inactive, and any exception is swallowed.
        Dim was_in_control As Boolean = prog_ctrl
        Try
            Me.DisplayInfo.Text = "Mark with a check all results of the Dental assessment that apply to the student."
            prog_ctrl = True
            If Me.lv_ObsrvListDental.Items.Count > 0 Then Me.lv_ObsrvListDental.SelectedIndex = 0
        Catch ex As Exception
        Finally
            prog_ctrl = was_in_control
        End Try
    End Sub


    ''' <summary>
    ''' Stores the checked dental observations in `ExtraInfo`. It runs only for a Dental screening
    ''' while the screening tab number is 5, and it exits early when the checked set has not
    ''' changed, so nothing is flagged for saving.
    ''' </summary>
    Private Sub lv_ObsrvListDental_SelectionChanged()
        Dim screen_type As String = ""
        Dim Has_Concern As Boolean = False
        If prog_ctrl Then Exit Sub
        If Not Me.StudentSelected() Then Exit Sub
        Dim lv_Screening As NAV4_DBAcc.Screening = Get_CurrentScreening
        If lv_Screening.Screening_Type <> "Dental" Then Exit Sub
        If lv_Screening.Screening_Type <> "Dental" OrElse Get_ScreenTypeNum() <> 5 Then Exit Sub
        screen_type = lv_ObsrvListDental.Get_lv_ItemsChecked()
        If lv_Screening.ExtraInfo = screen_type Then Exit Sub
        lv_Screening.ExtraInfo = screen_type
        Add_Scrn_If_New()

        ' Each checked item appears in brackets, so these prefixes match whole item names. For
        ' example, a string containing "[Pain" sets `Has_Concern`. The test is case-sensitive.
        If screen_type.Contains("[Cavities") OrElse screen_type.Contains("[Pain") OrElse
           screen_type.Contains("[Soft ") OrElse screen_type.Contains("[Oral ") Then Has_Concern = True
        ' A concern only turns a Pass into a Fail. Unchecking every concern never puts the result
        ' back to Pass.
        If Has_Concern AndAlso lv_Screening.Result = "Pass" Then
            lv_Screening.Result = "Fail"
            chk_ScrnRes_Fail.IsChecked = True
            Update_ScreeningHistoryGrid()
        End If
        Me("Screenz") = True
        Exit Sub

    End Sub

    Private Sub lv_ObsrvListHL_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles lv_ObsrvListHL.GotFocus
        Dim was_in_control As Boolean = prog_ctrl
        Try
            Me.DisplayInfo.Text = "Mark with a check all results of the Head Lice assessment that apply to the student."
            prog_ctrl = True
            If Me.lv_ObsrvListHL.Items.Count > 0 Then Me.lv_ObsrvListHL.SelectedIndex = 0
        Catch ex As Exception
        Finally
            prog_ctrl = was_in_control
        End Try
    End Sub

    ''' <summary>
    ''' `ExtraInfo` is kept here as a string of Y/N flags, with one character for each position in
    ''' the head-lice list. It is first padded with N to `ObsrvMaxNo` so that every list position
    ''' exists before it is overwritten.
    ''' </summary>
    Private Sub lv_ObsrvListHL_SelectionChanged()
        Dim NewInfo As String
        If prog_ctrl Then Exit Sub
        If Not Me.StudentSelected() Then Exit Sub
        Dim lv_Screening As NAV4_DBAcc.Screening = Get_CurrentScreening
        If lv_Screening.Screening_Type <> "Head Lice" Then Exit Sub
        If lv_Screening.Screening_Type <> "Head Lice" OrElse Get_ScreenTypeNum() <> 6 Then Exit Sub
        NewInfo = lv_Screening.ExtraInfo.PadRight(ProjStuf.ObsrvMaxNo, "N"c)
        ' Each list position `cnt` is written as Y when its item is checked and as N otherwise.
        ' For example, with only the item at position 2 checked, the string begins "NNY".
        For cnt = 0 To ProjStuf.disp_SL_HeadLice.Count - 1
            If ProjStuf.disp_SL_HeadLice(cnt).IsChecked Then
                NewInfo = RepChar(NewInfo, cnt, "Y"c)
            Else
                NewInfo = RepChar(NewInfo, cnt, "N"c)
            End If
        Next

        If lv_Screening.ExtraInfo = NewInfo Then Exit Sub
        lv_Screening.ExtraInfo = NewInfo
        Add_Scrn_If_New()
        SetHeadLiceText(NewInfo)
        ' The result comes from the description text that `SetHeadLiceText` writes. "Referral"
        ' means Fail with disposition 0 unchecked; anything else means Pass with disposition 0
        ' checked. Unlike the dental list, this can switch the result either way.
        If Me.lbl_Scrn_HLDescr.Content.ToString.Contains("Referral") Then
            Me.chk_ScrnRes_Fail.IsChecked = True
            Me.chk_Disposition_0.IsChecked = False
        Else
            Me.chk_ScrnRes_Pass.IsChecked = True
            Me.chk_Disposition_0.IsChecked = True
        End If
        Update_ScreeningHistoryGrid()
        Me("Screenz") = True
        Exit Sub

    End Sub

    Private Sub lv_SignsSymptoms_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles lv_SignsSymptoms.GotFocus

        Me.DisplayInfo.Text = "Mark with a check all items that hindered the screening for this student."
    End Sub
    ''' <summary>
    ''' Stores the items that hindered a Vision screening in `ListItems`. It acts only when the
    ''' screening tab number is 0 and the list has actually changed.
    ''' </summary>
    Private Sub lv_SignsSymptoms_SelectionChanged()
        Dim screen_type As String = ""
        If prog_ctrl Then Exit Sub
        If Not Me.StudentSelected() Then Exit Sub
        Dim lv_Screening As NAV4_DBAcc.Screening = Get_CurrentScreening
        If lv_Screening.Screening_Type <> "Vision" Then Exit Sub
        If lv_Screening.Screening_Type <> "Vision" OrElse Get_ScreenTypeNum() <> 0 Then Exit Sub
        screen_type = lv_SignsSymptoms.Get_lv_ItemsChecked()
        ' For example, "[A][B]" becomes "A~B".
        screen_type = screen_type.Replace("][", "~").Replace("[", "").Replace("]", "") ' So multiple items can be stored

        If lv_Screening.ListItems = screen_type Then Exit Sub
        lv_Screening.ListItems = screen_type
        ' The list is re-sorted after each change so that checked items move to the top.
        lv_Sort(lv_SignsSymptoms, "Put_Checks2Top")
        Add_Scrn_If_New()
        ' Any hindering item forces Fail and clears disposition 0. Clearing all the items leaves
        ' the result as it was.
        If screen_type.Length > 0 Then
            chk_ScrnRes_Fail.IsChecked = True
            chk_Disposition_0.IsChecked = False
        End If
        Update_ScreeningHistoryGrid()
        Me("Screenz") = True

        Exit Sub

    End Sub

    Private Sub tab_Scr_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles tab_Scr.SelectionChanged
        Dim screentype_no As Integer, screentype_name As String = "", not_selected As Boolean = Not Me.StudentSelected()
#Disable Warning IDE0059
        ' `Last_section` holds the last screening type plus 1. Its starting value of 1 stands for
        ' type 0, so the first selection of type 0 skips the setup and only shows the history.
        Static Last_section As Integer = 1
        Static pBusy_Updating_Screenings As Boolean
        Static Last_tab As String = "InitializedTab"
#Enable Warning IDE0059
        e.Handled = True
        ' `SelectionChanged` is a bubbling routed event, so lists and combos inside the tabs can
        ' raise it here. The busy flag blocks re-entry while the setup below changes focus and
        ' items.
        If StartUp_Shutdown OrElse prog_ctrl OrElse pBusy_Updating_Screenings Then Exit Sub
        Dim srce As TabControl = DirectCast(sender, TabControl)
        If srce.SelectedItem Is Nothing Then Exit Sub
        Dim this_item As TabItem = CType(srce.SelectedItem, TabItem)
        'This item is now coming in too soon for previously selected tab.
        If this_item.Name = Last_tab Then Exit Sub
        Last_tab = this_item.Name
        this_item = Nothing
        srce = Nothing
        Try
            pBusy_Updating_Screenings = True
            screentype_no = Get_ScreenTypeNum()
            ' An unknown type (-1), or the same type as last time, skips the setup and goes
            ' straight to refreshing the history.
            If screentype_no = -1 OrElse (Last_section - 1) = screentype_no Then GoTo exit_here
            ' The caption of the group-insert button decides the entry mode: a caption containing
            ' "Allow" gives "None", and any other caption gives "Group".
            If cmd_GrpInsert.Content.ToString.Contains("Allow") Then
                Set_ScreeningType("None")
            Else
                Set_ScreeningType("Group")
            End If
            If not_selected Then cmd_GrpInsert.Visibility = Visibility.Visible
            Dim lv_ReportLbl As String = cbo_PrintList.Text
            cbo_PrintList.Items.Clear()
            Dim last_screentype_name As String = Get_ScreenTypeName(Last_section - 1)
            screentype_name = Get_ScreenTypeName(screentype_no)

            ' The report list is rebuilt for each type. It starts with a placeholder and the
            ' general screening reports, then adds reports for the type: a BMI chart for
            ' height/weight, only "fail other" for the drug tab, and both "abnormal other" and
            ' "fail other" for the rest.
            cbo_PrintList.Add_cbo_Item("<Select Screening Report>", True)
            PrtList.Put2Cbo(cbo_PrintList, "tab_SI_Screenings", "Screenings*", "", "")
            PrtList.Put2Cbo(cbo_PrintList, "tab_SI_Screenings", "ScreeningsEval*", "", "")
            PrtList.Put2Cbo(cbo_PrintList, "tab_SI_Screenings", "Screenings", screentype_name, "")
            PrtList.Put2Cbo(cbo_PrintList, "tab_SI_Screenings", "ScrnRefer", screentype_name, "")
            Dim SelectedTab As TabItem = CType(tab_Scr.SelectedItem, TabItem)

            If SelectedTab IsNot Nothing AndAlso SelectedTab.Name = Tab_Scr_HtWt.Name Then
                PrtList.Put2Cbo(cbo_PrintList, "tab_SI_Screenings", "ChartHTWT_BMI", screentype_name, "")
            ElseIf SelectedTab IsNot Nothing AndAlso SelectedTab.Name = Tab_Scr_drug.Name Then
                PrtList.Put2Cbo(cbo_PrintList, "tab_SI_Screenings", "ScrnFailOther", screentype_name, "")
            Else
                PrtList.Put2Cbo(cbo_PrintList, "tab_SI_Screenings", "ScrnAbnOther", screentype_name, "")
                PrtList.Put2Cbo(cbo_PrintList, "tab_SI_Screenings", "ScrnFailOther", screentype_name, "")
            End If

            PrtList.Put2Cbo(cbo_PrintList, "tab_SI_Screenings", "ScrnReferAll", screentype_name, "")
            PrtList.Put2Cbo(cbo_PrintList, "tab_SI_Screenings", "ScrnMissed", screentype_name, "")
            ' For each type this sets the history grid headers and the visibility of the first
            ' group box, and moves focus to that type's first input. An unmatched type exits
            ' through `Finally` without updating `Last_section` or showing the history.
            Select Case screentype_no
                Case 0
                    If NA_Globals.ShowVisBothEyes Then
                        dg_ScrnHist_Col1.Header = "R/L Eyes"
                        dg_ScrnHist_Col2.Header = "Both Eyes"
                    Else
                        dg_ScrnHist_Col1.Header = "Right Eye"
                        dg_ScrnHist_Col2.Header = "Left Eye"
                    End If
                    gb_Screen_1.Visibility = Visibility.Visible
                    Me.Opt_Distance_1.Focus()
                Case 1
                    dg_ScrnHist_Col1.Header = "Concern?"
                    dg_ScrnHist_Col2.Header = "dB Level"
                    gb_Screen_1.Visibility = Visibility.Visible
                    Me.cbo_dbs.Focus()
                Case 2
                    dg_ScrnHist_Col1.Header = "Concern?"
                    dg_ScrnHist_Col2.Header = "Scoliometer"
                    gb_Screen_1.Visibility = Visibility.Visible
                    Me.Opt_Spinal_0.Focus()
                Case 3
                    dg_ScrnHist_Col1.Header = "Ht/Wt"
                    dg_ScrnHist_Col2.Header = "BMI"
                    gb_Screen_1.Visibility = Visibility.Hidden
                    Me.txt_HtWt_0.Focus()
                Case 4
                    dg_ScrnHist_Col1.Header = "Concern?"
                    dg_ScrnHist_Col2.Header = "Degree"
                    gb_Screen_1.Visibility = Visibility.Visible
                    Me.cbo_AcanthDegree.Focus()
                Case 5, 6
                    dg_ScrnHist_Col1.Header = "Pass/Fail"
                    dg_ScrnHist_Col2.Header = ""
                    gb_Screen_1.Visibility = Visibility.Visible
                    If screentype_no = 5 Then
                        Me.lv_ObsrvListDental.Focus()
                    Else
                        Me.lv_ObsrvListHL.Focus()
                    End If

                Case 7
                    dg_ScrnHist_Col1.Header = "Blood Press"
                    dg_ScrnHist_Col2.Header = "Pulse"
                    gb_Screen_1.Visibility = Visibility.Visible
                    Me.txt_BloodPress_0.Focus()
                Case 8
                    dg_ScrnHist_Col1.Header = "Reason"
                    dg_ScrnHist_Col2.Header = "Result"
                    gb_Screen_1.Visibility = Visibility.Visible
                    Me.txt_DrugTime.Focus()

                Case Else
                    Exit Sub
            End Select

            ' `prog_ctrl` is raised while `cbo_Under_Care` is refilled, so that handlers which
            ' check the flag ignore the programmatic item changes.
            prog_ctrl = True
            If screentype_no = 2 Then
                Me.cbo_Under_Care.Items.Clear()
                Me.cbo_Under_Care.Add_cbo_Item("")
                Me.cbo_Under_Care.Add_cbo_Item("Normal")
                Me.cbo_Under_Care.Add_cbo_Item("Scoliosis")
                Me.cbo_Under_Care.Add_cbo_Item("Kyphosis")
                Me.cbo_Under_Care.Add_cbo_Item("Other")
            ElseIf screentype_no = 4 Then
                Me.cbo_Under_Care.Items.Clear()
                Me.cbo_Under_Care.Add_cbo_Item("")
                Me.cbo_Under_Care.Add_cbo_Item("Seen by H.P.")
                Me.cbo_Under_Care.Add_cbo_Item("Not seen")
            ElseIf screentype_no = 6 OrElse Last_section = 3 OrElse Last_section = 5 Then
                If cbo_Load_from_INI(ProjStuf.INILists.GetSource("ScrnRefOutc"), Me.cbo_Under_Care, "ScrnRefOutc", True) = 0 Then
                    Me.cbo_Under_Care.Items.Clear()
                    Me.cbo_Under_Care.Add_cbo_Item("")
                    Me.cbo_Under_Care.Add_cbo_Item("Treatment")
                    Me.cbo_Under_Care.Add_cbo_Item("No Problem")
                    Me.cbo_Under_Care.Add_cbo_Item("Ref. Not Exam.")
                End If
            End If
            prog_ctrl = False

            Set4Special(screentype_no)
            Last_section = screentype_no + 1
exit_here:
            ' Both the full setup path and the skip path reach here, so the history grid is always
            ' refreshed for the current type.
            ShowScrnHistory(screentype_no)

        Catch ex As Exception
            ' `errhdlr` logs and displays the error and decides whether the exception is thrown
            ' again.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235363, "Error selecting a screening type.", ex, "No remedy is available.", "StudentInfo:tab_Scr_SelectionChanged")
            If rethrow Then Throw
        Finally
            ' Runs on every path, including the `Exit Sub` in `Case Else`. It clears the busy flag
            ' and sets `prog_ctrl` to False regardless of its value on entry.
            Me.Cursor = System.Windows.Input.Cursors.Arrow
            pBusy_Updating_Screenings = False
            prog_ctrl = False
        End Try
        Exit Sub
    End Sub

#End Region


#Region "Daily Visits Tab & Control Codes"
    ' ------------------------------------------------------------------------------------------
    ' This handles the 'Visits' listview mouse double click by calling the record detail button;
    '      if no record is checked, the last-selected record is checked first.
    ' ------------------------------------------------------------------------------------------
    Private Sub lv_Visits_GotFocus(eventSender As Object, eventArgs As System.Windows.RoutedEventArgs) Handles lv_Visits.GotFocus
        Me.DisplayInfo.Text = "Allows viewing the selected visit records. For details, click the 'Show Visit Details' button."
    End Sub

    Private Sub lv_Visits_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles lv_Visits.MouseDoubleClick
        ' Only a double-click that lands on an element inside the list counts.
        If Not GetElementFromPoint(Me.lv_Visits, e.GetPosition(Me.lv_Visits)) Is Nothing Then
            If Me.lv_Visits.Items.Count = 0 Then Exit Sub
            ' With no visit checked, the last selected visit is checked instead, but only when its
            ' index is within `disp_Visits`; otherwise nothing happens. The detail button's click
            ' handler is then called directly.
            If disp_Visits.CountChecked = 0 Then
                If lastVisitSelected < 0 OrElse lastVisitSelected >= disp_Visits.Count Then Exit Sub
                disp_Visits(lastVisitSelected).IsChecked = True
            End If
            Me.cmd_Visit_Detail_Click(Me.cmd_Visit_Detail, New System.Windows.RoutedEventArgs)
        End If
    End Sub

    Private Sub lv_Visits_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles lv_Visits.SelectionChanged
        ' Marking the event handled stops it from bubbling to the `SelectionChanged` handlers of
        ' ancestor selectors such as the tab controls.
        e.Handled = True
    End Sub

#End Region

#Region "IHP/EAP Tab & Control Codes"
    Private Sub lv_IHPsList_GotFocus(eventSender As Object, eventArgs As System.Windows.RoutedEventArgs) Handles lv_IHPsList.GotFocus
        ' set the hint label for the control.
        Me.DisplayInfo.Text = "Select the IHP/EAP that you want to review or edit. Press <Shift><Del> to delete the entry."
    End Sub
    Private Sub lv_IHPsList_KeyUp(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles lv_IHPsList.KeyUp

        ' `OK2ChangeIHPs` is tested first, on every key release. When changes are not allowed,
        ' Shift+Delete is ignored silently, with none of the beep or message that the procedures
        ' list gives.
        If OK2ChangeIHPs() AndAlso
            e.KeyboardDevice.Modifiers = Input.ModifierKeys.Shift AndAlso
            e.Key = System.Windows.Input.Key.Delete Then
            Delete_IHP(True)
        End If

    End Sub


#End Region


End Class
