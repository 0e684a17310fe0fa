' Validates what the user types or checks on an assessment window and copies accepted values into
' cur_impAss_Rec, setting lclmodified only when a stored value actually changes. Decimal and time
' text boxes are told apart by the last eight upper-cased characters of the control name, so those
' suffixes must stay unique among the boxes each handler serves. The two lost-focus validators
' share the lclChkPtTics checkpoint: each stamps it in Finally, and each declines to act if less
' than 0.5 s has passed since either last finished. Checkbox and free-text handlers only pass the
' control or its name on to shared helpers.
Option Compare Text
Option Explicit On

Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports DorvaLor


Partial Public Class ImpairAssess
    Inherits System.Windows.Window


    ''' <summary>
    ''' Parses the box text as a decimal, range-checks it and stores it in the matching
    ''' cur_impAss_Rec field. The field is picked from the name suffix: txt_Eye_Darkness_L
    ''' upper-cases to TXT_EYE_DARKNESS_L, whose last eight characters are RKNESS_L; RoomLight gives
    ''' MLIGHT, DirectLight gives TLIGHT, SleptHours gives EPTHOURS and Temperature gives PERATURE.
    ''' A control name shorter than eight characters makes Substring throw, which lands in the Catch
    ''' block. Setting e.Handled on this preview event cancels the focus change, so a rejected value
    ''' keeps the caret in the box.
    ''' </summary>
    Private Sub txt_Real_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) _
                                    Handles _
                                        txt_SleptHours.PreviewLostKeyboardFocus,
                                        txt_Eye_RoomLight_L.PreviewLostKeyboardFocus,
                                        txt_Eye_RoomLight_R.PreviewLostKeyboardFocus, txt_Eye_Darkness_L.PreviewLostKeyboardFocus, txt_Eye_Darkness_R.PreviewLostKeyboardFocus, txt_Eye_DirectLight_L.PreviewLostKeyboardFocus, txt_Eye_DirectLight_R.PreviewLostKeyboardFocus, txt_Temperature.PreviewLostKeyboardFocus

        ' ####################################################################################
        '   Handles decimal data for the following TextBoxes
        '      pupil sizes (darkness, direct light, room light), hours slept, temperature
        ' ####################################################################################
        Static entered As Boolean = False
        Dim lclTxt As String
        Dim lclTxtBox As TextBox
        Dim iPart As String
        Dim lclDecVal As Decimal

        ' The Static flag lives across calls, so a second entry caused while this one is still
        ' running, for example by the focus shift a message box causes, returns at once. The flag
        ' is cleared again in Finally.
        If entered Then Return
        Try
            entered = True
            ' Date ticks are 100 ns each, so 5000000 ticks is 0.5 s. When the helper reports too
            ' little time since lclChkPtTics, the focus change is cancelled. This early Return
            ' still runs Finally, which stamps the checkpoint again.
            If Not hasMinTimeElapsed(5000000, lclChkPtTics) Then        ' 0.5 sec (since last event done)
                e.Handled = True
                Return
            End If

            lclTxtBox = CType(sender, TextBox)
            ' Read-only boxes are neither validated nor stored, but Finally still refreshes the
            ' checkpoint and clears the flag.
            If lclTxtBox.IsReadOnly Then Return

            lclTxt = lclTxtBox.Text.Trim
            ' An empty box is treated as "0", so clearing a pupil or sleep box stores zero rather
            ' than keeping the old value.
            If lclTxt.Length = 0 Then lclTxt = "0"

            ' ParseDbl is given 0 as its second argument. The result is held as Decimal so it can
            ' be compared directly with the record fields.
            lclDecVal = ParseDbl(lclTxt, 0)

            ' The suffix is compared under Option Compare Text, but the names are upper-cased
            ' anyway, and the Case labels are written in upper case.
            iPart = lclTxtBox.Name.ToUpper.Substring(lclTxtBox.Name.Length - 8)

            Select Case iPart
                Case "RKNESS_L"
                    ' Chk_Real_Range is handed the box itself, not lclDecVal, with bounds 0 and
                    ' 20. On failure the box is emptied and focus stays put. Each of these cases
                    ' repeats the same three-step reject path.
                    If Not Chk_Real_Range(lclTxtBox, 0, 20, True) Then
                        lclTxtBox.Text = ""
                        e.Handled = True
                        Return
                    End If

                    ' When the value is unchanged the handler returns before lclmodified is set.
                    ' Leaving a box without editing it therefore does not mark the record dirty.
                    If cur_impAss_Rec.EyePS_Darkness_L = lclDecVal Then Return
                    cur_impAss_Rec.EyePS_Darkness_L = lclDecVal

                ' The right-eye darkness value follows the same 0 to 20 check and store as the
                ' left one.
                Case "RKNESS_R"
                    If Not Chk_Real_Range(lclTxtBox, 0, 20, True) Then
                        lclTxtBox.Text = ""
                        e.Handled = True
                        Return
                    End If

                    If cur_impAss_Rec.EyePS_Darkness_R = lclDecVal Then Return
                    cur_impAss_Rec.EyePS_Darkness_R = lclDecVal

                ' Direct-light pupil sizes, left and right, use the same 0 to 20 bounds as the
                ' darkness values.
                Case "TLIGHT_L"
                    If Not Chk_Real_Range(lclTxtBox, 0, 20, True) Then
                        lclTxtBox.Text = ""
                        e.Handled = True
                        Return
                    End If

                    If cur_impAss_Rec.EyePS_DirectLight_L = lclDecVal Then Return
                    cur_impAss_Rec.EyePS_DirectLight_L = lclDecVal

                Case "TLIGHT_R"
                    If Not Chk_Real_Range(lclTxtBox, 0, 20, True) Then
                        lclTxtBox.Text = ""
                        e.Handled = True
                        Return
                    End If

                    If cur_impAss_Rec.EyePS_DirectLight_R = lclDecVal Then Return
                    cur_impAss_Rec.EyePS_DirectLight_R = lclDecVal

                ' Room-light pupil sizes use the same bounds again. Only the target field differs
                ' between these six eye cases.
                Case "MLIGHT_L"
                    If Not Chk_Real_Range(lclTxtBox, 0, 20, True) Then
                        lclTxtBox.Text = ""
                        e.Handled = True
                        Return
                    End If

                    If cur_impAss_Rec.EyePS_RoomLight_L = lclDecVal Then Return
                    cur_impAss_Rec.EyePS_RoomLight_L = lclDecVal

                Case "MLIGHT_R"
                    If Not Chk_Real_Range(lclTxtBox, 0, 20, True) Then
                        lclTxtBox.Text = ""
                        e.Handled = True
                        Return
                    End If

                    If cur_impAss_Rec.EyePS_RoomLight_R = lclDecVal Then Return
                    cur_impAss_Rec.EyePS_RoomLight_R = lclDecVal

                Case "EPTHOURS"
                    ' Hours slept reuses the 0 to 20 bounds of the pupil boxes, so any value above
                    ' 20 is rejected and cleared.
                    If Not Chk_Real_Range(lclTxtBox, 0, 20, True) Then
                        lclTxtBox.Text = ""
                        e.Handled = True
                        Return
                    End If

                    If cur_impAss_Rec.LastSleptDur = lclDecVal Then Return
                    cur_impAss_Rec.LastSleptDur = lclDecVal

                Case "PERATURE"
                    ' The text is read again, without the "0" substitution. If the value parses to
                    ' zero, the box is cleared and zero is stored.
                    lclTxt = lclTxtBox.Text.Trim
                    lclDecVal = ParseDbl(lclTxt, 0)
                    If lclDecVal = 0 Then
                        lclTxt = ""
                    Else
                        ' Entries typed without the decimal point are scaled down. 986 becomes
                        ' 98.6, while 1070 becomes 107.0. A value such as 98.6 that is already
                        ' inside 93 to 107 passes through unchanged.
                        If lclDecVal >= 930 AndAlso lclDecVal <= 1070 Then
                            lclDecVal = lclDecVal * 0.1
                        End If
                        ' Unlike the other boxes, an out-of-range temperature is not cleared. A
                        ' message is shown and focus stays, so the user can correct the typed
                        ' text. For example, 500 is outside both ranges and is refused.
                        If lclDecVal < 93 OrElse lclDecVal > 107 Then
                            lclTxt = "Please enter a temperature value in the range of 93 to 107."
                            ShowMsg(lclTxt, "Invalid number entered")
                            e.Handled = True
                            Return
                        End If
                        ' The display is rounded to one decimal, for example 98.6 becomes "98.6",
                        ' while lclDecVal, which is stored next, keeps its full precision.
                        lclTxt = lclDecVal.ToString("#00.0")
                    End If

                    lclTxtBox.Text = lclTxt
                    If cur_impAss_Rec.Temperature = lclDecVal Then Return
                    cur_impAss_Rec.Temperature = lclDecVal

            End Select
            ' This is reached only after some field received a new value; every unchanged or
            ' rejected path has already returned.
            lclmodified = True

        Catch ex As Exception
            ' HandleError logs and shows the error and reports whether the exception should
            ' propagate. That answer is kept in ProjStuf.rethrow and honoured by the bare Throw
            ' that follows.
            ProjStuf.rethrow = ProjStuf.errhdlr.HandleError(Error_Handler.ErrActions.LogAndShow, 235499, "Error updating decimal input data.", ex, "No remedy is available.", "ImpairAssess:txt_Real_PreviewLostKeyboardFocus")
            If ProjStuf.rethrow Then Throw

        Finally
            ' Finally runs on every exit, including each early Return. The checkpoint is therefore
            ' always stamped and the re-entry flag always cleared.
            lclChkPtTics = Date.Now.Ticks
            entered = False
        End Try
    End Sub


    ''' <summary>
    ''' Runs the shared focus tasks and then shows a prompt in DisplayInfo for the time box entered.
    ''' Suffixes come from the upper-cased names: MEDICATIONSTIME ends in IONSTIME, TIMEATELAST in
    ''' EATELAST and TIMESLEPTLAST in LEPTLAST.
    ''' </summary>
    Private Sub txt_Time_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) _
                                Handles txt_MedicationsTime.GotFocus, txt_TimeAteLast.GotFocus, txt_TimeSleptLast.GotFocus

        ' ####################################################################################
        '   Handles GotFocus events for TextBoxes 
        '      txt_TimeAteLast
        '      txt_TimeSleptLast
        '      txt_MedicationsTime
        ' ####################################################################################

        Dim iPart As String
        Dim lclTextBox As TextBox

        lclTextBox = CType(sender, TextBox)
        GotFocusTasks(lclTextBox)

        iPart = lclTextBox.Name.ToUpper.Substring(lclTextBox.Name.Length - 8)

        ' There is no Case Else, so a renamed box would leave DisplayInfo showing whatever prompt
        ' was there before.
        Select Case iPart
            Case "IONSTIME"
                DisplayInfo.Text = "Enter time of last medication."
            Case "EATELAST"
                DisplayInfo.Text = "Enter time the student last ate a meal."
            Case "LEPTLAST"
                DisplayInfo.Text = "Enter time the student last slept."
        End Select
    End Sub

    ''' <summary>
    ''' Double-clicking fills the box with the current time but does not touch the record. The value
    ''' reaches cur_impAss_Rec only when the box later loses focus and the time validator below
    ''' runs.
    ''' </summary>
    Private Sub txt_Time_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles txt_MedicationsTime.MouseDoubleClick, txt_TimeAteLast.MouseDoubleClick, txt_TimeSleptLast.MouseDoubleClick

        ' ######################################################################################

        '   Handles MouseDoubleClick events for TextBoxes 
        '      txt_TimeAteLast
        '      txt_TimeSleptLast
        '      txt_MedicationsTime

        '   If the data input area is not marked ReadOnly then will use it as an 'easy_button' 
        '      to place the time into the data area.
        ' ######################################################################################

        Dim lclTextBox As TextBox
        Dim lclMilTime As Integer

        lclTextBox = CType(sender, TextBox)
        If lclTextBox.IsReadOnly Then Return

        ' The time is packed as hours times 100 plus minutes. At 14:05 this gives 1405, which
        ' FmtTime then turns into display text.
        lclMilTime = (Date.Now.Hour * 100) + Date.Now.Minute
        lclTextBox.Text = FmtTime(lclMilTime)
    End Sub

    ''' <summary>
    ''' Checks a typed time, normalises its display and stores it as a packed Short (hours times 100
    ''' plus minutes) in the record field chosen by the name suffix. It shares the re-entry flag
    ''' pattern, the 0.5 s throttle and the lclChkPtTics checkpoint with the decimal handler.
    ''' </summary>
    Private Sub txt_Time_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) _
                                Handles txt_MedicationsTime.PreviewLostKeyboardFocus,
                                        txt_TimeAteLast.PreviewLostKeyboardFocus,
                                        txt_TimeSleptLast.PreviewLostKeyboardFocus

        ' ####################################################################################
        '   Handles PreviewLostKeyboardFocus events for TextBoxes 
        '      txt_TimeAteLast
        '      txt_TimeSleptLast
        '      txt_MedicationsTime
        ' ####################################################################################

        Static entered As Boolean = False
        Dim lclTxt As String
        Dim lclMilTime As Integer
        Dim lclTextBox As TextBox
        Dim iPart As String

        If entered Then Return
        Try
            entered = True
            If Not hasMinTimeElapsed(5000000, lclChkPtTics) Then        ' 0.5 sec (since last event done)
                e.Handled = True
                Return
            End If

            lclTextBox = CType(sender, TextBox)
            If lclTextBox.IsReadOnly Then Return

            lclTxt = lclTextBox.Text
            ' An empty box stores time 0 instead of raising an error, so clearing a box resets the
            ' stored time.
            If lclTxt.Length = 0 Then
                lclMilTime = 0
            Else
                ' Date_Chk is called with mode 2, which the existing comment names as time. On
                ' rejection the box is emptied and focus is kept.
                If Not Date_Chk(lclTxt, 2) OrElse lclTxt.Length = 0 Then     ' 2 is as TIME
                    lclTxt = "Please enter a valid time (for example 9:30 or 1:15)."
                    ShowMsg(lclTxt, "Invalid Time Entered")
                    lclTextBox.Text = ""
                    e.Handled = True
                    Return
                End If
                ' The String overload of FmtTime yields the packed integer. Any "A" in the typed
                ' text then folds the hour 12 down: 12:30 AM gives 1230 Mod 1200, which is 30,
                ' while 9:30 AM stays 930. The value 2400 is exempt from this.
                lclMilTime = FmtTime(lclTxt)
                If lclMilTime <> 2400 Then
                    ' String.Contains compares ordinally, whatever Option Compare says, so the
                    ' ToUpper is what lets a lower-case "a" count.
                    If lclTextBox.Text.ToUpper.Contains("A") Then lclMilTime = lclMilTime Mod 1200
                End If
            End If

            ' The box is rewritten from the packed value, so whatever the user typed is replaced
            ' by FmtTime's standard rendering.
            lclTextBox.Text = FmtTime(lclMilTime)
            iPart = lclTextBox.Name.ToUpper.Substring(lclTextBox.Name.Length - 8)

            Select Case iPart
                Case "IONSTIME"
                    ' Packed times reach at most 2400, which fits in a Short, so CShort cannot
                    ' overflow here.
                    If cur_impAss_Rec.MedicationTime = lclMilTime Then Return
                    cur_impAss_Rec.MedicationTime = CShort(lclMilTime)

                Case "EATELAST"
                    If cur_impAss_Rec.LastMealTime = lclMilTime Then Return
                    cur_impAss_Rec.LastMealTime = CShort(lclMilTime)

                Case "LEPTLAST"
                    If cur_impAss_Rec.LastSleptTime = lclMilTime Then Return
                    cur_impAss_Rec.LastSleptTime = CShort(lclMilTime)

            End Select
            ' As in the decimal handler, this is reached only when a record field actually
            ' changed.
            lclmodified = True

        Catch ex As Exception
            ProjStuf.rethrow = ProjStuf.errhdlr.HandleError(Error_Handler.ErrActions.LogAndShow, 235499, "Error updating time input data.", ex, "No remedy is available.", "ImpairAssess:txt_Time_PreviewLostKeyboardFocus")
            If ProjStuf.rethrow Then Throw

        Finally
            lclChkPtTics = Date.Now.Ticks                       ' in 0.0000001 sec
            entered = False
        End Try
    End Sub

    ''' <summary>
    ''' Runs the shared focus tasks and shows a prompt for the free-text box. Under Option Compare
    ''' Text the name match is case-insensitive. A renamed control with no matching Case keeps the
    ''' previous DisplayInfo text.
    ''' </summary>
    Private Sub txt_All_Text_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles _
                            txt_Witnesses.GotFocus, txt_ReferReason.GotFocus, txt_ReferBy.GotFocus,
                            txt_Medications.GotFocus, txt_MentalEmotional_Other.GotFocus, txt_TongueInspect.GotFocus,
                            txt_NasalInspect.GotFocus, txt_OtherComments_Prelim.GotFocus,
                            txt_SpeechOther.GotFocus, txt_Eye_GeneralObs.GotFocus, txt_ClinicalNotes.GotFocus, txt_BreathOther.GotFocus,
                            txt_AteWhat.GotFocus, txt_AssessLocation.GotFocus, txt_AdminPresent.GotFocus, txt_IllnessInjury.GotFocus

        ' ####################################################################################
        '   Handles data for the following TextBoxes
        '      various text entries
        ' ####################################################################################

        Dim lclTextBox As TextBox

        lclTextBox = CType(sender, TextBox)
        GotFocusTasks(lclTextBox)

        Select Case lclTextBox.Name
            Case "txt_AdminPresent"
                DisplayInfo.Text = "Enter the names of any administrators present during the assessment."
            Case "txt_AssessLocation"
                DisplayInfo.Text = "Enter the place where the assessment was performed."
            Case "txt_AteWhat"
                DisplayInfo.Text = "Give contents of last meal eaten."
            Case "txt_BreathOther"
                DisplayInfo.Text = "Add any other odor present on the student's breath."
            Case "txt_ClinicalNotes"
                DisplayInfo.Text = "Use this area for any additional notes about the assessment."
            Case "txt_Eye_GeneralObs"
                DisplayInfo.Text = "Enter general observations related to the eye exam."
            Case "txt_IllnessInjury"
                DisplayInfo.Text = "List any existing or recurring illnesses or injuries."
            Case "txt_Medications"
                DisplayInfo.Text = "List medications that this student currently takes."
            Case "txt_MentalEmotional_Other"
                DisplayInfo.Text = "Add any other mental or emotional state that you think pertinent."
            Case "txt_NasalInspect"
                DisplayInfo.Text = "Enter observations related to the student's nose."
            Case "txt_OtherComments_Prelim"
                DisplayInfo.Text = "Add any other comments from your preliminary investigation."
            Case "txt_ReferBy"
                DisplayInfo.Text = "Indicate who referred the student to the clinic for this assessment."
            Case "txt_ReferReason"
                DisplayInfo.Text = "State the reason this student was referred for this assessment."
            Case "txt_SpeechOther"
                DisplayInfo.Text = "Add any other observations relative to the student's speech "
            Case "txt_TongueInspect"
                DisplayInfo.Text = "Enter observations related to the student's tongue and lips."
            Case "txt_Witnesses"
                DisplayInfo.Text = "List any witnesses present during the assessment."
        End Select
    End Sub

    ''' <summary>
    ''' Free-text boxes have no throttle or re-entry guard. Read-only boxes are skipped, and all
    ''' others are handed to Set_Text, which decides what gets stored.
    ''' </summary>
    Private Sub txt_All_Text_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) _
                                Handles _
                                    txt_Witnesses.PreviewLostKeyboardFocus, txt_ReferReason.PreviewLostKeyboardFocus, txt_ReferBy.PreviewLostKeyboardFocus, txt_Medications.PreviewLostKeyboardFocus, txt_MentalEmotional_Other.PreviewLostKeyboardFocus, txt_TongueInspect.PreviewLostKeyboardFocus,
                                    txt_NasalInspect.PreviewLostKeyboardFocus,
                                    txt_OtherComments_Prelim.PreviewLostKeyboardFocus, txt_SpeechOther.PreviewLostKeyboardFocus, txt_Eye_GeneralObs.PreviewLostKeyboardFocus, txt_ClinicalNotes.PreviewLostKeyboardFocus, txt_BreathOther.PreviewLostKeyboardFocus, txt_AteWhat.PreviewLostKeyboardFocus, txt_AssessLocation.PreviewLostKeyboardFocus, txt_AdminPresent.PreviewLostKeyboardFocus, txt_IllnessInjury.PreviewLostKeyboardFocus

        ' ####################################################################################
        '   Handles data for the following TextBoxes
        '      various text entries
        ' ####################################################################################

        Dim lclTextBox As TextBox

        lclTextBox = CType(sender, TextBox)
        If lclTextBox.IsReadOnly Then Return

        Set_Text(lclTextBox)
    End Sub

    ''' <summary>
    ''' Only the Checked events are wired here. Unchecking one of these boxes does not call Set_PNP.
    ''' </summary>
    Private Sub chk_All_PNP(sender As Object, e As System.Windows.RoutedEventArgs) _
                                Handles chk_Eye_LackConvergence_1.Checked, chk_Eye_LackConvergence_0.Checked, chk_Eye_VerticalNyst_1.Checked, chk_Eye_VerticalNyst_0.Checked, chk_Eye_ReboundDilation_1.Checked, chk_Eye_ReboundDilation_0.Checked

        ' ####################################################################################
        '   Handles checkbox checking for the following checkboxes with 
        '      Pos's    e.g. X_P_0, X_P_1, X_P_2, 
        '      Neg's    e.g. X_N_0, X_N_1, X_N_2, 
        ' ####################################################################################

        Dim lclName As String
        lclName = CType(sender, CheckBox).Name
        Set_PNP(lclName)
    End Sub

    ''' <summary>
    ''' This handler also reacts only to Checked. The full control name is passed on, so Set_PNP_LR
    ''' must be able to read the P/NP and index parts from it.
    ''' </summary>
    Private Sub chk_All_PNP_LR(sender As Object, e As System.Windows.RoutedEventArgs) _
                                Handles chk_Eye_DistinctNyst_P_0.Checked, chk_Eye_DistinctNyst_P_1.Checked, chk_Eye_DistinctNyst_NP_0.Checked, chk_Eye_DistinctNyst_NP_1.Checked,
                                         chk_Eye_SmoothPursuit_P_0.Checked, chk_Eye_SmoothPursuit_P_1.Checked, chk_Eye_SmoothPursuit_NP_0.Checked, chk_Eye_SmoothPursuit_NP_1.Checked,
                                        chk_Eye_OnsetNyst_P_0.Checked, chk_Eye_OnsetNyst_P_1.Checked, chk_Eye_OnsetNyst_NP_0.Checked, chk_Eye_OnsetNyst_NP_1.Checked

        ' ####################################################################################
        '   Handles checkbox checking for the following checkboxes with 
        '      Left/Right Pos's    e.g. X_Latest_P_0_L, X_Latest_P_1_R, X_Latest_P_2_R, 
        '      Left/Right Neg's    e.g. X_Latest_N_0_R, X_Latest_N_1_L, X_Latest_N_2_R, 
        ' ####################################################################################

        Dim lclName As String
        lclName = CType(sender, CheckBox).Name
        Set_PNP_LR(lclName)
    End Sub

    ''' <summary>
    ''' Both this handler and the one below call reg_Checked for the same controls. Only the Boolean
    ''' differs: True here, where a box was checked.
    ''' </summary>
    Private Sub chk_All_RegChkd(sender As Object, e As System.Windows.RoutedEventArgs) _
                                Handles chk_Assess_Refused.Checked, chk_Assess_UnCoop.Checked, chk_Arrived_0.Checked, chk_Arrived_1.Checked, chk_Arrived_2.Checked,
                                        chk_IllnessInjuryDenies.Checked, chk_MedicationsDenies.Checked,
                                        chk_MentalEmotional_00.Checked, chk_MentalEmotional_01.Checked, chk_MentalEmotional_02.Checked, chk_MentalEmotional_03.Checked, chk_MentalEmotional_04.Checked,
                                        chk_MentalEmotional_10.Checked, chk_MentalEmotional_11.Checked, chk_MentalEmotional_12.Checked, chk_MentalEmotional_13.Checked, chk_MentalEmotional_14.Checked,
                                        chk_MentalEmotional_20.Checked, chk_MentalEmotional_21.Checked, chk_MentalEmotional_22.Checked, chk_MentalEmotional_23.Checked, chk_MentalEmotional_24.Checked,
                                        chk_MentalEmotional_30.Checked, chk_MentalEmotional_31.Checked, chk_MentalEmotional_32.Checked, chk_MentalEmotional_33.Checked,
                                        chk_Speech_0.Checked, chk_Speech_1.Checked, chk_Speech_2.Checked, chk_Speech_3.Checked, chk_Speech_4.Checked,
                                        chk_Breath_0.Checked, chk_Breath_1.Checked, chk_Breath_2.Checked, chk_Breath_3.Checked, chk_Breath_4.Checked, chk_Breath_5.Checked,
                                        chk_Eye_Conjunctiva_0.Checked, chk_Eye_Conjunctiva_1.Checked,
                                        chk_Eye_GeneralObs_0.Checked, chk_Eye_GeneralObs_1.Checked, chk_Eye_GeneralObs_2.Checked,
                                        chk_Eye_React2Light_0.Checked, chk_Eye_React2Light_1.Checked, chk_Eye_React2Light_2.Checked

        ' ####################################################################################
        '   Handles checkbox checking for the following checkboxes 
        '      Multi's   e.g. X_Latest_0, X_Latest_1, X_Latest_2, etc.
        '      Regular's e.g. X_Latest_P, X_Latest_N  
        ' ####################################################################################

        Dim lclCheckBox As CheckBox

        lclCheckBox = CType(sender, CheckBox)
        reg_Checked(lclCheckBox, True)
    End Sub

    ''' <summary>
    ''' This is the Unchecked twin of the handler above and passes False. A box added to one Handles
    ''' list also needs adding to the other, or only one direction of change is recorded.
    ''' </summary>
    Private Sub chk_All_RegUnChkd(sender As Object, e As System.Windows.RoutedEventArgs) _
                            Handles chk_Assess_Refused.Unchecked, chk_Assess_UnCoop.Unchecked, chk_Arrived_0.Unchecked, chk_Arrived_1.Unchecked, chk_Arrived_2.Unchecked,
                                    chk_IllnessInjuryDenies.Unchecked, chk_MedicationsDenies.Unchecked,
                                    chk_MentalEmotional_00.Unchecked, chk_MentalEmotional_01.Unchecked, chk_MentalEmotional_02.Unchecked, chk_MentalEmotional_03.Unchecked, chk_MentalEmotional_04.Unchecked,
                                    chk_MentalEmotional_10.Unchecked, chk_MentalEmotional_11.Unchecked, chk_MentalEmotional_12.Unchecked, chk_MentalEmotional_13.Unchecked, chk_MentalEmotional_14.Unchecked,
                                    chk_MentalEmotional_20.Unchecked, chk_MentalEmotional_21.Unchecked, chk_MentalEmotional_22.Unchecked, chk_MentalEmotional_23.Unchecked, chk_MentalEmotional_24.Unchecked,
                                    chk_MentalEmotional_30.Unchecked, chk_MentalEmotional_31.Unchecked, chk_MentalEmotional_32.Unchecked, chk_MentalEmotional_33.Unchecked,
                                    chk_Speech_0.Unchecked, chk_Speech_1.Unchecked, chk_Speech_2.Unchecked, chk_Speech_3.Unchecked, chk_Speech_4.Unchecked,
                                    chk_Breath_0.Unchecked, chk_Breath_1.Unchecked, chk_Breath_2.Unchecked, chk_Breath_3.Unchecked, chk_Breath_4.Unchecked, chk_Breath_5.Unchecked,
                                    chk_Eye_Conjunctiva_0.Unchecked, chk_Eye_Conjunctiva_1.Unchecked,
                                    chk_Eye_GeneralObs_0.Unchecked, chk_Eye_GeneralObs_1.Unchecked, chk_Eye_GeneralObs_2.Unchecked,
                                    chk_Eye_React2Light_0.Unchecked, chk_Eye_React2Light_1.Unchecked, chk_Eye_React2Light_2.Unchecked

        ' ####################################################################################
        '   Handles checkbox un-checking for the following checkboxes 
        '      Multi's   e.g. X_Latest_0, X_Latest_1, X_Latest_2, etc.
        '      Regular's e.g. X_Latest_P, X_Latest_N  
        ' ####################################################################################

        Dim lclCheckBox As CheckBox

        lclCheckBox = CType(sender, CheckBox)
        reg_Checked(lclCheckBox, False)

    End Sub

    ''' <summary>
    ''' Every box listed here has both its Checked and its Unchecked event wired to this handler.
    ''' Only the name is passed, so any difference between checking and unchecking is left to
    ''' Set_YN.
    ''' </summary>
    Private Sub chk_All_YN(sender As Object, e As System.Windows.RoutedEventArgs) _
                                Handles chk_AtRisk_1.Checked, chk_AtRisk_General_1.Checked, chk_BodyTremors_1.Checked, chk_Eye_Nystagmus_1.Checked, chk_Eye_PupilSize_1.Checked,
                                        chk_Eye_Tracking_1.Checked, chk_MedicallyStable_1.Checked, chk_AtRisk_Clinical_1.Checked, chk_SwayCircular_1.Checked, chk_SwayFront2Back_1.Checked,
                                        chk_SwaySide2Side_1.Checked, chk_EyelidTremors_1.Checked, chk_AtRisk_Eye_1.Checked, chk_AtRisk_Attention_1.Checked, chk_Eye_Contacts_1.Checked,
                                        chk_InitQuestion_0.Checked, chk_InitQuestion_1.Checked,
                                        chk_AtRisk_0.Checked, chk_AtRisk_General_0.Checked, chk_BodyTremors_0.Checked, chk_Eye_Nystagmus_0.Checked, chk_Eye_PupilSize_0.Checked,
                                        chk_Eye_Tracking_0.Checked, chk_MedicallyStable_0.Checked, chk_AtRisk_Clinical_0.Checked, chk_SwayCircular_0.Checked, chk_SwayFront2Back_0.Checked,
                                        chk_SwaySide2Side_0.Checked, chk_EyelidTremors_0.Checked, chk_AtRisk_Eye_0.Checked, chk_AtRisk_Attention_0.Checked, chk_Eye_Contacts_0.Checked,
                                        chk_InitQuestion_0.Unchecked, chk_InitQuestion_1.Unchecked, chk_AtRisk_General_0.Unchecked, chk_AtRisk_General_1.Unchecked, chk_Eye_Contacts_0.Unchecked, chk_Eye_Contacts_1.Unchecked, chk_Eye_Tracking_0.Unchecked, chk_Eye_Tracking_1.Unchecked, chk_Eye_PupilSize_0.Unchecked, chk_Eye_PupilSize_1.Unchecked, chk_Eye_Nystagmus_0.Unchecked, chk_Eye_Nystagmus_1.Unchecked, chk_AtRisk_Eye_0.Unchecked, chk_AtRisk_Eye_1.Unchecked, chk_EyelidTremors_0.Unchecked, chk_EyelidTremors_1.Unchecked, chk_BodyTremors_0.Unchecked, chk_BodyTremors_1.Unchecked, chk_SwaySide2Side_0.Unchecked, chk_SwaySide2Side_1.Unchecked, chk_SwayFront2Back_0.Unchecked, chk_SwayFront2Back_1.Unchecked, chk_SwayCircular_0.Unchecked, chk_SwayCircular_1.Unchecked, chk_AtRisk_Attention_0.Unchecked, chk_AtRisk_Attention_1.Unchecked, chk_AtRisk_Clinical_0.Unchecked, chk_AtRisk_Clinical_1.Unchecked, chk_AtRisk_0.Unchecked, chk_AtRisk_1.Unchecked, chk_MedicallyStable_0.Unchecked, chk_MedicallyStable_1.Unchecked

        ' ####################################################################################
        '   Handles checkbox checking for the following checkboxes with 
        '      Yes/No's    e.g. X_Latest_YT_Y, X_Latest_YT_N, X_Latest_YF_Y, X_Latest_YF_N
        '      Yes/No's    e.g. X_Latest_Y_Y, X_Latest_Y_N, X_Latest_N_Y, X_Latest_N_N
        '      Yes/No's    e.g. X_Latest_N_1, X_Latest_N_0, X_Latest_Y_1, X_Latest_Y_0
        ' ####################################################################################

        Dim lclName As String
        lclName = CType(sender, CheckBox).Name
        Set_YN(lclName)
    End Sub

    ''' <summary>
    ''' Double-clicking the student label calls Update_Rec directly. This is the only place in these
    ''' handlers that calls it.
    ''' </summary>
    Private Sub lbl_Student_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles lbl_Student.MouseDoubleClick

        Update_Rec()

    End Sub

End Class
