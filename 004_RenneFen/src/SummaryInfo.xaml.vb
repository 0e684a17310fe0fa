' Event handlers for the student window's combo boxes. The teacher combo reconciles the student's
' grade with the new teacher's grade and saves the student. The alert/allergy combo renames the
' selected entry, rejecting a duplicate name of the same type. The medication combos re-key,
' re-number or re-strength the current medication and rebuild its dose and tracking displays. The
' "show" filter combos refill their lists, and the procedure combos show help text. All these
' handlers share the prog_ctrl and StartUp_Shutdown flags, which suppress handling while code is
' changing controls, along with cur_stud and the display collections that must stay in step with
' its lists. Option Compare Text makes every "=" and "<>" string test here case-insensitive.
Option Compare Text

Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Media.Animation
Imports NAV4_DBAcc
Imports DorvaLor


Partial Public Class StudentInfo
    Inherits System.Windows.Window





    ''' <summary>
    ''' Runs when the user picks a teacher. If the teacher key really changed, the grade is
    ''' reconciled with the teacher's grade: it is kept, prompted for, or forced. The references and
    ''' the student record are then saved. Guards at the top skip startup/shutdown, programmatic
    ''' changes and re-entry.
    ''' </summary>
    Private Sub cbo_Teacher_1_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) _
            Handles cbo_Teacher_1.SelectionChanged

        ' Static, so it keeps its value across calls and acts as a re-entrancy guard. It is set
        ' before the Try and cleared in the Finally, so a nested SelectionChanged raised while
        ' this runs is ignored.
        Static Looping As Boolean
        ' errloc records how far execution got and is put into the error message at the handler's
        ' Catch, so a logged failure shows which step threw.
        Dim errloc As Integer = 0, new_text As String
        ' prog_ctrl's value on entry, which the inner Finally blocks put back after temporarily
        ' forcing prog_ctrl to True.
        Dim loc_bypc As Boolean = prog_ctrl
        e.Handled = True

        If StartUp_Shutdown Then
            Exit Sub
        End If
        If prog_ctrl Then
            Exit Sub
        End If
        If Looping Then
            Exit Sub
        End If
        Looping = True
        Try
            errloc = 1
            Dim new_teacher_key As Integer = Get_cbo_SelectedKey(cbo_Teacher_1)
            errloc = 2
            If cur_stud.Teacher_Key = new_teacher_key Then
                errloc = 16
                ' Exit Sub inside the Try still runs the outer Finally, so the cursor is restored
                ' and Looping is cleared before returning.
                Exit Sub
            Else
                cur_stud.Teacher_Key = new_teacher_key
            End If
            'OK, new teacher selection - but we have some tasks to do:
            'Is the student's grade still correct??
            Dim cur_teach As Teacher
            ' Teacherlst_All supplies the record of the newly selected teacher, used only for its
            ' Grade and Grade_too values in the checks below.
            cur_teach = Teacherlst_All.Get_Teacher_Rec(new_teacher_key)
            errloc = 17
            ' The branches are tested in order. A teacher grade of -9 leaves the student alone. A
            ' student grade equal to either teacher grade is kept: student 3, teacher Grade 4,
            ' Grade_too 3 stays 3. A different student grade that is not -9 prompts: student 2,
            ' teacher 4 asks to change to 4. A student grade of -9 is replaced without asking.
            If cur_teach.Grade = -9 Then
                'Do not bother changing the grade
            ElseIf cur_stud.Grade = cur_teach.Grade Then
                'Do not bother changing the grade
            ElseIf cur_stud.Grade = cur_teach.Grade_too AndAlso cur_stud.Grade <> -9 Then
                'Do not bother changing the grade
            ElseIf cur_stud.Grade <> -9 Then
                SoundBeep()
                new_text = "This student currently is assigned to grade: " & cur_stud.Grade.ToString & CRLF
                new_text &= "This teacher is assigned to grade: " & cur_teach.Grade.ToString & CRLF & CRLF
                new_text &= "Is it OK to change this student's grade to " & cur_teach.Grade.ToString & "?"
                ' The default button is No. On No the student keeps the old grade and focus moves
                ' to the grade combo, but the new teacher key is still saved below.
                If MessageBoxResult.No = MessageBox.Show(new_text, "Verify Grade Change", MessageBoxButton.YesNo,
                                                        MessageBoxImage.Question, MessageBoxResult.No) Then
                    errloc = 21
                    cbo_Grade_1.Focus()
                Else
                    cur_stud.Grade = cur_teach.Grade
                    errloc = 22
                    Try
                        ' prog_ctrl is raised so that selection handlers testing it, as the ones
                        ' in this class do, treat the index change on the grade combo as
                        ' programmatic.
                        prog_ctrl = True
                        new_text = Convert_Grade(cur_stud.Grade)
                        ' The grade combo is located by its item text, so the numeric grade goes
                        ' through Convert_Grade before Get_cbo_index searches for it.
                        cbo_Grade_1.SelectedIndex = Get_cbo_index(cbo_Grade_1, new_text)
                        errloc = 23
                    Catch ex As Exception
                        errloc = 24
                        ' A failure here is logged only when uiTrace is on, and processing
                        ' continues to the save below rather than aborting.
                        If uiTrace Then Logit.LogMulti("StudentInfo.cbo_Teacher_SelectedIndexChanged: Error(2) - " & ex.Message)
                    Finally
                        prog_ctrl = loc_bypc
                    End Try
                End If
            Else
                'Guess we have to fix the grade to match the newly selected teacher
                cur_stud.Grade = cur_teach.Grade
                errloc = 18
                Try
                    prog_ctrl = True
                    new_text = Convert_Grade(cur_stud.Grade)
                    cbo_Grade_1.SelectedIndex = Get_cbo_index(cbo_Grade_1, new_text)
                    errloc = 19
                Catch ex As Exception
                    errloc = 20
                    If uiTrace Then Logit.LogMulti("StudentInfo.cbo_Teacher_SelectedIndexChanged: Error(1) - " & ex.Message)
                Finally
                    prog_ctrl = loc_bypc
                End Try
            End If


            errloc = 25
            ' Runs after the grade is settled, so the references and the saved record carry the
            ' final teacher key and grade.
            Update_Student_Refs(cur_stud.Student_Key, cur_stud.Grade, cur_stud.Teacher_Key)
            errloc = 26
            ' Sets the window's indexed "Student" flag before the record is written.
            Me("Student") = True
            If uiTrace Then Logit.LogMulti("StudentInfo.cbo_Teacher_1_SelectionChanged: calling Update_Student_Rec function")
            Update_Student_Rec(cur_stud)
            errloc = 27

        Catch ex As Exception
            ' HandleError logs and displays the error with errloc and decides whether the
            ' exception is re-raised. Throw keeps the original stack.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235361, "Error validating teacher selection (location=" & errloc.ToString & ").", ex,
                                    "No remedy is available.", "StudentInfo:cbo_Teacher_1_SelectedIndexChanged")
            If rethrow Then
                Throw
            End If
        Finally
            ' Every exit path, including the early Exit Sub, resets the cursor and releases the
            ' re-entrancy guard.
            Me.Cursor = Cursors.Arrow
            Looping = False
        End Try

    End Sub

    ''' <summary>
    ''' Like the other GotFocus handlers in this class, it only places help text in DisplayInfo.
    ''' </summary>
    Private Sub cbo_AA2_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) _
            Handles cbo_AA2.GotFocus

        DisplayInfo.Text = "Select from the alerts/allergies listed. Alerts/Allergies may be added on the 'Lists' " &
            "tab in the administrative area."
    End Sub

    '17.03.24  This sub may never fire because the ComboBox has the IsReadOnly property set to True!!
    Private Sub cbo_AA2_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) _
            Handles cbo_AA2.SelectionChanged

        ' Renames the selected alert/allergy to the combo's text and sets its type from the
        ' Allergy option button. It then updates the matching display row and rebinds the list. If
        ' the name already exists with the same type, it offers to jump to that entry instead.
        ' Static Looping blocks re-entry from the combo changes made inside.
        Static Looping As Boolean = False
        Dim msg As String, res As MessageBoxResult, new_index As Integer
        Dim new_text As String, current_index As Integer
        Dim found_alert As AlertGeneral

        e.Handled = True
        ' Read-only or view-only users cannot change entries, and programmatic or startup/shutdown
        ' changes are ignored.
        If Looping OrElse prog_ctrl OrElse StartUp_Shutdown OrElse Me.cbo_AA2.IsReadOnly Then Exit Sub
        If NA_Globals.UserLevel = AccessLevel.ViewOnly Then     '17.06.27
            Exit Sub
        End If
        Try
            Looping = True
            ' The index points into cur_stud.Alertz2. Negative means no row is selected. An index
            ' at or past Count means the selected row has no backing record, so the user is told
            ' to pick one.
            current_index = GetCurrentAlert2Index()
            If current_index < 0 Then
                Exit Sub
            End If
            If current_index >= cur_stud.Alertz2.Count Then
                msg = "Please select an Alert/Allergy row from the list in the upper left portion of the tab."
                ShowMsg(msg, "Alert/Allergy record must be selected")
                Exit Sub
            End If

            found_alert = cur_stud.Alertz2(current_index)

            ' An entry whose notes are all confidential cannot be renamed; the change is refused
            ' with a beep.
            If found_alert.Notes.areAllConfidential Then
                SoundBeep()
                Exit Sub
            End If

            'It must be a NEW alert/allergy name!!
            Dim first_selected_rec As Integer
            first_selected_rec = disp_AlertsAllergies.FirstSelectedIndex
            new_text = Get_cbo_SelectedText(cbo_AA2)
            ' Under Option Compare Text this test ignores case, so changing "Peanut" to "peanut"
            ' counts as no change and exits.
            If found_alert.AlertAllergy = new_text Then Exit Sub

            Dim new_alert_type As String, k As Integer
            new_alert_type = found_alert.Alert_Type

            ' Duplicate check on name plus type, both ignoring case. The current record cannot
            ' match itself here because its name already differs from new_text.
            For k = 0 To cur_stud.Alertz2.Count - 1
                If String.Compare(new_text, cur_stud.Alertz2(k).AlertAllergy, StringComparison.InvariantCultureIgnoreCase) = 0 _
                        AndAlso String.Compare(new_alert_type, cur_stud.Alertz2(k).Alert_Type, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                    msg = "There is already an Alert or Allergy '" & new_text & "'." & CRLF & CRLF
                    msg &= "Press 'OK' to bring up this record, or" & CRLF
                    msg &= "Press 'Cancel' to stay here and select a different Alert/Allergy."
                    res = MessageBox.Show(msg, "Alert/Allergy already entered", MessageBoxButton.OKCancel,
                                      MessageBoxImage.Question, MessageBoxResult.Cancel)
                    ' OK jumps to the existing entry: its row is looked up by Proc_Name in the
                    ' current display list.
                    If res = MessageBoxResult.OK Then
                        Dim i As Integer, j As Integer = -1
                        For i = 0 To disp_AlertsAllergies.Count - 1
                            If String.Compare(new_text, disp_AlertsAllergies(i).Proc_Name, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                                j = i
                                Exit For
                            End If
                        Next
                        If j = -1 Then
                            'Need to display All on the main list and search for the newly selected Alert. This logic
                            ' comes from the cbo_ShowAA2s_SelectionChanged sub since we set the cbo_ShowAA2s to All.
                            Me.cbo_ShowAA2s.SelectedIndex = 2
                            For i = 0 To disp_AlertsAllergies.Count - 1
                                If String.Compare(new_text, disp_AlertsAllergies(i).Proc_Name, StringComparison.InvariantCultureIgnoreCase) = 0 Then
                                    j = i
                                    Exit For
                                End If
                            Next
                        End If
                        ' When neither search finds the row, only a log entry is written and the
                        ' selection is left as is.
                        If j = -1 Then
                            Put2LogFile("StudentInfo.cbo_AA2_SelectionChanged: Error locating Alert.")
                        Else
                            disp_AlertsAllergies.deSelectAll(Me.lv_AA2sList)
                            Me.lv_AA2sList.SelectedIndex = j
                        End If
                    Else
                        ' Cancel clears the combo and blanks the record's name. The
                        ' SelectionChanged this raises is ignored because Looping is still True.
                        Me.cbo_AA2.SelectedIndex = -1
                        Me.cbo_AA2.Text = ""
                        found_alert.AlertAllergy = ""
                    End If
                    Exit Sub
                End If
            Next
            'OK, if the Alert/Allergy name is blank and the notes are all confidential we don't care.
            If new_text.Trim.Length <> 0 OrElse Not found_alert.Notes.areAllConfidential Then
                found_alert.AlertAllergy = new_text
                If Me.opt_AA2_Allergy.IsChecked Then
                    found_alert.Alert_Type = "Allergy"
                Else
                    found_alert.Alert_Type = "Alert"
                End If
                Me.cbo_AA2.Tag = new_text
            End If
            Me("Alertz") = True

            ' The display row is found by the record's Alert_No, renamed, and made the only
            ' selected row.
            new_index = disp_AlertsAllergies.FindIndex(found_alert.Alert_No)

            Dim disp_rec As dispProc
            disp_rec = disp_AlertsAllergies(new_index)

            disp_rec.Proc_Name = new_text

            disp_AlertsAllergies.deSelectAll(Me.lv_AA2sList)
            disp_rec.IsSelected = True

            'Both lists are set to the same collection.
            'Clear and refill the disp_Allergies collection and the lvAllergies list

            Me.lv_AA2sList.ItemsSource = Nothing
            Me.lv_AA2sList.ItemsSource = disp_AlertsAllergies
            Me.lv_AA2sList.SelectedIndex = disp_AlertsAllergies.FirstSelectedIndex

            Me.cmd_AA2Chg.Visibility = Visibility.Collapsed

            Set_Access_AA2s(True)
            Me.cmd_AA2Chg.Visibility = Visibility.Collapsed
            AssureAA2Additions()

        Catch ex As Exception
            ' Errors are only written to the log file; nothing is shown to the user.
            Put2LogFile("StudentInfo.cbo_AA2: Error - " & ex.Message)
        Finally
            Looping = False
        End Try
    End Sub

    Private Sub cbo_ShowAA2s_GotFocus(sender As Object, e As RoutedEventArgs) _
            Handles cbo_ShowAA2s.GotFocus

        DisplayInfo.Text = "Selection determines which Alerts/Allergies are displayed in main list."
    End Sub

    ''' <summary>
    ''' Refills the alerts/allergies list for the new filter. When a row is selected, its Alert_No
    ''' is passed so the refill can keep that entry in view. The change button is hidden when the
    ''' list ends up empty and left as it was otherwise.
    ''' </summary>
    Private Sub cbo_ShowAA2s_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) _
            Handles cbo_ShowAA2s.SelectionChanged

        'This combobox handles which results will be displayed in the main list of Student Alerts/Allergies.
        e.Handled = True
        If StartUp_Shutdown OrElse prog_ctrl Then Exit Sub
        Dim k As Integer = GetCurrentAlert2Index() 'Get index of currently selected record.
        If k > -1 Then
            Fill_AA2slv(cur_stud.Alertz2(k).Alert_No, False)
        Else
            Fill_AA2slv()
        End If
        If Me.lv_AA2sList.Items.Count > 0 Then
        Else
            Me.cmd_AA2Chg.Visibility = Visibility.Collapsed
        End If

    End Sub



    Private Sub cbo_Medlist_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) _
            Handles cbo_Medlist.GotFocus

        ' Hides the overlay that the LostKeyboardFocus handler shows over an empty medication
        ' combo.
        Me.txt_Medlist.Visibility = Visibility.Collapsed
        DisplayInfo.Text = "Select a medication for this student. To remove the med, select it in the list above and then press <Shift><Del>."

    End Sub

    Private Sub cbo_Medlist_LostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) _
            Handles cbo_Medlist.LostKeyboardFocus

        ' Index 0 counts as no medication, matching the selection handler, which ignores index 0.
        ' The overlay takes the combo's width so it covers it with the required-field brush.
        If Me.cbo_Medlist.SelectedIndex < 1 AndAlso Not Me.cbo_Medlist.IsReadOnly Then
            txt_Medlist.Width = cbo_Medlist.Width
            txt_Medlist.Background = brush_Required
            txt_Medlist.Visibility = Visibility.Visible
        End If
    End Sub

    ''' <summary>
    ''' Assigns the picked medication to the current regimen. If the current medication is not the
    ''' student's, a new record and a new top display row are created. Otherwise the existing
    ''' display row is reused. The record then gets the new Med_Key and the next free Med_No, and
    ''' its doses and tracking entries are re-keyed to match.
    ''' </summary>
    Private Sub cbo_Medlist_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) _
            Handles cbo_Medlist.SelectionChanged

        Dim index As Integer, med_idx As Integer, new_med As MedGeneral
        e.Handled = True
        If StartUp_Shutdown OrElse prog_ctrl Then Exit Sub
        If uiTrace Then logit.LogMulti("StudentInfo:cbo_Medlist_SelectionChanged-Entering")

        index = cbo_Medlist.SelectedIndex
        ' Index 0 and -1 are not medications and are ignored.
        If index <= 0 Then Exit Sub
        If uiTrace Then logit.LogMulti("StudentInfo:cbo_Medlist_SelectionChanged-Index selected: " & index.ToString)

        Dim m_name As String, dsp_med As dispMed

        m_name = Get_cbo_SelectedText(cbo_Medlist)

        ' Any code suffix starting at " [" is dropped: "Aspirin [X1]" becomes "Aspirin".
        med_idx = m_name.IndexOf(" [")  '29.03.14 Find possible index of starting Med code character
        If med_idx > -1 Then
            m_name = m_name.Substring(0, med_idx).Trim
        End If

        dsp_med = New dispMed

        new_med = Get_CurrentMedication()
        ' A Student_Key mismatch means there is no current medication for this student, so a new
        ' record is added and its display row is inserted at the top.
        If new_med.Student_Key <> cur_stud.Student_Key Then
            new_med = cur_stud.Medz.InitializeAndAdd(cur_stud.Student_Key)
            dsp_med.Student_Key = cur_stud.Student_Key
            dsp_med.Med_Code = m_name   'Med_Code
            If disp_Meds.Count = 0 Then
                disp_Meds.Add(dsp_med)
            Else
                disp_Meds.Insert(0, dsp_med)
            End If
        Else
            ' The display row is found by the record's old key and number before they are
            ' overwritten below. If none matches, dsp_med stays the new detached dispMed.
            med_idx = disp_Meds.FindIndex(new_med.Med_Key, new_med.Med_No)

            If med_idx <> -1 Then dsp_med = disp_Meds(med_idx)
        End If

        Dim new_med_key As Short, copied_med_no As Integer
        ' Each combo item must be a ComboBoxItem whose Tag holds the medication key. A non-numeric
        ' Tag parses as 0.
        new_med_key = CShort(ParseInt(CType(Me.cbo_Medlist.Items(index), System.Windows.Controls.ComboBoxItem).Tag.ToString, 0))
        ' The record is taken off new_med_key while the highest Med_No under that key is looked
        ' up. If the highest is 2, this regimen becomes 3.
        new_med.Med_Key = -1
        med_idx = cur_stud.Medz.GetHighestMed_No(new_med_key)
        new_med.Med_Key = new_med_key
        new_med.Med_No = med_idx + 1

        dsp_med.Med_Key = new_med.Med_Key
        dsp_med.Med_No = new_med.Med_No
        dsp_med.RegimenNo = new_med.Med_No.ToString
        dsp_med.Med_Code = m_name

        ' Each dose takes the new key and number, and its Seq_No comes from GetHighestSeq_No for
        ' the new Med_No at that moment. Dose_No is then recalculated from those fields.
        For med_idx = 0 To new_med.Doses.Count - 1
            With new_med.Doses(med_idx)
                .Med_Key = new_med.Med_Key
                .Med_No = new_med.Med_No
                copied_med_no = new_med.Doses.GetHighestSeq_No(new_med.Med_No)
                .Seq_No = CShort(copied_med_no)
                .Dose_No = .Calc_Dose_No()
            End With
        Next

        For med_idx = 0 To new_med.Tracking.Count - 1
            With new_med.Tracking(med_idx)
                .Med_Key = new_med.Med_Key
                .Med_No = new_med.Med_No
            End With
        Next

        ' With the keys settled, the dose/track displays, the list row and the detail panel are
        ' all rebuilt from the updated record.
        Bld_DosesTracks_Disps(new_med)
        Me("Medz") = True

        Upd_MedslvRow()

        Fill_Med_Data(new_med)

        DisplayMedSubData(new_med)

        Me.cmd_MedChg.Visibility = Visibility.Collapsed

        Do_Events()

        If uiTrace Then logit.LogMulti("StudentInfo:cbo_Medlist_SelectionChanged-Leaving")
    End Sub

    Private Sub cbo_MedMeasure_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) _
            Handles cbo_MedMeasure.GotFocus

        Dim msg As String
        If Not Me.cbo_MedMeasure.IsReadOnly Then
            ' While the combo is editable, a strength unit cannot be chosen before a medication,
            ' so focus is sent back to the medication list.
            If Get_CurrentMedication().Med_Key < 1 Then
                msg = "Please select a medication before specifying the strength."
                ShowMsg(msg, "Medication Needed")
                Me.cbo_Medlist.Focus()
                Exit Sub
            End If
        End If
        DisplayInfo.Text = "Select the unit used for this strength."

    End Sub

    'Fires when the Med_Measure combobox selection changes - as when someone clicks on a line in the drop down combo list
    Private Sub cbo_MedMeasure_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) _
            Handles cbo_MedMeasure.SelectionChanged
        'Check the current med's strength. If blank, we can put in either the new measure or the new cost and 
        '  change the med's strength. If it already has a strength and Num_Given is empty, replace the measure portion
        '  (anything after the leading number(s)) of the name. If Num_Given is also present, we need to launch
        '  a new child window (later: popup) that gives the users the option of modifying the current medication's
        '  strength (which will affect all students having that med) or making a new medication with the revised
        'strength.
        Dim New_Measure As String, Num_Given As String = ""

        ' Applies a new strength unit. A Not-Applicable style entry becomes a space plus its text
        ' and clears the number box. An entry with no leading number marks the number box as
        ' required. For an existing medication it switches to a matching record or creates a new
        ' regimen, then stores and saves the strength.
        e.Handled = True

        If StartUp_Shutdown OrElse prog_ctrl Then Exit Sub

        If prog_ctrl OrElse Me.cbo_MedMeasure.IsReadOnly Then Exit Sub
        If Me.cbo_MedMeasure.SelectedIndex = -1 Then Exit Sub

        ' Get_Strength builds the full strength string from the strength controls, so New_Measure
        ' includes the number as well as the unit.
        New_Measure = Me.Get_Strength   '29.02.24

        Dim Nos_From_Text As String  '18.02.24 first capture the leading numeric characters of the string
        If isStrength_NA(New_Measure, Num_Given) Then     'See if its a NA type entry
            New_Measure = " " & Num_Given '27.04.15 changed leading space to blank
            Me.txt_MedNum.Text = ""
            Me.txt_MedNum.Background = brush_Window

        Else

            Nos_From_Text = ""

            ' "250 mg" yields "250". An entry such as "mg" yields an empty string, so the number
            ' box is flagged as required.
            Nos_From_Text = Share_Rpts.GetLeadingNos(New_Measure).Trim '07.04.23
            If Nos_From_Text.Length = 0 Then Me.txt_MedNum.Background = brush_Required

        End If

        Dim new_med As MedGeneral = Get_CurrentMedication()    '24.02.26

        ' A new medication takes the strength directly. An existing one with the same Med_Key at
        ' the new strength is switched to with Substitute_MedRec. Otherwise a new regimen is
        ' requested.
        If Not new_med.IsNew Then

            Dim Check_Index As Integer = 1
            Check_Index = cur_stud.Medz.Get_Index(new_med.Med_Key, New_Measure)

            If -1 <> Check_Index Then       '17.01.30
                Substitute_MedRec(New_Measure, True)
                new_med = Get_CurrentMedication()   '24.02.26
            Else
                'If a record does not currently exist, then we must launch a new record with 
                'this name if the user agrees (that is, the answer is True)
                'only 1 regimen is created here or proc records need to be updated. (regimen =1)

                Dim reply2 As Integer, disp_med As New dispMedDose
                '18.02.24 For Measure change, we must make sure that the subsequent combobox has the current selection
                'so, instruct the Cre8NewRegiment code to handle that correctly. 
                reply2 = Cre8NewRegimen(new_med, disp_med, -1, New_Measure)

                ' Any result other than 1 puts the previous strength back into the controls and
                ' returns without saving anything.
                If 1 <> reply2 Then
                    Dim messedup As Integer = -1
                    Me.Put_Strength(messedup, new_med.Strength, True)

                    Exit Sub
                End If
            End If
        End If

        'OK, record whatever changed their mind had as is
        new_med.Strength = New_Measure

        ' The dose and track displays are rebuilt only when UpdateMedStrength reports True.
        If UpdateMedStrength(new_med) Then
            Bld_DosesTracks_Disps(new_med)
        End If

        Me.cbo_MedMeasure.Background = brush_Window

        Me("Medz") = True

        new_med.Modified("General") = True

        Upd_MedslvRow()

    End Sub

    Private Sub cbo_MedRelease_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) _
            Handles cbo_MedRelease.GotFocus

        Dim msg As String
        If Not Me.cbo_MedRelease.IsReadOnly Then
            If Get_CurrentMedication().Med_Key < 1 Then
                msg = "Please select a medication before specifying the strength."
                ShowMsg(msg, "Medication Needed")
                Me.cbo_Medlist.Focus()
                Exit Sub
            End If
        End If
        DisplayInfo.Text = "Select the release rate used for this strength."

    End Sub

    'Fires when the Med_Release combobox selection changes - as when someone clicks on a line in the drop down combo list
    Private Sub cbo_MedRelease_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) _
            Handles cbo_MedRelease.SelectionChanged

        Dim New_Release As String, current_med As MedGeneral

        e.Handled = True
        If StartUp_Shutdown OrElse prog_ctrl Then Exit Sub

        If Me.cbo_MedRelease.SelectedIndex = -1 Then Exit Sub

        New_Release = Me.Get_Strength

        current_med = Get_CurrentMedication()

        If current_med.Strength <> New_Release Then
            If Not current_med.IsNew Then       'Not sure about this line....
                Dim Check_Index As Integer = 1

                Check_Index = cur_stud.Medz.Get_Index(current_med.Med_Key, New_Release)

                If -1 <> Check_Index Then
                    ' The current medication is re-read after the substitution, so the strength is
                    ' written to the record that replaced it.
                    Substitute_MedRec(New_Release, True)  'This handles updating the Med_Last record's strength
                    '  component with what is in the strength combos.
                    current_med = Get_CurrentMedication()
                Else
                    'If a record does not currently exist, then we must launch a new record with 
                    'this name if the user agrees (that is, the answer is True)
                    'only 1 regimen is created here or proc records need to be updated. (regimen =1)

                    Dim reply2 As Integer, disp_med As New dispMedDose

                    reply2 = Cre8NewRegimen(current_med, disp_med, -1, New_Release)

                    If 1 <> reply2 Then
                        Dim messedup As Integer = -1
                        Me.Put_Strength(messedup, current_med.Strength, True)

                        Exit Sub
                    End If
                End If
            End If

            current_med.Strength = New_Release

            If UpdateMedStrength(current_med) Then
                Bld_DosesTracks_Disps(current_med)
            End If

            Me("Medz") = True

            current_med.Modified("General") = True

            Upd_MedslvRow()
        End If

    End Sub

    Private Sub cbo_ShowMeds_GotFocus(sender As Object, e As RoutedEventArgs) _
            Handles cbo_ShowMeds.GotFocus

        DisplayInfo.Text = "Selection determines which medications are displayed in main meds list."
    End Sub

    ''' <summary>
    ''' Refills the medication list for the new filter. The selected record's Med_Key and Med_No are
    ''' passed so the refill can keep that regimen selected. The change button is shown only if rows
    ''' remain and OK2ChangeMeds allows it.
    ''' </summary>
    Private Sub cbo_ShowMeds_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) _
            Handles cbo_ShowMeds.SelectionChanged

        'This combobox handles which results will be displayed in the main list of Student Meds/Alerts (Meds in the Meds_Last table).
        e.Handled = True
        If StartUp_Shutdown OrElse prog_ctrl Then Exit Sub
        Dim k As Integer = Get_MedIndex()   'Get index of currently selected record.
        If k > -1 Then
            Fill_Medslv(cur_stud.Medz(k).Med_Key, cur_stud.Medz(k).Med_No)
        Else
            Fill_Medslv()
        End If
        If Me.lv_MedsList.Items.Count > 0 AndAlso OK2ChangeMeds() Then

            Me.cmd_MedChg.Visibility = Windows.Visibility.Visible

        Else
            Me.cmd_MedChg.Visibility = Windows.Visibility.Collapsed

        End If

    End Sub


    ''' <summary>
    ''' The five procedure combos share this handler. ResolveControlIndex turns the sender into its
    ''' position, with -1 for an unknown sender. Help text is then chosen by procedure number and
    ''' position: procedure 3 at position 2 shows the duration-units hint.
    ''' </summary>
    Private Sub cbo_ProcCbo_GotFocus(sender As Object, e As RoutedEventArgs) _
            Handles cbo_ProcCbo_0.GotFocus, cbo_ProcCbo_3.GotFocus, cbo_ProcCbo_1.GotFocus, cbo_ProcCbo_2.GotFocus, cbo_ProcCbo_4.GotFocus
        Dim my_cb As ComboBox = Nothing, my_index As Integer

        my_index = Share_Rpts.ResolveControlIndex(sender, my_cb)

        If my_index = -1 Then Exit Sub

        ' Procedures 4, 9, 10, 14 and 22 show one text for any position. Cases with no statements
        ' leave DisplayInfo unchanged.
        Select Case Get_ProcNum()

            Case 1

                If my_index = 0 Then
                    DisplayInfo.Text = "Select the catheter size that will be used for this procedure."
                ElseIf my_index = 3 Then
                    DisplayInfo.Text = "Select the tracheostomy type that will be used for this procedure."
                Else
                    Exit Sub
                End If

            Case 2


            Case 3
                If my_index = 0 Then
                    DisplayInfo.Text = "Select the feeding method that will be used for this procedure."
                ElseIf my_index = 1 Then
                    DisplayInfo.Text = "Select the feeding solution measure (units) that will be used."
                ElseIf my_index = 2 Then
                    DisplayInfo.Text = "Select the feeding duration units that will be used for this procedure."
                ElseIf my_index = 3 Then
                    DisplayInfo.Text = "Select the flush type that will be used for this procedure."
                ElseIf my_index = 4 Then
                    DisplayInfo.Text = "Select the volume measure that will be used for this procedure."
                Else
                    Exit Sub
                End If

            Case 4
                DisplayInfo.Text = "Select the Ostomy type that will be used for this procedure."

            Case 5
                If my_index = 0 Then
                    DisplayInfo.Text = "Select the type of oxygen that will be used for this procedure."
                ElseIf my_index = 3 Then
                    DisplayInfo.Text = "Select the oxygen delivery method that will be used for this procedure."
                Else
                    Exit Sub
                End If

            Case 6


            Case 7
                If my_index = 0 Then
                    DisplayInfo.Text = "Select the site where the Blood Pressure reading will be taken."
                ElseIf my_index = 3 Then
                    DisplayInfo.Text = "Select the position of the student during this procedure."
                Else
                    Exit Sub
                End If

            Case 8


            Case 9
                DisplayInfo.Text = "Select who provides the snack."
            Case 10

                DisplayInfo.Text = "Select where blood will be drawn for this procedure."
            Case 11
                If my_index = 0 Then
                    DisplayInfo.Text = "Select the catheter that will be used for this procedure."
                ElseIf my_index = 3 Then
                    DisplayInfo.Text = "Select the position of the student during this procedure."
                Else
                    Exit Sub
                End If

            ' VB Select Case does not fall through, so procedures 12 and 13 do nothing and only 14
            ' shows the monitoring text.
            Case 12
            Case 13
            Case 14

                DisplayInfo.Text = "Select the type of monitoring that is to be performed."
            Case 15
                If my_index = 0 Then
                    DisplayInfo.Text = "Select the seizure type being monitored for this procedure."
                ElseIf my_index = 1 Then
                    DisplayInfo.Text = "Select the emergency medication given for this procedure."
                ElseIf my_index = 3 Then
                    DisplayInfo.Text = "Select whom to call in case of emergency during this procedure."
                Else
                    Exit Sub
                End If
            Case 16
                If my_index = 0 Then
                    DisplayInfo.Text = "Select which eye is innvolved in this procedure."
                ElseIf my_index = 3 Then
                    DisplayInfo.Text = "Select whether the patch was applied or removed."
                Else
                    Exit Sub
                End If
            Case 17
                If my_index = 0 Then
                    DisplayInfo.Text = "Select which medication is contained in the patch."
                ElseIf my_index = 3 Then
                    DisplayInfo.Text = "Select what will be done with the patch."
                Else
                    Exit Sub
                End If

            Case 18
            Case 19


            Case 20
                If my_index = 0 Then
                    DisplayInfo.Text = "Select a medication appropriate for this procedure."
                ElseIf my_index = 3 Then
                    DisplayInfo.Text = "Select a medication appropriate for this procedure."
                Else
                    Exit Sub
                End If

            ' Procedure 21 has no body, so only procedure 22 shows the ketone text.
            Case 21
            Case 22
                DisplayInfo.Text = "Select the type of ketone testing for this procedure."
            Case 23
                'Medz generated refuse event - taken care of elsewhere
                If my_index = 3 Then
                    DisplayInfo.Text = "Select the flush type that will be used for this procedure."
                ElseIf my_index = 4 Then
                    DisplayInfo.Text = "Select the volume measure that will be used for this procedure."
                Else
                    Exit Sub
                End If

            Case 24

        End Select
    End Sub

End Class
