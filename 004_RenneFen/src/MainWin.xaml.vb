Option Compare Text

Imports System.Windows
Imports Microsoft.VisualBasic.ApplicationServices
Imports System.Windows.Documents
Imports System.Windows.Controls
Imports System.Windows.Input

Imports DorvaLor.Share_Rpts
Imports NAV4_DBAcc.SharedFns

Imports NAV4_DBAcc


Partial Class StudentInfo
    Inherits Window

#Region "Local Properties and Data Stores"


#End Region

#Region "Screening Data Subroutines"

    Private Sub txt_ScrnDate_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles txt_ScrnDate.PreviewKeyDown

        ' This event is to determine whether the screening date was tabbed out of or entered by <cr> of Mouse exit.
        ' The distinction made is important, as it determines where the cursor will go next.
        ' If the tab key was hit to change the control and alter its contents, the cursor will automatically move 
        ' onto the next data entry control (via .GotFocus Routines).
        ' If the enter key was hit or tab is not pressed and simply the date is changed, we need to force
        ' the program to set the focus onto the first data entry control. 
        Static last_key As Key

        With e
            If .Key = Key.Tab Then
                ' Shift+Tab counts only when Shift was the key pressed just before Tab, since
                ' last_key keeps the previous key across calls. Backward tabbing does not force
                ' the jump to the first screening field.
                If last_key = Key.RightShift OrElse last_key = Key.LeftShift Then
                    scrnDate_ForceTab = False
                Else
                    scrnDate_ForceTab = True
                End If
            ElseIf .Key = Key.Enter Then
                scrnDate_ForceTab = True
            End If
            last_key = .Key
        End With

    End Sub
    ''' <summary>
    ''' Checks and stores the screening date when the box loses focus. On bad input it restores the
    ''' old text and keeps focus here.
    ''' </summary>
    Private Sub txt_ScrnDate_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_ScrnDate.PreviewLostKeyboardFocus

        If StartUp_Shutdown OrElse txt_ScrnDate.IsReadOnly Then Exit Sub
        ' ShowMsg and Focus() can raise this event again while it is still running. The static
        ' flag ignores those nested calls.
        Static bw_ReEntry As Boolean

        If bw_ReEntry Then Exit Sub
        Try
            bw_ReEntry = True

            Dim screening As Screening = Get_CurrentScreening()
            Dim msg As String
            Dim dt_str As String = txt_ScrnDate.Text
            If dt_str.Length = 0 Then
                '~~ If there are presently no screenings in place, let the user enter a new date.
                If disp_ScrnRecs.Count = 0 Then Exit Sub
            End If
            ' When a student is selected and the current screening has no date yet, typing a date
            ' is refused. New screenings must come from the add button.
            If cur_stud.Student_Key > 0 AndAlso
                screening.Screening_Date < GC_DT_PREHISTORIC AndAlso
                dt_str.Length > 0 Then

                SoundBeep()
                ' Removes the access-key marker from the button caption so the message shows its
                ' plain label.
                dt_str = CStr(cmd_AddScrn.Content).Replace("&", "")
                msg = "To enter a new screening, press the '" & dt_str & "' button." + CRLF
                msg += "For a group screening, make sure no student is currently selected."
                ShowMsg(msg, "Date entry not allowed")

                txt_ScrnDate.Text = ""
                txt_ScrnDate.Focus()
                ' Marking a PreviewLostKeyboardFocus as handled cancels the focus change, so the
                ' cursor stays in the date box.
                e.Handled = True
                Exit Sub
            End If

            Dim dt As Date

            If Not Date_Chk(dt_str, FMT_DT_WOYR) Then
                SoundBeep()
                msg = "Please enter a valid date in the input area."
                ShowMsg(msg, "Invalid Date Entry")
                txt_ScrnDate.Focus()
                e.Handled = True
                Exit Sub
            End If

            ' Only this exact text maps to the no-date value and clears the box. Other spellings
            ' go through CDate.
            If dt_str <> "1/01/1900" Then
                dt = CDate(dt_str)
                ' Dates are shown as M/dd/yy, so 3/5/2024 is shown as 3/05/24.
                txt_ScrnDate.Text = dt.ToString("M/dd/yy")
            Else
                dt = GC_DT_PREHISTORIC
                txt_ScrnDate.Text = ""
            End If

            '~~ Date was unchanged from what was previously entered for this screening.
            If screening.Screening_Date = dt Then
                scrnDate_ForceTab = False
                Exit Sub
            End If

            '~~ Check if the date deleted (blanked out) or entered is valid. 
            Dim scrn_type As String
            Dim scrn_type_ndx As Integer
            If dt <= GC_DT_PREHISTORIC Then
                '~~ Date was deleted. 
                If screening.Screening_Date > GC_DT_PREHISTORIC Then
                    SoundBeep()
                    msg = "You may not blank out an existing date." + CRLF
                    msg += "To delete an entry, use the 'Remove Screening' button."
                    ShowMsg(msg, "Invalid Date Entry")

                    txt_ScrnDate.Text = screening.Screening_Date.ToString("M/dd/yy")
                    txt_ScrnDate.Focus()
                    e.Handled = True
                    Exit Sub
                Else
                    '~~ The date was unset and just left unset so disregard the action taken
                    txt_ScrnDate.Text = ""
                End If

            ElseIf dt > Today Then
                SoundBeep()
                msg = "You may not enter a date that is in the future." + CRLF
                msg += "Please enter a date of today or earlier."
                ShowMsg(msg, "Invalid (Future) Date Entry")

                If screening.Screening_Date > GC_DT_PREHISTORIC Then
                    txt_ScrnDate.Text = screening.Screening_Date.ToString("M/dd/yy")
                Else
                    txt_ScrnDate.Text = ""
                End If
                txt_ScrnDate.Focus()
                e.Handled = True
                Exit Sub

            ElseIf Not StudentSelected() Then
                '~~ No date changes are allowed if no individual student is selected. This prevents group
                '~~ entries of this information.
                txt_ScrnDate.Text = dt.ToString("M/dd/yy")
                ' With no single student selected, the date is only reformatted and nothing is
                ' stored. This keeps group screening dates off individual records.
                Exit Sub

            ElseIf dt < cur_stud.Date_of_Birth AndAlso
                cur_stud.Date_of_Birth > GC_DT_PREHISTORIC Then

                ' The birth-date check applies only when a birth date is on record.
                SoundBeep()
                msg = "You may not enter a date that is prior to the student's date of birth." + CRLF
                ShowMsg(msg, "Invalid Date Entry")

                If screening.Screening_Date > GC_DT_PREHISTORIC Then
                    txt_ScrnDate.Text = screening.Screening_Date.ToString("M/dd/yy")
                Else
                    txt_ScrnDate.Text = ""
                End If
                txt_ScrnDate.Focus()
                e.Handled = True
                Exit Sub
            End If

            If screening.Screening_Date <> dt Then
                scrn_type = screening.Screening_Type
                scrn_type_ndx = Get_ScreenTypeNum()
                If scrn_type.Length = 0 AndAlso scrn_type_ndx > -1 Then
                    scrn_type = Get_ScreenTypeName(scrn_type_ndx)
                End If

                '~~ Check if there already exists a screen of the same type and date.
                Dim scrn_ct As Integer = NumScreensOnDay(cur_stud.Screenz,
                                                         scrn_type,
                                                         screening.Screening_Measure,
                                                         dt)
                '~~ Allow for multiple visions screens on the same day by showing them as diff distance measures
                '~~ if one of them has already been done. Know what the other measure one is and show that one now.
                If scrn_ct > 0 AndAlso
                    scrn_type = "Vision" Then
                    Dim ms As String
                    ' Option Compare Text makes these string comparisons case-insensitive, so
                    ' "near" also matches.
                    If "Near" = screening.Screening_Measure Then
                        ms = "Far"
                    Else
                        ms = "Near"
                    End If
                    Dim msr_ct As Integer = NumScreensOnDay(cur_stud.Screenz,
                                                        "Vision",
                                                        ms,
                                                        dt)
                    ' When the other distance has no vision screening that day, this one is
                    ' switched to that distance and no duplicate prompt is shown.
                    If msr_ct = 0 Then
                        '~~ Display and set up a form for the the far vision data entry
                        scrn_ct = 0
                        If ms = "Near" Then
                            Me.Opt_Distance_0.IsChecked = True
                        Else
                            Me.Opt_Distance_1.IsChecked = True
                        End If
                        screening.Screening_Measure = ms
                    End If
                End If
                If scrn_ct > 0 Then
                    '~~ There are screens of the same type and date.
                    '~~ Ask the user if they want to add an additional screening of the same type on the same date.
                    SoundBeep()
                    msg = "There already is a screening of that type on that date." + CRLF
                    ' scrn_ct + 1 counts the screening about to be added.
                    msg += "If you want to create a " & numberth(scrn_ct + 1).ToLower & " screening for this date, press 'Yes'." + CRLF
                    msg += "If you do not want to create another record on this date, press 'No'." + CRLF
                    msg += "If you want to select an existing screening on this date and modify it, press 'Cancel'."

                    ' Cancel is the default button, so pressing Enter does not create a duplicate.
                    Dim result As MessageBoxResult = MessageBox.Show(msg, "Screening already entered", MessageBoxButton.YesNoCancel, MessageBoxImage.Question, MessageBoxResult.Cancel)
                    If result <> MessageBoxResult.Yes Then
                        '~~ Yes  - Create a new record for the screening (Near or Far.)
                        ' No   - Don't create a new record on this date. Go back and let the user change the date value.
                        ' Cancel - Treated the same as No.
                        txt_ScrnDate.Text = screening.Screening_Date.ToString("M/dd/yy")
                        txt_ScrnDate.Focus()
                        e.Handled = True
                        Exit Sub
                    Else
                        ' Only the added record is marked: any "+" already on the measure is
                        ' stripped, then one "+" is appended per existing screening of this type
                        ' that day. For example, "Near+" with scrn_ct = 2 becomes "Near++".
                        screening.Screening_Measure = screening.Screening_Measure.Replace("+", "")
                        For ndx = 1 To scrn_ct
                            screening.Screening_Measure &= "+"
                        Next
                    End If
                End If

                '~~ Give diagnostic message in event the user enters DOB for a Ht/Wt measurement. This screening 
                '~~ is not done under the age of three at present. This message can be fine-tuned later to know
                '~~ if the form is in add mode and a Ht/Wt screen is being entered for the first time for this Student.
                If screening.Screening_Type = "Ht/Wt" Then
                    ' This is only a warning. A date within three years after the birth date is
                    ' still accepted.
                    If dt > cur_stud.Date_of_Birth AndAlso
                        cur_stud.Date_of_Birth >= Get_YrsPrior(dt, 3) Then

                        SoundBeep()
                        msg = "The date you have entered is for a child younger that three years old." + CRLF
                        msg += "The Ht/Wt data in our database only goes down to age three."
                        ShowMsg(msg, "Date Entry for Young Student")
                    End If
                End If

            End If      ' Screening_Date <> dt

            '~~ Fix the text in the input region since it has been changed.
            txt_ScrnDate.Text = dt.ToString("M/dd/yy")

            '~~ Make the needed field and attribute updates
            If cur_stud.Student_Key >= 1 AndAlso
                screening.Screening_Date <> dt Then

                screening.Screening_Date = dt
                Add_Scrn_If_New()

                ' The history grid is refreshed only once the screening is tied to a student.
                If screening.Student_Key > 0 Then
                    Update_ScreeningHistoryGrid()
                End If

                StudRecModified("Screenz") = True


                Select Case Get_ScreenTypeNum()
                    Case Is = NDX_HT_WT
                        Dim dHt As Double, dWt As Double
                        screening.HtWtParse(dHt, dWt)
                        Update_HtWt(dHt, dWt, screening.Screening_Date)

                    Case Is = NDX_SPINAL
                        GetSupportingScreeningData(screening, NDX_SPINAL)

                    Case Is = NDX_VITALS
                        GetSupportingScreeningData(screening, NDX_VITALS)
                        Dim fails As Integer = Update_BP_Stats(screening, True)

                        ' More than one failing reading forces the result to Fail and marks the
                        ' screening incomplete. The checkboxes are kept in step with the record.
                        If fails > 1 Then
                            '~~ A second failure was detected, reset the screening result to fail and complete = false
                            If screening.Result <> RSLT_FAIL Then
                                screening.Result = RSLT_FAIL
                                chk_ScrnRes_Fail.IsChecked = True
                            End If
                            If screening.Completed Then
                                screening.Completed = False
                                chk_Disposition_0.IsChecked = False
                            End If
                        End If


                End Select

            End If

            If cur_stud.Student_Key > 0 AndAlso
                scrnDate_ForceTab Then

                ' The flag is cleared once used, so a later mouse exit does not jump to the first
                ' field again.
                scrnDate_ForceTab = False
                Set_FirstScreeningField()
            End If

        Catch ex As Exception

        Finally
            ' This runs even when the Catch above swallows an error, so the date box never stays
            ' locked out of checking.
            bw_ReEntry = False
        End Try

    End Sub
    Private Sub txt_ScrnNotes_GotFocus(eventSender As System.Object, eventArgs As System.Windows.RoutedEventArgs) Handles txt_ScrnNotes.GotFocus
        GotFocusTasks(txt_ScrnNotes, True)
        DisplayInfo.Text = "Indicate any special notes about the results of this screening."

    End Sub
    Private Sub txt_ScrnNotes_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles txt_ScrnNotes.PreviewKeyDown
        With e
            If .Key = Key.Tab AndAlso
                Not StartUp_Shutdown AndAlso
                Not txt_ScrnNotes.IsReadOnly AndAlso
                StudentSelected() Then

                Dim note As String = txt_ScrnNotes.Text
                With Get_CurrentScreening()
                    ' The compare avoids marking data as changed when nothing was edited. The
                    ' focus-loss handler below stores the same note again.
                    If .Notes <> note Then
                        .Notes = note
                        Add_Scrn_If_New()
                        StudRecModified("Screenz") = True
                    End If
                End With

                ' Only a plain Tab is redirected to the result or disposition box. With Shift or
                ' another modifier, normal traversal goes on.
                If e.KeyboardDevice.Modifiers = Nothing Then
                    If chk_ScrnRes_Pass.IsVisible Then
                        chk_ScrnRes_Pass.Focus()
                    Else
                        chk_Disposition_0.Focus()
                    End If
                    e.Handled = True
                End If
            End If
        End With
    End Sub
    ''' <summary>
    ''' Stores an edited screening note when focus leaves, for mouse moves that bypass the Tab
    ''' handler.
    ''' </summary>
    Private Sub txt_ScrnNotes_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_ScrnNotes.PreviewLostKeyboardFocus
        If Not StartUp_Shutdown AndAlso
           Not txt_ScrnNotes.IsReadOnly AndAlso
           StudentSelected() Then

            Dim note As String = txt_ScrnNotes.Text
            With Get_CurrentScreening()
                If .Notes <> note Then
                    .Notes = note
                    Add_Scrn_If_New()
                    StudRecModified("Screenz") = True
                End If
            End With
        End If

    End Sub
#End Region

#Region "Student Visit Date Processing"

    Private Sub txt_VisitDates_GotFocus(eventSender As System.Object, eventArgs As System.Windows.RoutedEventArgs) Handles txt_VisitDates_0.GotFocus, txt_VisitDates_1.GotFocus
        Dim Cntrl As TextBox = Nothing
        Dim ndx As Integer = ResolveControlIndex(eventSender, Cntrl)
        If ndx = -1 Then Exit Sub

        GotFocusTasks(Cntrl, False)
        If ndx = 0 Then
            DisplayInfo.Text = "Select the earliest date from which you want to see visit records."
        Else
            DisplayInfo.Text = "Select the latest date to which you want to see visit records."
        End If
    End Sub
    Private Sub txt_VisitDates_PreviewTextInput(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles txt_VisitDates_0.PreviewTextInput, txt_VisitDates_1.PreviewTextInput
        ' Processing continues only when KeypressValidate_Date returns -1.
        If KeypressValidate_Date(sender, e) <> -1 Then Exit Sub

        '~~ At this point the value in the control is correct with regards to keypress entries and form.
        If StartUp_Shutdown Then Exit Sub

        Dim Cntrl As TextBox = Nothing
        Dim ndx As Integer = ResolveControlIndex(sender, Cntrl)
        If ndx = -1 Then Exit Sub
        If Cntrl.IsReadOnly Then Exit Sub

        '~~ Now we will check to see if the final permissible keyboard entry was given.
        '~~ If so, we'll chk validity and if ok, we'll jump to the next control since Date is known to be last.
        ' Start by getting the text constructed by the carriage time in progress
        Dim dt_str As String = Cntrl.Text
        ' Text under 6 characters is not checked. "1/2/24" is exactly 6.
        If dt_str.Length < 6 Then Exit Sub

        If Not Date_Chk(dt_str, FMT_DT_WOYR) Then Exit Sub


        '~~ If the number of required keyboard entries is complete, we'll jump to the next control. 
        ' This has not yet effected the content of the text in the control. This occurs upon Defocus.
        Cntrl.MoveFocus(New System.Windows.Input.TraversalRequest(System.Windows.Input.FocusNavigationDirection.Next))

    End Sub
    ''' <summary>
    ''' Checks a From or To visit date on focus loss and rejects a range whose From date falls after
    ''' its To date.
    ''' </summary>
    Private Sub txt_VisitDates_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_VisitDates_0.PreviewLostKeyboardFocus, txt_VisitDates_1.PreviewLostKeyboardFocus
        If StartUp_Shutdown Then Exit Sub

        Static bw_ReEntry As Boolean

        Dim Cntrl As TextBox = Nothing
        Dim dt_ndx As Integer = ResolveControlIndex(sender, Cntrl)
        If dt_ndx = -1 Then Exit Sub
        If Cntrl.IsReadOnly Then Exit Sub

        If bw_ReEntry Then Exit Sub

        Try
            bw_ReEntry = True
            Dim msg As String = ""

            '~~ Get the Text in the date field. Check validity.
            Dim dt_str As String = Cntrl.Text
            Dim oth_dt As String
            ' An empty box skips the checks but still reloads the visit list.
            If dt_str.Length Then
                If Date_Chk(dt_str, FMT_DT_WOYR) Then

                    '~~ Make sure that this is a valid date.. i.e, > 1/1/1900 ... if not, blank it out.
                    If CDate(dt_str) < GC_DT_PREHISTORIC Then
                        Cntrl.Text = ""
                        Exit Sub
                    End If

                    Cntrl.Text = CDate(dt_str).ToString("M/dd/yy")
                    If dt_ndx = 0 Then
                        ' Get text in To Date (ctl item 1) control 
                        oth_dt = txt_VisitDates_1.Text.Trim
                    Else
                        ' Get text in From Date (ctl item 0) control 
                        oth_dt = txt_VisitDates_0.Text.Trim
                    End If

                    '~~ Check that if there is an opposite date to the one entered, that its
                    '~~ relation to the from and to makes sense.
                    If oth_dt.Length > 0 Then
                        '~~ From Date is the index 0 control
                        If dt_ndx = 0 Then
                            ' The comparisons are strict, so equal From and To dates are allowed.
                            If CDate(dt_str) > CDate(oth_dt) Then
                                '~~ From date being entered after the To Date. Invalid Input.
                                SoundBeep()
                                msg = "That 'From Date' does not preceed the 'To Date'." + CRLF
                                msg += "Please enter a Valid 'From Date' ."
                                ShowMsg(msg, "Invalid Date Entered")
                                Cntrl.Text = ""
                                Cntrl.Focus()
                                e.Handled = True
                                Exit Sub
                            End If
                        Else
                            If CDate(dt_str) < CDate(oth_dt) Then
                                '~~ To date being entered preceeds the From Date. Invalid Input.
                                SoundBeep()
                                msg = "That 'To Date' does not come after the 'From Date'." + CRLF
                                msg += "Please enter a Valid 'To Date' ."
                                ShowMsg(msg, "Invalid Date Entered")
                                Cntrl.Text = ""
                                Cntrl.Focus()
                                e.Handled = True
                                Exit Sub
                            End If
                        End If
                    End If

                Else
                    '~~ An invalid date has been inputted
                    msg = "Please enter a valid date in the input area."
                    ShowMsg(msg, "Invalid Date Entered")
                    Cntrl.Text = ""
                    Cntrl.Focus()
                    e.Handled = True
                    Exit Sub
                End If
            End If

            '~~ Present the list of visits for that time frame.
            If opt_Time_8.IsChecked Then opt_Time_8.IsChecked = False
            opt_Time_8.IsChecked = True

        Catch ex As Exception

        Finally
            bw_ReEntry = False
        End Try

    End Sub


#End Region

    Private Sub rtb_EAP_GotFocus(sender As Object, e As RoutedEventArgs) Handles rtb_EAP.GotFocus
        DisplayInfo.Text = "The freeform text of this EAP may be editable at this time."
    End Sub
    Private Sub rtb_EAP_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles rtb_EAP.PreviewLostKeyboardFocus
        If StartUp_Shutdown OrElse rtb_EAP.IsReadonly Then Exit Sub

        ' A file name linked to the EAP is stored in preference to the editor's text.
        Dim note As String = RTF_Control_GetFileName(rtb_EAP)
        If note.Length = 0 Then
            note = RTF_Control_GetText(rtb_EAP)
        End If

        With Get_CurrentIHP()
            If .FreeFormEAP <> note Then
                .FreeFormEAP = note
                StudRecModified("IHPz") = True
            End If
        End With

    End Sub
    Private Sub txt_IHPName_GotFocus(sender As Object, e As RoutedEventArgs) Handles txt_IHPName.GotFocus
        GotFocusTasks(txt_IHPName)
        DisplayInfo.Text = "Enter the name of this IHP."

    End Sub
    Private Sub txt_IHPName_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_IHPName.PreviewLostKeyboardFocus
        If StartUp_Shutdown OrElse txt_IHPName.IsReadOnly Then Exit Sub

        Static bw_ReEntry As Boolean

        If bw_ReEntry Then Exit Sub
        Try
            bw_ReEntry = True

            Dim ihp_nm As String = txt_IHPName.Text
            With Get_CurrentIHP()
                ' The compare ignores case, so a change only in letter case is not saved.
                If String.Compare(.IHP_Name, ihp_nm, True) = 0 Then Exit Sub

                '~~ Note that changing the name does not change the .IsNew attribute of the IHP.
                ' We need this change to generate a brand new once saved.
                .IHP_Name = ihp_nm
                Fill_IHPslv(.IHP_No, .Seq_No)
                cmd_IHPChg.Visibility = Visibility.Visible
                Set_Access_IHPs(True)
                StudRecModified("IHPz") = True
            End With

        Catch ex As Exception

        Finally
            bw_ReEntry = False
        End Try

    End Sub
    Private Sub txt_IHPNotes_GotFocus(sender As Object, e As RoutedEventArgs) Handles txt_IHPNotes.GotFocus
        GotFocusTasks(txt_IHPNotes, True)
        DisplayInfo.Text = "Enter any special notes you want to keep on this IHP."

    End Sub
    Private Sub txt_IHPNotes_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_IHPNotes.PreviewLostKeyboardFocus
        If StartUp_Shutdown OrElse txt_IHPNotes.IsReadOnly Then Exit Sub

        Dim note As String = txt_IHPNotes.Text
        With Get_CurrentIHP()
            If .Notes <> note Then
                .Notes = note
                ' Editing notes clears IsNew, while a name change leaves it as it is.
                .IsNew = False
                StudRecModified("IHPz") = True
            End If
        End With

    End Sub
    ''' <summary>
    ''' cbo_Students shares this mouse handler but has its own text-input handler below.
    ''' </summary>
    Private Sub cbo_PreviewMouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles cbo_Students.PreviewMouseLeftButtonUp, cbo_PrintList.PreviewMouseLeftButtonUp, cbo_Grade_0.PreviewMouseLeftButtonUp, cbo_Teacher_0.PreviewMouseLeftButtonUp, cbo_Grade_1.PreviewMouseLeftButtonUp, cbo_Teacher_1.PreviewMouseLeftButtonUp, cbo_ShowMeds.PreviewMouseLeftButtonUp, cbo_Medlist.PreviewMouseLeftButtonUp, cbo_MedMeasure.PreviewMouseLeftButtonUp, cbo_MedRelease.PreviewMouseLeftButtonUp, cbo_ShowProcs.PreviewMouseLeftButtonUp, cbo_Procedure.PreviewMouseLeftButtonUp, cbo_ProcCbo_0.PreviewMouseLeftButtonUp, cbo_ProcCbo_3.PreviewMouseLeftButtonUp, cbo_ProcCbo_1.PreviewMouseLeftButtonUp, cbo_ProcCbo_2.PreviewMouseLeftButtonUp, cbo_ProcCbo_4.PreviewMouseLeftButtonUp, cbo_ProcPerformer_1.PreviewMouseLeftButtonUp, cbo_ProcPerformer_2.PreviewMouseLeftButtonUp, cbo_ProcLocn.PreviewMouseLeftButtonUp, cbo_ProcSupplies.PreviewMouseLeftButtonUp, cbo_ProcSelfCare.PreviewMouseLeftButtonUp, cbo_TBInduration.PreviewMouseLeftButtonUp, cbo_Screen_by.PreviewMouseLeftButtonUp, cbo_Vision_1.PreviewMouseLeftButtonUp, cbo_Vision_0.PreviewMouseLeftButtonUp, cbo_Vision_2.PreviewMouseLeftButtonUp, cbo_Chart.PreviewMouseLeftButtonUp, cbo_dbs.PreviewMouseLeftButtonUp, cbo_Scoliometer.PreviewMouseLeftButtonUp, cbo_AcanthDegree.PreviewMouseLeftButtonUp, cbo_DrugReason.PreviewMouseLeftButtonUp, cbo_DrugResult.PreviewMouseLeftButtonUp, cbo_Under_Care.PreviewMouseLeftButtonUp, cbo_SpinalCare.PreviewMouseLeftButtonUp, cbo_IHPNames.PreviewMouseLeftButtonUp, cbo_ShowIHPs.PreviewMouseLeftButtonUp, cbo_IHP.PreviewMouseLeftButtonUp, cbo_EAP.PreviewMouseLeftButtonUp
        Dim Cntrl As ComboBox = Nothing
        Cntrl = TryCast(sender, ComboBox)
        If IsNothing(Cntrl) Then Exit Sub

        '~~ If the drop-down cbo box is readonly, ignore the mouse clicks
        If Cntrl.IsReadOnly Then
            ' A read-only ComboBox still opens its drop-down and allows picking. Handling the
            ' preview mouse-up blocks that.
            e.Handled = True

            Exit Sub
        End If

    End Sub
    Private Sub cbo_PreviewTextInput(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles cbo_PrintList.PreviewTextInput, cbo_Grade_0.PreviewTextInput, cbo_Teacher_0.PreviewTextInput, cbo_Grade_1.PreviewTextInput, cbo_Teacher_1.PreviewTextInput, cbo_ShowMeds.PreviewTextInput, cbo_Medlist.PreviewTextInput, cbo_MedMeasure.PreviewTextInput, cbo_MedRelease.PreviewTextInput, cbo_ShowProcs.PreviewTextInput, cbo_Procedure.PreviewTextInput, cbo_ProcCbo_0.PreviewTextInput, cbo_ProcCbo_3.PreviewTextInput, cbo_ProcCbo_1.PreviewTextInput, cbo_ProcCbo_2.PreviewTextInput, cbo_ProcCbo_4.PreviewTextInput, cbo_ProcPerformer_1.PreviewTextInput, cbo_ProcPerformer_2.PreviewTextInput, cbo_ProcLocn.PreviewTextInput, cbo_ProcSupplies.PreviewTextInput, cbo_ProcSelfCare.PreviewTextInput, cbo_TBInduration.PreviewTextInput, cbo_Screen_by.PreviewTextInput, cbo_Vision_1.PreviewTextInput, cbo_Vision_0.PreviewTextInput, cbo_Vision_2.PreviewTextInput, cbo_Chart.PreviewTextInput, cbo_dbs.PreviewTextInput, cbo_Scoliometer.PreviewTextInput, cbo_AcanthDegree.PreviewTextInput, cbo_DrugReason.PreviewTextInput, cbo_DrugResult.PreviewTextInput, cbo_Under_Care.PreviewTextInput, cbo_SpinalCare.PreviewTextInput, cbo_IHPNames.PreviewTextInput, cbo_ShowIHPs.PreviewTextInput, cbo_IHP.PreviewTextInput, cbo_EAP.PreviewTextInput

        Static bw_ReEntry As Boolean
        If bw_ReEntry Then Exit Sub

        Try
            bw_ReEntry = True
            '~~ Allow this routine to be entered only if the user types something into the field.
            chk_cbo_Input(sender, e)
        Catch ex As Exception
            ' Errors are written to the log only when uiTrace is set. Otherwise they are dropped.
            If uiTrace Then
                Put2LogFile("StudentInfo.cbo_PreviewTextInput: Error - " & ex.Message)
            End If

        Finally
            bw_ReEntry = False

        End Try
    End Sub
    Private Sub cbo_Students_GotFocus(sender As Object, e As RoutedEventArgs) Handles cbo_Students.GotFocus

    End Sub

    Private Sub cbo_Students_PreviewTextInput(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles cbo_Students.PreviewTextInput

        Static bw_ReEntry As Boolean
        If bw_ReEntry Then Exit Sub

        Static last_Accessed As Date = Now

        Try
            bw_ReEntry = True

            '~~ The below is to track if the user has been working in the Students combobox recently.
            '~~ If so, we will not auto clear the text input area but assume the user is picking
            '~~ items from the drop down. If a certain amount of time has expired and the user initiates
            '~~ another keypress, clear the combobox text.
            If last_Accessed.AddSeconds(2) < Now Then
                ' The cast assumes the key came from the combo's editable TextBox. Any other
                ' source throws into the Catch, which logs only when uiTrace is set.
                Dim Cntrl As TextBox = CType(e.OriginalSource, TextBox)

                '~~ Select the whole text so the next keypress replaces it.
                Cntrl.SelectionStart = 0
                Cntrl.SelectionLength = Cntrl.Text.Length

            End If
            last_Accessed = Now

            '~~ Allow this routine to be entered only if the user types something into the field.
            chk_cbo_Input(sender, e)
        Catch ex As Exception
            If uiTrace Then
                Put2LogFile("StudentInfo.cbo_PreviewTextInput: Error - " & ex.Message)
            End If

        Finally
            bw_ReEntry = False

        End Try

    End Sub
End Class
