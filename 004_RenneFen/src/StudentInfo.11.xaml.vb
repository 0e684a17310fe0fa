Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports NAV4_DBAcc
Imports DorvaLor

Partial Public Class StudentInfo
    Inherits Window


    '' Indicates that the program is starting up or shutting down.

    '' used to indicate that we are updating the screening radio buttons programatically.




    Private Sub chk_Corneal_NotCentered_GotFocus(sender As Object, e As RoutedEventArgs) Handles chk_Corneal_NotCentered.GotFocus
        Me.DisplayInfo.Text = "Specify whether the student passed (uncheck) or failed (check) this screening."
    End Sub

    Private Sub chk_Disposition_Changed(isChkd As Boolean, index As Integer)
        If Me.StartUp_Shutdown Then Exit Sub

        Dim cur_scrn As Screening = Me.Get_CurrentScreening()
        Dim indx As Integer

        Select Case index
            Case 0
                '' doesn't apply to the prior result. This screening represents a resolved screening.
                '' status does not appear in questionaires
                If cur_scrn.Completed = isChkd Then Exit Sub
                cur_scrn.Completed = isChkd

                '' refresh the grid for this change. no need to update the database etc, or may not have to
                indx = Me.disp_ScrnRecs.FindIndex(cur_scrn.Screening_Type, cur_scrn.Screening_Measure, cur_scrn.Screening_Date.ToString("MM/dd/yy"))
                ' The grid row is found by type, measure and the date as "MM/dd/yy" text. -1 means
                ' no row matches, and the grid row is left as is.
                If indx > -1 Then Me.disp_ScrnRecs(indx).Completed = isChkd

            Case 1
                '' doesn't apply to the prior result

                '' Referred status is tracked and appears in reports and questionaires.
                If cur_scrn.Referred = isChkd Then Exit Sub

                If isChkd Then
                    '' they are checking the referral item.
                    If cur_scrn.Result = "Pass" Then
                        ' Referred is assigned only after this prompt, so answering No leaves it
                        ' False and just unchecks the box.
                        If MessageBox.Show($"This screening has a result of 'Pass'.{CRLF}Did you mean to check off 'Referred'?", "Verify Referral", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.Yes) = MessageBoxResult.No Then
                            Me.chk_Disposition_1.IsChecked = False 'grrr, we were unchecked only to be rechecked.
                            Exit Sub
                        End If
                    End If

                    cur_scrn.Referred = isChkd  '' 1/8/2015, moved before the IF statement. 
                    ' Referral and Completed can't both be set: checking Referred clears both the
                    ' Completed flag and its box.
                    If Me.chk_Disposition_0.IsChecked Then
                        '' don't allow referral + completed.
                        cur_scrn.Completed = False
                        Me.chk_Disposition_0.IsChecked = False
                    End If
                    ' Under_Care becomes editable only as far as the screening date is editable.
                    CntrlHelpers.cbo_IsReadOnly(Me.cbo_Under_Care, Me.txt_ScrnDate.IsReadOnly)
                Else
                    '' they are unchecking the referral item.
                    cur_scrn.Referred = isChkd  '' 1/8/2015, moved before the IF statement.

                    '' remove the item if it exists. 
                    CntrlHelpers.cbo_IsReadOnly(Me.cbo_Under_Care, True)
                    ' Dropping the referral also clears Under_Care and the combo's selection, and
                    ' makes the combo read-only.
                    Me.cbo_Under_Care.SelectedIndex = -1
                    cur_scrn.Under_Care = ""
                    Generic.Send2Clock("RemScrn", $"S{Me.cur_stud.Student_Key.ToString}")
                End If

            Case 2
                '' doesn't apply to the prior result
                '' This screening needs to be done again if lost to followup or was incomplete.
                '' appears in reports and questionaires.
                If cur_scrn.ReScreen = isChkd Then Exit Sub
                If isChkd Then
                    If cur_scrn.Result = "Pass" Then
                        ' As with 'Referred', ReScreen is assigned at the end, so answering No
                        ' leaves it False and just unchecks the box.
                        If MessageBox.Show($"This screening has a result of 'Pass'.{CRLF}Did you mean to check off 'Needs to be rescreened'?", "Verify Referral", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.Yes) = MessageBoxResult.No Then
                            Me.chk_Disposition_2.IsChecked = False 'grrr, we were unchecked only to be rechecked.
                            Exit Sub
                        End If
                    End If

                    ' Rescreen and Completed can't both be set.
                    If Me.chk_Disposition_0.IsChecked Then
                        '' don't allow needs to be redone + completed.
                        cur_scrn.Completed = False
                        Me.chk_Disposition_0.IsChecked = False
                    End If
                End If

                ' Unchecking also reaches this line after the equality test above, so ReScreen
                ' always ends equal to the box.
                cur_scrn.ReScreen = isChkd
        End Select
        ' The flags change on the screening even with no student selected. Saving, the grid
        ' refresh and the "Screenz" signal happen only when a student is selected.
        If Me.StudentSelected Then
            Me.Add_Scrn_If_New()

            ' Clearing ItemsSource first forces the grid to re-read disp_ScrnRecs, whose rows were
            ' edited in place. Assigning the same list again on its own would not refresh it.
            Me.dg_ScrnHist.ItemsSource = Nothing
            Me.dg_ScrnHist.ItemsSource = Me.disp_ScrnRecs

            '' send a signal to our owner that the current task has changed.
            Me("Screenz") = True
        End If
    End Sub


    Private Sub chk_Disposition_Checked(sender As Object, e As RoutedEventArgs) Handles chk_Disposition_2.Checked, chk_Disposition_1.Checked, chk_Disposition_0.Checked
        Dim chk_dis As CheckBox = Nothing
        ' The index selects the case in chk_Disposition_Changed (0 Completed, 1 Referred, 2
        ' Rescreen). -1 is treated as a sender outside the group.
        Dim index As Integer = Share_Rpts.ResolveControlIndex(sender, chk_dis)
        If index = -1 Then Exit Sub
        If Not chk_dis.IsEnabled Then Exit Sub  '' this is a bug in WPF
        Me.chk_Disposition_Changed(True, index)
    End Sub

    Private Sub chk_Disposition_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_Disposition_2.Unchecked, chk_Disposition_1.Unchecked, chk_Disposition_0.Unchecked
        Dim chk_dis As CheckBox = Nothing
        Dim index As Integer = Share_Rpts.ResolveControlIndex(sender, chk_dis)
        If index = -1 Then Exit Sub
        If Not chk_dis.IsEnabled Then Exit Sub  '' this is a bug in WPF
        Me.chk_Disposition_Changed(False, index)
    End Sub

    Private Sub chk_Disposition_GotKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles chk_Disposition_2.GotKeyboardFocus, chk_Disposition_1.GotKeyboardFocus, chk_Disposition_0.GotKeyboardFocus
        Dim chk_dis As CheckBox = Nothing
        Dim index As Integer = Share_Rpts.ResolveControlIndex(sender, chk_dis)
        If index = -1 Then Exit Sub
        If index = 0 Then
            Me.DisplayInfo.Text = "Check if the screening is resolved and no further action is needed. If unchecked, the screening is 'open'."
        ElseIf index = 1 Then
            Me.DisplayInfo.Text = "Check if a referral was sent. Information is included in state summary report."
        ElseIf index = 2 Then
            Me.DisplayInfo.Text = "Check if this screening needs to be performed again."
        End If
        ' Marking the event handled stops it bubbling, so an enclosing element's handler doesn't
        ' replace this hint.
        e.Handled = True
    End Sub


    ''' <summary>
    ''' Processes changes to this control.
    ''' </summary>
    ''' <param name="isChkd">whether the control is now checked.</param>
    Private Sub chk_Drug_Notify_Changed(isChkd As Boolean)
        ' With the prog_ctrl guard, setting the box from code under prog_ctrl doesn't rewrite the
        ' measure.
        If Me.StartUp_Shutdown OrElse Me.prog_ctrl OrElse Not StudentSelected() Then Exit Sub
        Dim cur_scrn As Screening = Me.Get_CurrentScreening()
        '' if this is true, then we must be working with an existing screening.
        If cur_scrn.Screening_Type <> "Drug" OrElse cur_scrn.Student_Key < 1 Then Exit Sub
        ' The box maps onto Screening_Measure: checked is "Parent" and unchecked is "None". Under
        ' Option Compare Text, a stored "parent" already counts as equal.
        If isChkd Then
            '' they mean it..
            If cur_scrn.Screening_Measure = "Parent" Then Exit Sub
            cur_scrn.Screening_Measure = "Parent"
        Else
            '' they mean it..
            If cur_scrn.Screening_Measure = "None" Then Exit Sub
            cur_scrn.Screening_Measure = "None"
        End If
        Me.Add_Scrn_If_New()
        Me.Update_ScreeningHistoryGrid()    '' need to update the completed / referred status
        Me("Screenz") = True
    End Sub

    Private Sub chk_Drug_Notify_Checked(sender As Object, e As RoutedEventArgs) Handles chk_Drug_Notify.Checked
        Me.chk_Drug_Notify_Changed(True)
    End Sub
    Private Sub chk_Drug_Notify_GotKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles chk_Drug_Notify.GotKeyboardFocus
        Me.DisplayInfo.Text = "Check if the student's parents were notified of this screening."
        e.Handled = True
    End Sub

    Private Sub chk_Drug_Notify_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_Drug_Notify.Unchecked
        Me.chk_Drug_Notify_Changed(False)
    End Sub

    Private Sub chk_EyeMove_Changed(isChkd As Boolean, index As Integer)
        Dim new_res As String
        Dim new_mtyp As String = ""
        Dim cur_scrn As Screening = Me.Get_CurrentScreening()

        ' eyeMoveBusy blocks re-entry: unchecking the other box below raises its Unchecked event, which
        ' would otherwise come back here with isChkd False and clear TestRes2.
        If Me.eyeMoveBusy Then Exit Sub
        Try
            ' This is a separate flag from passFailBusy, so the Fail box checked below still reaches
            ' chk_ScrnRes_Pass_Changed while eyeMoveBusy is set. An Exit Sub inside this Try still runs
            ' Finally, so eyeMoveBusy is always reset.
            Me.eyeMoveBusy = True
            If isChkd Then
                '' test type - 0 or 1, corresponding to check type, fail or pass.
                '' we go here if the control is checked

                '' the other checkbox needs to be unchecked.
                If index = 1 Then
                    '' in the PassFail group, the pass box is index=1

                    '' we just checked here.
                    '' then go here ONLY if we just checked the passed control.

                    Me.chk_EyeMove.IsChecked = False
                    ' Index 1 is chk_NoEyeMove (see chk_EyeMove_Checked), so no eye movement
                    ' counts as a pass.
                    new_res = "Pass"
                    new_mtyp = "No eye move"
                Else
                    '' we just checked here.
                    '' then go here ONLY if we just checked the failed control.
                    Me.chk_NoEyeMove.IsChecked = False
                    new_res = "Fail"
                    new_mtyp = "Eye move"

                End If
            Else
                '' we just unchecked here.
                Me.chk_NoEyeMove.IsChecked = False
                Me.chk_EyeMove.IsChecked = False
                ' Unchecking leaves new_mtyp empty, so TestRes2 is cleared. new_res is only read
                ' by the Fail test below.
                new_res = "N/A"
            End If

            '' if its not changed, then we are done.
            If cur_scrn.TestRes2 = new_mtyp Then Exit Sub

            '' now copy the updates to the previous screening - go ahead no matter what we did above.
            cur_scrn.TestRes2 = new_mtyp

            '' if cur_scrn.Result isn't 'Fail and new_res = Fail then mark the result as failed
            If cur_scrn.Result <> "Fail" AndAlso new_res = "Fail" Then Me.chk_ScrnRes_Fail.IsChecked = True

            Me.Add_Scrn_If_New() '' in case this is a new screening.
            Me.Fill_ScreeningSpecific(cur_scrn)
            Me.Update_ScreeningHistoryGrid()

            '' send a signal to our owner that the current task has changed.
            Me("Screenz") = True

        Catch ex As Exception
            If uiTrace Then Logit.LogMulti("StudentInfo.chk_EyeMove_Changed: Error - " & ex.Message)
        Finally
            Me.eyeMoveBusy = False
        End Try
    End Sub

    Private Sub chk_EyeMove_Checked(sender As Object, e As RoutedEventArgs) Handles chk_EyeMove.Checked, chk_NoEyeMove.Checked
        If Me.StartUp_Shutdown OrElse Me.prog_ctrl OrElse Not StudentSelected() Then Exit Sub
        '' if the eyemove control is checked, then NoEyeMove has failed
        If DirectCast(sender, CheckBox).Name = "chk_NoEyeMove" Then
            Me.chk_EyeMove_Changed(True, 1)
        Else
            Me.chk_EyeMove_Changed(True, 0)
        End If
    End Sub

    Private Sub chk_EyeMove_GotKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles chk_EyeMove.GotKeyboardFocus
        Me.DisplayInfo.Text = "Specify whether the student passed (uncheck) or failed (check) this screening."
    End Sub

    Private Sub chk_EyeMove_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_EyeMove.Unchecked, chk_NoEyeMove.Unchecked
        If Me.StartUp_Shutdown OrElse Me.prog_ctrl OrElse Not StudentSelected() Then Exit Sub
        '' if we uncheck a control its either because the user clicked on this one (necessitating)
        '' the other to be selected or this control is unselected/checked and the other control sets this one to false.
        If DirectCast(sender, CheckBox).Name = "chk_NoEyeMove" Then
            Me.chk_EyeMove_Changed(False, 1)
        Else
            Me.chk_EyeMove_Changed(False, 0)
        End If
    End Sub

    Private Sub chk_NoEyeMove_GotFocus(sender As Object, e As RoutedEventArgs) Handles chk_NoEyeMove.GotFocus
        Me.DisplayInfo.Text = "Specify whether the student passed (check) or failed (uncheck) this screening."
    End Sub

    ''' <summary>
    ''' Responsible for clicking the associtated checkboxes
    ''' This occurs when the user clicks the titles above the checkboxes
    ''' in the test tables or one level (second item) when the user clicks an individual checkbox.
    ''' </summary>
    ''' <param name="isChkd"></param>
    ''' <param name="index"></param>
    ''' <remarks>This is only called by triggers when the checkbox is enabled.</remarks>
    Private Sub chk_Hearing_Caption_Changed(isChkd As Boolean, index As Integer)
        If Me.StartUp_Shutdown OrElse Me.prog_ctrl Then Exit Sub
        ' Caption k owns ear boxes 2k (chk_R) and 2k+1 (chk_L); for example, caption 2 drives
        ' boxes 4 and 5.
        Dim chk_Index = index * 2

        ' Administrators never get the ear boxes enabled, and a disabled box is stored as '.' in
        ' the hearing value.
        Dim enableIt As Boolean = isChkd AndAlso Not NA_Globals.IsAdministrator
        Dim chk_R As CheckBox = CntrlHelpers.GetControl(Me.chk_Hearing_0, chk_Index)
        Dim chk_L As CheckBox = CntrlHelpers.GetControl(Me.chk_Hearing_0, chk_Index + 1)
        chk_R.IsEnabled = enableIt
        chk_L.IsEnabled = enableIt

        '' if we are enabling the left and right boxes then enable them.
        Try
            ' prog_ctrl makes the two ear boxes' handlers return early, so the screening value is
            ' written by the two explicit calls below rather than once per box.
            Me.prog_ctrl = True
            If isChkd Then
                chk_R.IsChecked = True
                chk_L.IsChecked = True
            Else
                chk_R.IsChecked = False
                chk_L.IsChecked = False
            End If
        Catch ex As Exception

        Finally
            Me.prog_ctrl = False
        End Try

        If Me.StudentSelected Then
            ' These calls come after prog_ctrl is cleared, since chk_Hearing_Changed returns early
            ' while it is set.
            Me.chk_Hearing_Changed(isChkd, chk_Index)
            Me.chk_Hearing_Changed(isChkd, chk_Index + 1)
        End If
    End Sub

    Private Sub chk_Hearing_Caption_Checked(sender As Object, e As RoutedEventArgs) Handles chk_Hearing_Caption_0.Checked, chk_Hearing_Caption_1.Checked, chk_Hearing_Caption_2.Checked, chk_Hearing_Caption_3.Checked, chk_Hearing_Caption_4.Checked
        Dim chk_cap As CheckBox = Nothing
        Dim index As Integer = Share_Rpts.ResolveControlIndex(sender, chk_cap)
        If index = -1 OrElse Not chk_cap.IsEnabled Then Exit Sub

        Me.chk_Hearing_Caption_Changed(True, index)
    End Sub

    Private Sub chk_Hearing_Caption_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_Hearing_Caption_4.Unchecked, chk_Hearing_Caption_3.Unchecked, chk_Hearing_Caption_2.Unchecked, chk_Hearing_Caption_1.Unchecked, chk_Hearing_Caption_0.Unchecked
        Dim chk_cap As CheckBox = Nothing
        Dim index As Integer = Share_Rpts.ResolveControlIndex(sender, chk_cap)
        If index = -1 OrElse Not chk_cap.IsEnabled Then Exit Sub

        Me.chk_Hearing_Caption_Changed(False, index)
    End Sub

    Private Sub chk_Hearing_Caption_GotKeyboardFocus(eventSender As Object, e As KeyboardFocusChangedEventArgs) Handles chk_Hearing_Caption_4.GotKeyboardFocus, chk_Hearing_Caption_3.GotKeyboardFocus, chk_Hearing_Caption_2.GotKeyboardFocus, chk_Hearing_Caption_1.GotKeyboardFocus, chk_Hearing_Caption_0.GotKeyboardFocus
        Me.DisplayInfo.Text = "Mark with a check all screening test levels that were administered."
        e.Handled = True
    End Sub

    Private Sub chk_Hearing_Changed(isChkd As Boolean, index As Integer)
        Dim i As Integer
        Dim k As Integer = 0
        Dim j As Integer = 0
        '' if we are starting up or shutting down then ignore this request.
        If Me.StartUp_Shutdown OrElse Me.prog_ctrl OrElse Not StudentSelected() Then Exit Sub
        Dim cur_display As String
        Dim test_info As String = ""
        Dim test_code As String = "  " '' indicates N/A for Right/left ear for DB storage.
        Dim itm As CheckBox
        ' The value is rebuilt from all ten boxes on every call, one character per box: '.' when
        ' disabled, 'Y' when checked, 'N' otherwise. Boxes 2k and 2k+1 belong to caption k, so a
        ' caption code is added on even i only.
        For i = 0 To 9
            itm = CntrlHelpers.GetControl(Me.chk_Hearing_0, i)
            If Not itm.IsEnabled Then
                test_info &= "."
                j += 1
            ElseIf itm.IsChecked Then
                '' record the normal value
                k += 1
                test_info &= "Y"

            Else
                '' we don't have a standard value
                test_info &= "N"
            End If
            itm = Nothing
            If i Mod 2 = 0 Then
                cur_display = CntrlHelpers.GetControl(Me.chk_Hearing_Caption_0, i \ 2).Content.ToString
                If cur_display = "N/A" Then
                    '' for database storage. 
                    test_code &= "00"
                Else
                    '' eliminate the last two characters - they are usually hz.
                    cur_display = cur_display.Substring(0, cur_display.Length - 2)
                    ' Each caption adds two digits: the caption less its last two characters, as a
                    ' whole number, divided by 100. "1000Hz" gives 10 and "500Hz" gives 05. Text
                    ' that doesn't parse falls back to 0 and gives 00.
                    test_code &= (SharedFns.ParseInt(cur_display, 0) \ 100).ToString("00")
                End If
            End If
        Next
        ' The stored value is ten box characters, two spaces, then five two-digit caption codes:
        ' 22 characters in all. For example, boxes 0-2 checked, box 3 unchecked and boxes 4-9
        ' disabled, with captions 500Hz, 1000Hz, 2000Hz, N/A and N/A, give "YYYN......
        ' 0510200000".
        test_info &= test_code


        '' now write this info to the database.
        Dim cur_scrn2 As Screening = Me.Get_CurrentScreening()
        If cur_scrn2.Screening_Type = "Hearing" AndAlso cur_scrn2.Screening_Value <> test_info Then

            cur_scrn2.Screening_Value = test_info

            '' make sure that the correct trigger level is used in screening measure.
            '' although this shouldn't have to be done each time, if the user changes the db,...
            '' we don't ask the user here so......
            If cur_scrn2.Screening_Measure.StartsWith(CntrlHelpers.Get_cbo_SelectedText(Me.cbo_dbs)) = False Then
                cur_scrn2.Screening_Measure = Me.cbo_dbs.Text.Trim
            End If

            '' 1/22/2015 - added the N/A check
            '' don't overwrite an existing 'Fail'. If 'Fail' already exists, then isAbnormal function 
            '' won't be called (since the first part of the IF statement won't be processed.)
            If String.Compare(cur_scrn2.Result, "Fail", True) <> 0 AndAlso String.Compare(cur_scrn2.Result, "N/A", True) <> 0 AndAlso cur_scrn2.Is_Abnormal <> 0 Then
                '' result = pass or not performed
                cur_scrn2.Result = "Fail"
                ' Checking the Fail box runs chk_ScrnRes_Pass_Changed through its Checked handler,
                ' which also unchecks Pass and clears Completed.
                Me.chk_ScrnRes_Fail.IsChecked = True

            End If
            cur_scrn2 = Nothing

            '' this should serialize itself.
            Me.Add_Scrn_If_New()

            '' this should update all the disposition/result status.
            Me.Update_ScreeningHistoryGrid()

            '' send a signal to our owner that the current task has changed.
            Me("Screenz") = True
        End If
    End Sub


    Private Sub chk_Hearing_Checked(sender As Object, e As RoutedEventArgs) Handles chk_Hearing_0.Checked, chk_Hearing_1.Checked, chk_Hearing_2.Checked, chk_Hearing_3.Checked, chk_Hearing_4.Checked, chk_Hearing_5.Checked, chk_Hearing_6.Checked, chk_Hearing_7.Checked, chk_Hearing_8.Checked, chk_Hearing_9.Checked
        Dim chk_hr As CheckBox = Nothing
        Dim index As Integer = Share_Rpts.ResolveControlIndex(sender, chk_hr)
        If index = -1 OrElse Not chk_hr.IsEnabled Then Exit Sub '' this is a bug in WPF

        Me.chk_Hearing_Changed(True, index)
    End Sub

    Private Sub chk_Hearing_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_Hearing_9.Unchecked, chk_Hearing_8.Unchecked, chk_Hearing_7.Unchecked, chk_Hearing_6.Unchecked, chk_Hearing_5.Unchecked, chk_Hearing_4.Unchecked, chk_Hearing_3.Unchecked, chk_Hearing_2.Unchecked, chk_Hearing_1.Unchecked, chk_Hearing_0.Unchecked
        Dim chk_hr As CheckBox = Nothing
        Dim index As Integer = Share_Rpts.ResolveControlIndex(sender, chk_hr)

        If index = -1 OrElse Not chk_hr.IsEnabled Then Exit Sub '' this is a bug in WPF
        Me.chk_Hearing_Changed(False, index)
    End Sub

    Private Sub chk_Hearing_GotKeyboardFocus(eventSender As Object, e As KeyboardFocusChangedEventArgs) Handles chk_Hearing_9.GotKeyboardFocus, chk_Hearing_8.GotKeyboardFocus, chk_Hearing_7.GotKeyboardFocus, chk_Hearing_6.GotKeyboardFocus, chk_Hearing_5.GotKeyboardFocus, chk_Hearing_4.GotKeyboardFocus, chk_Hearing_3.GotKeyboardFocus, chk_Hearing_2.GotKeyboardFocus, chk_Hearing_1.GotKeyboardFocus, chk_Hearing_0.GotKeyboardFocus
        Me.DisplayInfo.Text = "Mark with a check all portions of the test that the student passed."
        e.Handled = True
    End Sub


    ''' <summary>
    ''' Processes changes to the checkboxes and updates the screening table.
    ''' </summary>
    ''' <param name="isChkd">whether the control is now checked.</param>
    Private Sub chk_LiceTreatment_Changed(isChkd As Boolean)
        If Me.prog_ctrl OrElse Not StudentSelected() Then Exit Sub
        Dim cur_txt As String
        ' A treated student is stored as Condition "Lice Treatment", an untreated one as an empty
        ' Condition.
        If isChkd Then cur_txt = "Lice Treatment" Else cur_txt = ""
        Dim cur_scrn As Screening = Me.Get_CurrentScreening()

        '' if this is true, then we must be working with an existing screening.
        If cur_scrn.Screening_Type <> "Head Lice" OrElse cur_scrn.Condition = cur_txt Then Exit Sub
        cur_scrn.Condition = cur_txt
        cur_scrn = Nothing
        Me.Add_Scrn_If_New()
        Me("Screenz") = True
    End Sub

    Private Sub chk_LiceTreatment_Checked(sender As Object, e As RoutedEventArgs) Handles chk_LiceTreatment.Checked
        Me.chk_LiceTreatment_Changed(True)
    End Sub

    Private Sub chk_LiceTreatment_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_LiceTreatment.Unchecked
        Me.chk_LiceTreatment_Changed(False)
    End Sub

    Private Sub chk_LiceTreatment_GotKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles chk_LiceTreatment.GotKeyboardFocus
        Me.DisplayInfo.Text = "Mark with a check if this student has been treated for head lice."
        e.Handled = True
    End Sub


    '' used to make sure that the eye movement boxes aren't handled unless the value changes.
    Private eyeMoveBusy As Boolean
    '' as above, but used for the pass/fail boxes.
    Private passFailBusy As Boolean

    Private Sub chk_ScrnRes_Pass_Changed(isChkd As Boolean, index As Integer)
        Dim scrn_res As String
        Dim cur_scrn As Screening = Me.Get_CurrentScreening()

        ' passFailBusy blocks re-entry from the Pass and Fail boxes that this method checks and unchecks
        ' itself. An Exit Sub inside the Try still resets passFailBusy in Finally.
        If Me.passFailBusy Then Exit Sub
        Try
            Me.passFailBusy = True
            If isChkd Then
                '' test type - 0 or 1, corresponding to check type, fail or pass.
                '' we go here if the control is checked

                '' the other checkbox needs to be unchecked.
                If index = 1 Then
                    '' in the PassFail group, the pass box is index=1

                    '' 9/20/2016 display a warning message if we are changing a referral case to 'Pass'
                    '' we just checked here.
                    '' then go here ONLY if we just checked the passed control.
                    If cur_scrn.Referred Then
                        scrn_res = $"This screening is marked as a Referral.{CRLF}Did you mean to check off 'Pass'?"
                        If MessageBox.Show(scrn_res, "Verify Referral", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.Yes) = MessageBoxResult.No Then
                            ' Unchecking Pass re-enters through its Unchecked handler and is
                            ' dropped by passFailBusy, so Result and the Fail box keep their previous state.
                            Me.chk_ScrnRes_Pass.IsChecked = False 'grrr, we were unchecked only to be rechecked.

                            Exit Sub
                        End If
                    End If

                    Me.chk_ScrnRes_Fail.IsChecked = False
                    scrn_res = "Pass"
                Else
                    '' we just checked here.

                    Me.chk_ScrnRes_Pass.IsChecked = False
                    scrn_res = "Fail"

                    '' if we failed then reset to not completed
                    If Me.chk_Disposition_0.IsChecked Then
                        ' Completed is cleared on the screening as well as on the box, because the
                        ' box's Unchecked event reaches chk_Disposition_Changed, which acts only
                        ' when Completed differs from the box.
                        cur_scrn.Completed = False
                        Me.chk_Disposition_0.IsChecked = False
                    End If
                End If
            Else
                '' we just unchecked here.

                Me.chk_ScrnRes_Pass.IsChecked = False
                Me.chk_ScrnRes_Fail.IsChecked = False
                ' With passFailBusy set, the swaps above can't get here. This branch handles a box being
                ' unchecked so that neither is left. It blanks the type-specific fields before the
                ' equality test, so they are cleared even if Result ends unchanged.
                scrn_res = "N/A"
                With cur_scrn
                    .Condition = ""
                    If .Screening_Type = "Vision" Then
                        .Screening_Value = "0:0:0"
                    ElseIf .Screening_Type = "Hearing" Then
                        ' This has the same layout as the value built in chk_Hearing_Changed: ten
                        ' '.' characters, two spaces, then one two-digit code per entry of
                        ' hearingHzLvls.
                        Dim cur_hearing_info As String = "..........  "  '' using 0 caused problems with system that had lost their data.
                        For i As Integer = 0 To hearingHzLvls.Count - 1
                            cur_hearing_info &= hearingHzLvls(i).ToString("00")
                        Next
                        .Screening_Value = cur_hearing_info
                        .Screening_Measure = "0"
                        .ExtraInfo = ""

                    Else
                        .Screening_Value = "N/A"
                        .ExtraInfo = ""
                    End If  '' the device setup is erased elsewhere.
                End With

            End If

            '' if its not changed, then we are done.
            If cur_scrn.Result = scrn_res Then Exit Sub

            '' now copy the updates to the previous screening - go ahead no matter what we did above.
            cur_scrn.Result = scrn_res

            Me.Add_Scrn_If_New() '' in case this is a new screening.
            Me.Fill_ScreeningSpecific(cur_scrn)
            Me.Update_ScreeningHistoryGrid()

            '' send a signal to our owner that the current task has changed.
            Me("Screenz") = True

        Catch ex As Exception
            If uiTrace Then Logit.LogMulti("StudentInfo.chk_ScrnRes_Pass_Changed: Error - " & ex.Message)
        Finally
            passFailBusy = False
        End Try
    End Sub

    Private Sub chk_ScrnRes_Pass_Checked(sender As Object, e As RoutedEventArgs) Handles chk_ScrnRes_Pass.Checked, chk_ScrnRes_Fail.Checked
        If Me.StartUp_Shutdown OrElse Me.prog_ctrl OrElse Not Me.StudentSelected Then Exit Sub
        '' if the pass control is checked, then index 1 fails
        If DirectCast(sender, CheckBox).Name = "chk_ScrnRes_Pass" Then
            Me.chk_ScrnRes_Pass_Changed(True, 1)
        Else
            Me.chk_ScrnRes_Pass_Changed(True, 0)
        End If
    End Sub

    Private Sub chk_ScrnRes_Pass_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_ScrnRes_Pass.Unchecked, chk_ScrnRes_Fail.Unchecked
        If Me.StartUp_Shutdown OrElse Me.prog_ctrl OrElse Not Me.StudentSelected Then Exit Sub
        '' if we uncheck a control its either because the user clicked on this one (necessitating)
        '' the other to be selected or this control is unselected/checked and the other control sets this one to false.
        If DirectCast(sender, CheckBox).Name = "chk_ScrnRes_Pass" Then
            Me.chk_ScrnRes_Pass_Changed(False, 1)
        Else
            Me.chk_ScrnRes_Pass_Changed(False, 0)
        End If
    End Sub

    Private Sub Chk_ScrnRes_Pass_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles chk_ScrnRes_Fail.GotFocus, chk_ScrnRes_Pass.GotFocus
        Me.DisplayInfo.Text = "Specify whether the student passed or failed this screening."
    End Sub


    ''' <summary>
    ''' Processes changes to the checkboxes and updates the screening table.
    ''' </summary>
    ''' <param name="isChkd">whether the control is now checked.</param>
    ''' <param name="index">index of the checkbox in the spinal group.</param>
    Private Sub chk_ScrnSpnl_Changed(isChkd As Boolean, index As Integer)
        Dim info As String
        If Me.StartUp_Shutdown Then Exit Sub
        Dim cur_scrn As Screening = Me.Get_CurrentScreening()
        '' if this is true, then we must be working with an existing screening.
        If cur_scrn.Screening_Type <> "Spinal" OrElse (cur_scrn.ExtraInfo.Substring(12 + index, 1) = "Y") = isChkd Then Exit Sub
        ' Box k is the character at zero-based position 12 + k of ExtraInfo, 'Y' or 'N'. Box 2 is
        ' position 14, so ExtraInfo must be at least 15 characters long. The test above exits when
        ' that character already matches the box.
        If isChkd Then
            info = SharedFns.RepChar(cur_scrn.ExtraInfo, 12 + index, "Y"c)
        Else
            info = SharedFns.RepChar(cur_scrn.ExtraInfo, 12 + index, "N"c)
        End If
        cur_scrn.ExtraInfo = info
        ' ExtraInfo changes even with no student selected. Only saving and the "Screenz" signal
        ' wait for one.
        If Me.StudentSelected Then
            Me.Add_Scrn_If_New()
            Me("Screenz") = True
        End If
    End Sub

    Private Sub chk_ScrnSpnl_Checked(sender As Object, e As RoutedEventArgs) Handles chk_ScrnSpnl_2.Checked, chk_ScrnSpnl_1.Checked, chk_ScrnSpnl_0.Checked
        Dim chk_sp As CheckBox = Nothing
        Dim index As Integer = Share_Rpts.ResolveControlIndex(sender, chk_sp)
        If index = -1 OrElse Not chk_sp.IsEnabled Then Exit Sub '' this is a bug in WPF
        Me.chk_ScrnSpnl_Changed(True, index)
    End Sub

    Private Sub chk_ScrnSpnl_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_ScrnSpnl_2.Unchecked, chk_ScrnSpnl_1.Unchecked, chk_ScrnSpnl_0.Unchecked
        Dim chk_sp As CheckBox = Nothing
        Dim index As Integer = Share_Rpts.ResolveControlIndex(sender, chk_sp)
        If index = -1 OrElse Not chk_sp.IsEnabled Then Exit Sub '' this is a bug in WPF

        Me.chk_ScrnSpnl_Changed(False, index)
    End Sub

    Private Sub chk_ScrnSpnl_GotKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles chk_ScrnSpnl_2.GotKeyboardFocus, chk_ScrnSpnl_1.GotKeyboardFocus, chk_ScrnSpnl_0.GotKeyboardFocus
        Me.DisplayInfo.Text = "Check here if this Spinal condition was observed."
        e.Handled = True
    End Sub


    Private Sub chk_IHPMedOrders_Changed(isChkd As Boolean)
        Dim ihpObj As IHP = Me.Get_CurrentIHP()
        ' Only a real change is written and flagged, and it is flagged with "IHPz" rather than
        ' "Screenz".
        If ihpObj.Med_OrdersOnFile = isChkd Then Exit Sub
        ihpObj.Med_OrdersOnFile = isChkd
        ihpObj.IsNew = False
        ihpObj = Nothing

        '' send a signal to our owner that the current task has changed.
        Me("IHPz") = True

    End Sub

    Private Sub chk_IHPMedOrders_Checked(sender As Object, e As RoutedEventArgs) Handles chk_IHPMedOrders.Checked
        Me.chk_IHPMedOrders_Changed(True)
    End Sub

    Private Sub chk_IHPMedOrders_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_IHPMedOrders.Unchecked
        Me.chk_IHPMedOrders_Changed(False)
    End Sub

    Private Sub chk_IHP_MedOrds_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles chk_IHPMedOrders.GotFocus
        Me.DisplayInfo.Text = "Check here if the physician’s orders for this IHP are on file."
    End Sub

    Private Sub opt_Female_Checked(sender As Object, e As RoutedEventArgs) Handles opt_Female.Checked
        ' The header is set before the equality exit, so it follows the selection even when the
        ' stored gender already matches. "Student" is flagged only on a real change.
        Me.exp_Gender.Header = "Female"
        If cur_stud.Gender = "F" Then Exit Sub
        cur_stud.Gender = "F"
        Me("Student") = True
    End Sub

    Private Sub opt_Gender_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles opt_Male.GotFocus, opt_Female.GotFocus
        Me.DisplayInfo.Text = "Select the appropriate gender of this student."
    End Sub

    Private Sub opt_Male_Checked(sender As Object, e As RoutedEventArgs) Handles opt_Male.Checked
        ' As for Female: the header always follows the selection, and the record is flagged only
        ' when Gender changes.
        Me.exp_Gender.Header = "Male"
        If cur_stud.Gender = "M" Then Exit Sub
        cur_stud.Gender = "M"
        Me("Student") = True

    End Sub
End Class
