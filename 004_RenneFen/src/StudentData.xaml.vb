Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports RenneFen.FldValidation
Imports RenneFen.ProjStuf
Imports RenneFen.Generic

Imports DorvaLor
Imports DorvaLor.Share_Rpts

Partial Public Class StudentInfo
    Inherits System.Windows.Window




    ''' <summary>
    ''' Custom LostFocus event-handler for txt_MedNum.PreviewLostKeyboardFocus control.
    ''' Here to validate the entered medication strength and save any change.
    ''' </summary>
    Private Sub txt_MedNum_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) _
            Handles txt_MedNum.PreviewLostKeyboardFocus

        ' Focus() and ShowMsg below can raise this event again while it is still running; busy
        ' makes that nested call return at once.
        Static busy As Boolean
        If busy OrElse StartUp_Shutdown OrElse txt_MedNum.IsReadOnly Then Exit Sub

        Try
            busy = True

            Dim med As MedGeneral = Get_CurrentMedication()
            ' A Student_Key below 1 means there is no medication of a student to save into, so
            ' nothing is checked or changed.
            If med.Student_Key < 1 Then Exit Sub

            ' Spaces are dropped before anything else, so "5 / 10" is treated as "5/10".
            Dim Input As String = txt_MedNum.Text.Replace(" ", "")
            ' "[New]" holds letters that the filter below would strip, so it has to be caught
            ' before that step; it is matched without regard to case and leaves the box and the
            ' record unchanged.
            If (String.Compare(Input, "[New]", True) = 0) Then
                txt_MedNum.Background = brush_Window
                Exit Sub
            End If

            Dim valid_chars = "0123456789.,/"

            ' Eliminate any invalid characters, and reposition the cursor, if needed:
            Dim found_invalid As Boolean = False
            ' The loop walks backward so that removing a character never shifts the characters
            ' still to be checked; for example "5a0b" loses "b" and then "a", leaving "50".
            For idx As Integer = Input.Length - 1 To 0 Step -1
                If Not valid_chars.Contains(Input.Substring(idx, 1)) Then
                    ' An invalid character was entered...
                    found_invalid = True
                    SoundBeep()
                    If idx = 0 Then
                        ' Invalid character at beginning of Input
                        If Input.Length > 1 Then
                            Input = Input.Substring(1)
                        Else
                            Input = ""
                        End If

                    ElseIf idx = Input.Length - 1 Then
                        ' Invalid character at end of Input
                        Input = Input.Substring(0, idx)
                    Else
                        ' Invalid character in middle of Input
                        Input = Input.Substring(0, idx) & Input.Substring(idx + 1)
                    End If
                End If
            Next idx
            txt_MedNum.Text = Input

            If found_invalid Then
                ' Problem condition(s) encountered...
                txt_MedNum.Background = brush_Required
                txt_MedNum.Focus()
                Exit Sub
            End If

            Dim numbrs() As String = Input.Split("/"c)
            ' Split returns one more element than there are '/' characters, so "1/2/3/4/5" gives 5
            ' parts and is rejected, while "1/2/3/4" gives 4 and is allowed.
            If (numbrs.Length > 4) Then
                ' A maximum of three '/' characters are allowed in a medication's initial strength.
                SoundBeep()
                Input = "Up to four numbers, separated by the '/' character," & CRLF
                Input &= "are allowed in this field." & CRLF
                Input &= "You have entered more than three '/' characters." & CRLF & CRLF
                Input &= "Please edit your input."
                ShowMsg(Input, "Invalid Input")

                txt_MedNum.Background = brush_Required
                txt_MedNum.Focus()
                Exit Sub
            End If

            found_invalid = False
            For idx As Integer = 0 To numbrs.Length - 1
                ' Commas are dropped as digit grouping before the range check, so "1,000" is
                ' checked as "1000".
                Input = numbrs(idx).Replace("..", ".").Replace(",", "")

                ' Check that the number is in the acceptable range (0-999999):
                If FldValidation.Chk_Real_Range(Input, 0, 999999, True) Then
                    ' An empty segment, as between "//" or after a trailing '/', becomes 0 here
                    ' and is flagged on the next line.
                    If Input.Length = 0 Then Input = "0"
                    Dim real_num As Decimal = CDec(Input)
                    ' Zero is within the 0-999999 range but is still flagged, because each part of
                    ' a strength has to be above zero.
                    If (real_num <= 0) Then found_invalid = True
                    numbrs(idx) = FmtNumber(real_num, True)
                Else
                    found_invalid = True

                    ' The leading "0" makes an entry that starts with '.' begin with a digit, and
                    ' makes an empty entry "0".
                    Input = "0" & Input
                    Dim real_num As Decimal = CDec(FldValidation.FirstValidNos(Input))
                    If (real_num <= 0) Then
                        txt_MedNum.Background = brush_Required

                    Else
                        txt_MedNum.Background = brush_Window
                    End If
                    numbrs(idx) = FmtNumber(real_num, True)
                End If
            Next idx

            ' A flagged entry is not abandoned here: the corrected numbers are still joined and
            ' saved below, and only the background and the focus show the problem.
            If found_invalid Then
                txt_MedNum.Background = brush_Required
                txt_MedNum.Focus()
            Else
                txt_MedNum.Background = brush_Window
            End If

            Input = String.Join("/", numbrs)
            txt_MedNum.Text = Input

            Dim newStrngth As String = Get_Strength()
            ' Exits when the strength has not changed, so nothing is flagged or rebuilt when the
            ' box only lost focus.
            If med.Strength = newStrngth Then Exit Sub

            ' Before a strength is changed on an existing medication, an existing record with the
            ' same Med_Key and the new strength is looked for, so that a second record with that
            ' strength is not created.
            If Not med.IsNew Then
                Dim idx2 As Integer = cur_stud.Medz.Get_Index(med.Med_Key, newStrngth)
                If idx2 <> -1 Then
                    ' Select the Medication with the same new strength:
                    Substitute_MedRec(newStrngth, True)
                    med = Get_CurrentMedication()
                Else
                    ' idx starts at 1 because Cre8NewRegimen is expected to return 1 on success;
                    ' any other result puts the previous strength back and stops without saving.
                    Dim idx As Integer = 1
                    Dim mdose As New dispMedDose()

                    ' Update the Strength of the existing Medication
                    ' record to new newStrngth by adding a new MedGeneral row:
                    If (idx <> Cre8NewRegimen(med, mdose, -1, newStrngth)) Then
                        idx = -1
                        Put_Strength(idx, med.Strength, True)
                        Exit Sub
                    End If
                End If
            End If

            ' Update the strength for this Medication:
            med.Strength = newStrngth
            med.Modified("General") = True
            ' The dose and track displays are rebuilt only when UpdateMedStrength reports success.
            If UpdateMedStrength(med) Then Bld_DosesTracks_Disps(med)

            ' Sets the "Medz" flag on the form after the record is changed; it is set even when
            ' UpdateMedStrength returned False.
            Me("Medz") = True
            Upd_MedslvRow()

        Catch ex As Exception
            ShowMsg(ex.Message, "Error")
        Finally
            ' Every Exit Sub inside the Try still passes through Finally, so busy is always
            ' cleared, including when an exception is reported by the Catch.
            busy = False
        End Try
    End Sub

    ''' <summary>
    ''' Custom PreviewTextInput event-handler for txt_MedNum.PreviewTextInput control. Here
    '''  only to validate input properly.
    ''' </summary>
    Private Sub txt_MedNum_PreviewTextInput(sender As Object, e As TextCompositionEventArgs) _
            Handles txt_MedNum.PreviewTextInput

        KeypressValidate_Text(txt_MedNum, e)
        Dim Input As String = e.Text
        If Input.Length > 1 Then Input = Input.Substring(Input.Length - 1)

        ' An empty string passes this test, because every string contains the empty string.
        If Not "0123456789.,/".Contains(Input) Then
            SoundBeep()
            e.Handled = True
            Input = Input.Substring(0, Input.Length - 1)
        End If
    End Sub

    ''' <summary>
    ''' Custom GotFocus event-handler for txt_Procedure control. Here
    ''' only to hide the control and reposition the focus to cbo_Procedure.
    ''' </summary>
    Private Sub txt_Procedure_GotFocus(sender As Object, e As RoutedEventArgs) Handles txt_Procedure.GotFocus
        ' The text box only stands in for the combo box: focus is passed to cbo_Procedure and its
        ' list is opened first, and then the box is collapsed so that it cannot take focus again.
        cbo_Procedure.Focus()
        cbo_Procedure.IsDropDownOpen = True
        txt_Procedure.Visibility = Windows.Visibility.Collapsed
    End Sub

    Private Sub txt_ProcLocn_GotFocus(sender As Object, e As RoutedEventArgs) Handles txt_ProcLocn.GotFocus
        GotFocusTasks(txt_ProcLocn)
        DisplayInfo.Text = "Indicate the location where the procedure will be administered."
    End Sub

    ''' <summary>
    ''' Custom LostFocus event-handler for txt_ProcLocn_PreviewLostKeyboardFocus control. Here
    ''' only to save a changed location to the current procedure.
    ''' </summary>
    Private Sub txt_ProcLocn_PreviewLostKeyboardFocus(ByVal sender As Object, _
                ByVal e As KeyboardFocusChangedEventArgs) Handles txt_ProcLocn.PreviewLostKeyboardFocus

        If StartUp_Shutdown OrElse txt_ProcLocn.IsReadOnly Then Exit Sub
        Dim NewTxt As String = txt_ProcLocn.Text
        Dim proc As New Procedure()
        proc = Get_CurrentProcedure()
        ' An unchanged location returns here, so the "Procs" flag is set only after a real edit.
        If proc.Location = NewTxt Then Exit Sub

        proc.Location = NewTxt
        UpdProcsIfNew(proc)
        Me("Procs") = True
    End Sub

    ''' <summary>
    ''' Custom GotFocus event-handler for txt_ProcNotes control. Here
    ''' only to highlight the text and show Getting Focus info.
    ''' </summary>
    Private Sub txt_ProcNotes_GotFocus(sender As Object, e As RoutedEventArgs) Handles txt_ProcNotes.GotFocus

        GotFocusTasks(txt_ProcNotes, True)
        DisplayInfo.Text = "Enter any special notes for this procedure. " & _
            "Text below ***** will not be included on the Day’s Meds/Procedures screen."
    End Sub

    ''' <summary>
    ''' Custom LostFocus event-handler for txt_ProcNotes_PreviewLostKeyboardFocus control. Here
    ''' only to save changed notes to the current procedure.
    ''' </summary>
    Private Sub txt_ProcNotes_PreviewLostKeyboardFocus(ByVal sender As Object, _
            ByVal e As KeyboardFocusChangedEventArgs) Handles txt_ProcNotes.PreviewLostKeyboardFocus

        If StartUp_Shutdown OrElse txt_ProcNotes.IsReadOnly Then Exit Sub
        Dim NewTxt As String = txt_ProcNotes.Text
        Dim proc As New Procedure()
        proc = Get_CurrentProcedure()
        ' Unchanged notes return here without setting the "Procs" flag.
        If proc.Notes = NewTxt Then Exit Sub

        proc.Notes = NewTxt
        UpdProcsIfNew(proc)
        Me("Procs") = True
    End Sub


    Private Sub txt_ProcNotes_PreviewKeyDown(sender As Object, e As KeyEventArgs) _
            Handles txt_ProcNotes.PreviewKeyDown

        ' Only Tab is handled here. The modifier test is an exact match, so Shift+Tab goes back to
        ' cbo_Procedure, while Ctrl+Shift+Tab, like a plain Tab, goes to dg_Procs.
        If e.Key <> Key.Tab Then Exit Sub
        If e.KeyboardDevice.Modifiers = ModifierKeys.Shift Then
            ' Return the focus to cbo_Procedure control:
            cbo_Procedure.Focus()
        Else
            dg_Procs.Focus()
        End If
        e.Handled = True
    End Sub


    Private Sub txt_ProcSupplies_GotFocus(sender As Object, e As RoutedEventArgs) _
            Handles txt_ProcSupplies.GotFocus

        GotFocusTasks(txt_ProcSupplies)
        DisplayInfo.Text = "Indicate the location where the supplies for the procedure will be stored."
    End Sub

    ''' <summary>
    ''' Custom LostFocus event-handler for txt_ProcSupplies_PreviewLostKeyboardFocus control. Here
    ''' only to save a changed supplies location to the current procedure.
    ''' </summary>
    Private Sub txt_ProcSupplies_PreviewLostKeyboardFocus(ByVal sender As Object, _
                ByVal e As KeyboardFocusChangedEventArgs) Handles txt_ProcSupplies.PreviewLostKeyboardFocus

        If StartUp_Shutdown OrElse txt_ProcSupplies.IsReadOnly Then Exit Sub
        Dim NewTxt As String = txt_ProcSupplies.Text
        Dim proc As New Procedure()
        proc = Get_CurrentProcedure()
        ' An unchanged supplies location returns here without setting the "Procs" flag.
        If proc.Supplies_Location = NewTxt Then Exit Sub

        proc.Supplies_Location = NewTxt
        UpdProcsIfNew(proc)
        Me("Procs") = True
    End Sub

    ''' <summary>
    ''' Custom GotFocus event-handler for txt_ProcTxt_0, txt_ProcTxt_1, txt_ProcTxt_2,
    ''' ..._3, and ..._4 controls. Here to show Getting Focus info.
    ''' </summary>

Private Sub txt_ProcTxt_GotFocus(sender As Object, e As RoutedEventArgs) _
        Handles txt_ProcTxt_3.GotFocus, txt_ProcTxt_2.GotFocus, txt_ProcTxt_1.GotFocus, _
                txt_ProcTxt_0.GotFocus, txt_ProcTxt_4.GotFocus

    Dim txt_ProcTxt As TextBox = Nothing
    Dim idx As Integer = ResolveControlIndex(sender, txt_ProcTxt)
    If idx = -1 Then Exit Sub

    GotFocusTasks(txt_ProcTxt)

    ' Set (or clear) the DisplayInfo:
    Dim OnNum = Get_ProcNum()
    ' The same box number means a different field for each procedure type, and these hints must
    ' match the TextFld mapping in txt_ProcTxt_PreviewLostKeyboardFocus. A box with no hint for
    ' the current type leaves the previous hint showing.
    Select Case OnNum
        Case ProcNums.Enteral_Feeding
            If idx = 0 Then
                DisplayInfo.Text = "Enter the feeding solution to be administered."
            ElseIf idx = 1 Then
                DisplayInfo.Text = "Enter the amount of feeding solution to be given."
            ElseIf idx = 2 Then
                DisplayInfo.Text = "Enter the time required to administer the feeding."
            ElseIf idx = 3 Then
                DisplayInfo.Text = "Enter the amount of the post-feeding flush to be used."
            End If

        Case ProcNums.Oxygen
            If idx = 1 Then
                DisplayInfo.Text = "Enter the percentage amount for the oxygen used."
            ElseIf idx = 2 Then
                DisplayInfo.Text = "Enter the oxygen flow rate to be used."
            End If

        Case ProcNums.Pulse_oximetry
            If idx = 0 Then
                DisplayInfo.Text = "Enter the phone # of a person to contact for assistance."
            ElseIf idx = 1 Then
                DisplayInfo.Text = "Enter the threshhold saturation level to be used."
            End If

        Case ProcNums.Glycogen_miniDose
            If idx = 0 Then
                DisplayInfo.Text = "Enter the carbohydrate content in grams for the snack."
            ElseIf idx = 1 Then
                DisplayInfo.Text = "Enter the threshhold level for the glucometer reading, above which the snack should not be given."
            End If

        Case ProcNums.Checking_Blood_Glucose
            If idx = 0 Then
                DisplayInfo.Text = "Enter lower value in desired blood glucose range."
            ElseIf idx = 1 Then
                DisplayInfo.Text = "Enter blood glucose number below which Glucagon should be given."
            ElseIf idx = 2 Then
                DisplayInfo.Text = "Enter blood glucose number above which ketones should be checked."
            ElseIf idx = 3 Then
                DisplayInfo.Text = "Enter the brand or model of this student's glucometer."
            ElseIf idx = 4 Then
                DisplayInfo.Text = "Enter upper value in desired blood glucose range."
            End If

        Case ProcNums.When_to_Call_the_Physician
            If idx = 0 Then
                DisplayInfo.Text = "Enter when the physician should be called."
            ElseIf idx = 1 Then
                DisplayInfo.Text = "Enter the physician's phone number."
            End If

        Case ProcNums.Seizure_Response
            If idx = 1 Then
                DisplayInfo.Text = "Enter the seizure length in minutes; times longer than this require medication."
            ElseIf idx = 3 Then
                DisplayInfo.Text = "Enter the phone number to call in case of extended seizure."
            End If

        Case ProcNums.On_Field_Trips
            If idx = 0 Then
                DisplayInfo.Text = "Enter the physician to call in case of emergency."
            ElseIf idx = 1 Then
                DisplayInfo.Text = "Enter the physician's phone number."
            End If

        Case ProcNums.Other_Procedure
            ' For Other_Procedure every box shows the same hint.
            DisplayInfo.Text = "Enter the current glucometer reading in mg/dL."

        Case ProcNums.Checking_Blood_Glucose_and_Administering_Insulin
            If idx = 3 Then
                DisplayInfo.Text = "Enter the amount of the post-feeding flush to be used."
            End If

    End Select

End Sub

    ''' <summary>
    ''' Custom LostKeyboardFocus event-handler for txt_ProcTxt_0, txt_ProcTxt_1, txt_ProcTxt_2,
    ''' ..._3, and ..._4 controls.
    ''' </summary>
    Private Sub txt_ProcTxt_PreviewLostKeyboardFocus(ByVal sender As Object, _
            ByVal e As KeyboardFocusChangedEventArgs) _
            Handles txt_ProcTxt_3.PreviewLostKeyboardFocus, _
            txt_ProcTxt_2.PreviewLostKeyboardFocus, txt_ProcTxt_1.PreviewLostKeyboardFocus, _
            txt_ProcTxt_0.PreviewLostKeyboardFocus, txt_ProcTxt_4.PreviewLostKeyboardFocus

        Static busy As Boolean
        ' prog_ctrl is set when the program fills these boxes itself, so that text put in by code
        ' is not validated or saved as though a user had typed it; busy stops the nested event
        ' raised by ShowMsg and Focus() from running this handler a second time.
        If StartUp_Shutdown OrElse prog_ctrl OrElse busy Then Exit Sub

        Dim txt_ProcTxt As TextBox = Nothing
        ' ResolveControlIndex gives the box's number, 0-4, and returns -1 for a sender that is not
        ' one of the five boxes.
        Dim idx As Integer = ResolveControlIndex(sender, txt_ProcTxt)
        If idx = -1 OrElse txt_ProcTxt.IsReadOnly OrElse Not StudentSelected() Then Exit Sub

        Try
            busy = True
            ' Text is trimmed and compared without regard to case, so a change only in case or in
            ' surrounding spaces, such as "pump" to "Pump ", is not saved.
            Dim Ltr As String = txt_ProcTxt.Text.Trim()
            Dim Label_Txt As String

            Dim Proc As Procedure = Get_CurrentProcedure()
            Dim OnNum = Get_ProcNum()

            Select Case OnNum
                Case ProcNums.Enteral_Feeding
                    If idx = 0 Then
                        ' ltr contains modified txt_Feeding_0 text:
                        ' If Feeding regime has not changed, return:
                        If String.Compare(Ltr, Proc.TextFld7, True) = 0 Then Exit Sub
                        ' Upd_ProcsDisplay is called before the field is overwritten, so it still
                        ' sees the procedure's previous value.
                        Upd_ProcsDisplay(Proc, NA_Globals.NursesInitials)
                        Proc.TextFld7 = Ltr
                        txt_ProcTxt.Text = Ltr

                    ElseIf idx = 1 Then
                        ' ltr contains modified txt_Feeding_1 text:
                        '  --> amount & amount_units:
                        ' If Feeding regime has not changed, return:
                        Label_Txt = Ltr & " " & cbo_ProcCbo_1.Text.Trim()
                        Label_Txt = Label_Txt.Trim
                        If String.Compare(Label_Txt, Proc.TextFld3, True) = 0 Then Exit Sub
                        Upd_ProcsDisplay(Proc, NA_Globals.NursesInitials)
                        Proc.TextFld3 = Label_Txt
                        txt_ProcTxt.Text = Ltr

                    ElseIf idx = 2 Then
                        ' ltr contains modified txt_Feeding_2 text:
                        '  --> time
                        ' If Feeding regime has not changed, return:
                        Label_Txt = Ltr & " " & cbo_ProcCbo_2.Text.Trim()
                        Label_Txt = Label_Txt.Trim
                        If String.Compare(Label_Txt, Proc.TextFld4, True) = 0 Then Exit Sub
                        Upd_ProcsDisplay(Proc, NA_Globals.NursesInitials)
                        Proc.TextFld4 = Label_Txt
                        txt_ProcTxt.Text = Ltr

                    ElseIf idx = 3 Then
                        ' ltr contains modified txt_Feeding_4 text:
                        '  --> feed_Flush & flush_Units:
                        ' If Feeding regime has not changed, return:
                        Label_Txt = Ltr & " " & cbo_ProcCbo_4.Text.Trim()
                        Label_Txt = Label_Txt.Trim
                        If String.Compare(Label_Txt, Proc.TextFld6, True) = 0 Then Exit Sub
                        Upd_ProcsDisplay(Proc, NA_Globals.NursesInitials)
                        Proc.TextFld6 = Label_Txt
                        txt_ProcTxt.Text = Ltr
                    End If

                Case ProcNums.Oxygen
                    If idx = 1 Then
                        ' Ltr contains modified txt_Oxygen_1 text:
                        ' If PRN Oxygen has not changed, return:
                        If String.Compare(Ltr, Proc.TextFld3, True) = 0 Then Exit Sub
                        Upd_ProcsDisplay(Proc, NA_Globals.NursesInitials)
                        Proc.TextFld3 = Ltr
                        txt_ProcTxt.Text = Ltr

                    ElseIf idx = 2 Then
                        ' Ltr contains modified txt_Oxygen_2 text:
                        ' If flow rate has not changed, return:
                        If String.Compare(Ltr, Proc.TextFld4, True) = 0 Then Exit Sub
                        Upd_ProcsDisplay(Proc, NA_Globals.NursesInitials)
                        Proc.TextFld4 = Ltr
                        txt_ProcTxt.Text = Ltr
                    End If

                Case ProcNums.Pulse_oximetry
                    If idx = 0 Then
                        ' Ltr contains modified txt_OximetryTxt_0 text:
                        '  --> contact_# 
                        ' If contact # has not changed, return:
                        Ltr = FmtPhone(Ltr)
                        If String.Compare(Ltr, Proc.TextFld2, True) = 0 Then Exit Sub
                        Upd_ProcsDisplay(Proc, NA_Globals.NursesInitials)
                        Proc.TextFld2 = Ltr
                        txt_ProcTxt.Text = Ltr

                    ElseIf idx = 1 Then
                        ' Ltr contains modified txt_OximetryTxt_1 text:
                        ' If saturation lvl has not changed, return:
                        If String.Compare(Ltr, Proc.TextFld3, True) = 0 Then Exit Sub
                        Upd_ProcsDisplay(Proc, NA_Globals.NursesInitials)
                        Proc.TextFld3 = Ltr
                        txt_ProcTxt.Text = Ltr
                    End If

                Case ProcNums.Glycogen_miniDose
                    If idx = 0 Then
                        ' Ltr contains modified txt_miniDose_0 text:
                        '  --> carb_count
                        ' If Carb count has not changed, return:
                        If String.Compare(Ltr, Proc.TextFld2, True) = 0 Then Exit Sub

                        ' Need to verify that valid integer is entered...
                        Dim numVal As Integer = ParseInt(Ltr, -1)
                        If numVal = -1 Then
                            SoundBeep()
                            Ltr = "Please enter a valid carbohydrate content # in this field."
                            ShowMsg(Ltr, "Invalid Numeric Entry")

                            ' On invalid input nothing is saved and focus goes back to the box;
                            ' the rejected text stays in the box for the user to edit.
                            txt_ProcTxt.Focus()
                            Exit Sub

                        ElseIf numVal < 1 OrElse numVal > 999 Then
                            SoundBeep()
                            Ltr = "Please enter the carbohydrate content number in the range of 1-999."
                            ShowMsg(Ltr, "Outside Valid Numeric Range")

                            txt_ProcTxt.Focus()
                            Exit Sub
                        End If
                        Upd_ProcsDisplay(Proc, NA_Globals.NursesInitials)
                        Proc.TextFld2 = Ltr
                        txt_ProcTxt.Text = Ltr

                    ElseIf idx = 1 Then
                        ' Ltr contains modified txt_miniDose_1 text:
                        '  --> max_glucometer_reading
                        ' If Glucometer reading has not changed, return:
                        If String.Compare(Ltr, Proc.TextFld3, True) = 0 Then Exit Sub

                        ' Need to verify that valid integer is entered...
                        Dim numVal As Integer = ParseInt(Ltr, -1)
                        If numVal = -1 Then
                            SoundBeep()
                            Ltr = "Please enter a valid Glucometer reading # in this field."
                            ShowMsg(Ltr, "Invalid Numeric Entry")

                            txt_ProcTxt.Focus()
                            Exit Sub

                        ElseIf numVal < 1 OrElse numVal > 999 Then
                            SoundBeep()
                            Ltr = "Please enter the Glucometer reading number in the range of 1-999."
                            ShowMsg(Ltr, "Outside Valid Numeric Range")

                            txt_ProcTxt.Focus()
                            Exit Sub
                        End If
                        Upd_ProcsDisplay(Proc, NA_Globals.NursesInitials)
                        Proc.TextFld3 = Ltr
                        txt_ProcTxt.Text = Ltr
                    End If

                Case ProcNums.Checking_Blood_Glucose
                    If idx = 0 Then
                        ' Ltr contains modified txt_ChkGlucose_0 text:
                        '  --> low_blood_sugar
                        ' If lowBldSugar has not changed, return:
                        If String.Compare(Ltr, Proc.TextFld2, True) = 0 Then Exit Sub

                        ' Need to verify that valid integer is entered...
                        Dim numVal As Integer = ParseInt(Ltr, -1)
                        If numVal = -1 Then
                            SoundBeep()
                            Ltr = "Please enter a valid blood glucose # in this field."
                            ShowMsg(Ltr, "Invalid Numeric Entry")

                            txt_ProcTxt.Focus()
                            Exit Sub

                        ElseIf numVal < 1 OrElse numVal > 999 Then
                            SoundBeep()
                            Ltr = "Please enter the blood glucose number in the range of 1-999."
                            ShowMsg(Ltr, "Outside Valid Numeric Range")

                            txt_ProcTxt.Focus()
                            Exit Sub
                        End If
                        Upd_ProcsDisplay(Proc, NA_Globals.NursesInitials)
                        Proc.TextFld2 = Ltr
                        txt_ProcTxt.Text = Ltr

                    ElseIf idx = 1 Then
                        ' Ltr contains modified txt_ChkGlucose_1 text:
                        '  --> same_it
                        ' If same_it has not changed, return:
                        If String.Compare(Ltr, Proc.TextFld4, True) = 0 Then Exit Sub

                        ' Need to verify that valid integer is entered...
                        Dim numVal As Integer = ParseInt(Ltr, -1)
                        If numVal = -1 Then
                            SoundBeep()
                            Ltr = "Please enter a valid blood glucose # in this field."
                            ShowMsg(Ltr, "Invalid Numeric Entry")

                            txt_ProcTxt.Focus()
                            Exit Sub

                        ElseIf numVal < 1 OrElse numVal > 99 Then
                            SoundBeep()
                            Ltr = "Please enter the blood glucose number in the range of 1-99."
                            ShowMsg(Ltr, "Outside Valid Numeric Range")

                            txt_ProcTxt.Focus()
                            Exit Sub
                        End If
                        Upd_ProcsDisplay(Proc, NA_Globals.NursesInitials)
                        Proc.TextFld4 = Ltr
                        txt_ProcTxt.Text = Ltr

                    ElseIf idx = 2 Then
                        ' Ltr contains modified txt_ChkGlucose_2 text:
                        '  --> ketones_check
                        ' If ketones_check has not changed, return:
                        If String.Compare(Ltr, Proc.TextFld5, True) = 0 Then Exit Sub

                        ' Need to verify that valid integer is entered...
                        Dim numVal As Integer = ParseInt(Ltr, -1)
                        If numVal = -1 Then
                            SoundBeep()
                            Ltr = "Please enter a valid blood glucose # in this field."
                            ShowMsg(Ltr, "Invalid Numeric Entry")

                            txt_ProcTxt.Focus()
                            Exit Sub

                        ElseIf numVal < 1 OrElse numVal > 999 Then
                            SoundBeep()
                            Ltr = "Please enter the blood glucose number in the range of 1-999."
                            ShowMsg(Ltr, "Outside Valid Numeric Range")

                            txt_ProcTxt.Focus()
                            Exit Sub
                        End If
                        Upd_ProcsDisplay(Proc, NA_Globals.NursesInitials)
                        Proc.TextFld5 = Ltr
                        txt_ProcTxt.Text = Ltr

                    ElseIf idx = 3 Then
                        ' Ltr contains modified txt_ChkGlucose_3 text:
                        '  --> glucose_meter
                        ' If glucose_meter has not changed, return:
                        If String.Compare(Ltr, Proc.TextFld1, True) = 0 Then Exit Sub
                        Upd_ProcsDisplay(Proc, NA_Globals.NursesInitials)
                        Proc.TextFld1 = Ltr
                        txt_ProcTxt.Text = Ltr

                    ElseIf idx = 4 Then
                        ' Ltr contains modified txt_ChkGlucose_4 text:
                        '  --> high_blood_sugar
                        ' If high_blood_sugar has not changed, return:
                        If String.Compare(Ltr, Proc.TextFld3, True) = 0 Then Exit Sub

                        ' Need to verify that valid integer is entered...
                        Dim numVal As Integer = ParseInt(Ltr, -1)
                        If numVal = -1 Then
                            SoundBeep()
                            Ltr = "Please enter a valid blood glucose # in this field."
                            ShowMsg(Ltr, "Invalid Numeric Entry")

                            txt_ProcTxt.Focus()
                            Exit Sub

                        ElseIf numVal < 1 OrElse numVal > 999 Then
                            SoundBeep()
                            Ltr = "Please enter the blood glucose number in the range of 1-999."
                            ShowMsg(Ltr, "Outside Valid Numeric Range")

                            txt_ProcTxt.Focus()
                            Exit Sub
                        End If
                        Upd_ProcsDisplay(Proc, NA_Globals.NursesInitials)
                        Proc.TextFld3 = Ltr
                        txt_ProcTxt.Text = Ltr
                    End If

                Case ProcNums.When_to_Call_the_Physician
                    If idx = 0 Then
                        ' Ltr contains modified txt_PhysicianDetails_0 text:
                        '  --> call when ... happens
                        ' If call when ... happens has not changed, return:
                        If String.Compare(Ltr, Proc.TextFld2, True) = 0 Then Exit Sub
                        Upd_ProcsDisplay(Proc, NA_Globals.NursesInitials)
                        Proc.TextFld2 = Ltr
                        txt_ProcTxt.Text = Ltr

                    ElseIf idx = 1 Then
                        ' Ltr contains modified txt_PhysicianDetails_1 text:
                        ' If phone # has not changed, return:
                        Ltr = FmtPhone(Ltr)
                        If String.Compare(Ltr, Proc.TextFld3, True) = 0 Then Exit Sub
                        Upd_ProcsDisplay(Proc, NA_Globals.NursesInitials)
                        Proc.TextFld3 = Ltr
                        txt_ProcTxt.Text = Ltr
                    End If

                Case ProcNums.Seizure_Response
                    If idx = 1 Then
                        ' Ltr contains modified txt_seizureDetails_1 text:
                        ' --> seizure_length
                        ' If seizure_length has not changed, return:
                        If String.Compare(Ltr, Proc.TextFld2, True) = 0 Then Exit Sub

                        ' Need to verify that valid integer is entered...
                        Dim numVal As Integer = ParseInt(Ltr, -1)
                        If numVal = -1 Then
                            SoundBeep()
                            Ltr = "Please enter a valid # of minutes in this field."
                            ShowMsg(Ltr, "Invalid Numeric Entry")

                            txt_ProcTxt.Focus()
                            Exit Sub

                        ElseIf numVal < 1 OrElse numVal > 120 Then
                            SoundBeep()
                            Ltr = "Please enter the number of minutes in the range of 1-120."
                            ShowMsg(Ltr, "Outside Valid Numeric Range")

                            txt_ProcTxt.Focus()
                            Exit Sub
                        End If
                        Upd_ProcsDisplay(Proc, NA_Globals.NursesInitials)
                        Proc.TextFld2 = Ltr
                        txt_ProcTxt.Text = Ltr

                    ElseIf idx = 3 Then
                        ' Ltr contains modified txt_seizureDetails_3 text:
                        ' If phone_# has not changed, return:
                        Ltr = FmtPhone(Ltr)
                        If String.Compare(Ltr, Proc.TextFld4, True) = 0 Then Exit Sub
                        Upd_ProcsDisplay(Proc, NA_Globals.NursesInitials)
                        Proc.TextFld4 = Ltr
                        txt_ProcTxt.Text = Ltr
                    End If

                Case ProcNums.On_Field_Trips
                    If idx = 0 Then
                        ' Ltr contains modified txt_fieldTrips_0 text:
                        ' If emergency_doc has not changed, return:
                        If String.Compare(Ltr, Proc.TextFld1, True) = 0 Then Exit Sub
                        Upd_ProcsDisplay(Proc, NA_Globals.NursesInitials)
                        Proc.TextFld1 = Ltr
                        txt_ProcTxt.Text = Ltr

                    ElseIf idx = 1 Then
                        ' Ltr contains modified txt_fieldTrips_1 text:
                        ' -- > doc_phone_# 
                        ' If doc_phone_# has not changed, return:
                        Ltr = FmtPhone(Ltr)
                        If String.Compare(Ltr, Proc.TextFld2, True) = 0 Then Exit Sub
                        Upd_ProcsDisplay(Proc, NA_Globals.NursesInitials)
                        Proc.TextFld2 = Ltr
                        txt_ProcTxt.Text = Ltr
                    End If

                Case ProcNums.Other_Procedure
                    ' Ltr contains modified txt_ChkGlucose_0 text:
                    '  --> glucometer_reading 
                    ' If glucometer_reading has not changed, return:
                    If String.Compare(Ltr, Proc.TextFld3, True) = 0 Then Exit Sub

                    ' need to verify that valid integer is entered...
                    Dim numVal As Integer = ParseInt(Ltr, -1)
                    If numVal = -1 Then
                        SoundBeep()
                        Ltr = "Please enter a valid blood glucose # in this field."
                        ShowMsg(Ltr, "Invalid Numeric Entry")

                        txt_ProcTxt.Focus()
                        Exit Sub

                    ElseIf numVal < 1 OrElse numVal > 999 Then
                        SoundBeep()
                        Ltr = "Please enter the blood glucose number in the range of 1-999."
                        ShowMsg(Ltr, "Outside Valid Numeric Range")

                        txt_ProcTxt.Focus()
                        Exit Sub
                    End If
                    Upd_ProcsDisplay(Proc, NA_Globals.NursesInitials)
                    Proc.TextFld3 = Ltr
                    txt_ProcTxt.Text = Ltr

                Case ProcNums.Checking_Blood_Glucose_and_Administering_Insulin
                    ' Only box 3 is stored for this procedure type, in TextFld6 together with the
                    ' unit from cbo_ProcCbo_4, the same way as the Enteral_Feeding flush.
                    If idx = 3 Then
                        ' ltr contains modified txt_ProcTxt_3 text.
                        '  --> feed_Flush & flush_Units.
                        ' If Feeding regime has not changed, return.
                        Label_Txt = Ltr & " " & cbo_ProcCbo_4.Text.Trim()
                        Label_Txt = Label_Txt.Trim

                        If String.Compare(Label_Txt, Proc.TextFld6, True) = 0 Then Exit Sub
                        Upd_ProcsDisplay(Proc, NA_Globals.NursesInitials)
                        Proc.TextFld6 = Label_Txt
                        txt_ProcTxt.Text = Ltr
                    End If
                ' A procedure type with no editable text fields returns here without setting the
                ' "Procs" flag.
                Case Else
                    Exit Sub
            End Select

            ' Reached only when one of the cases above stored a changed value; every unchanged or
            ' rejected entry has already returned.
            UpdProcsIfNew(Proc)
            Me("Procs") = True
        Catch ex As Exception
            ShowMsg(ex.Message, "Error")
        Finally
            busy = False
        End Try

    End Sub

    ''' <summary>
    ''' Custom GotFocus event-handler for txt_Assess_Date control. Here
    ''' only to highlight text in the (enabled) TextBox control.
    ''' </summary>
    Private Sub txt_Assess_Date_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) _
                Handles txt_Assess_Date.GotFocus

        GotFocusTasks(txt_Assess_Date)
        DisplayInfo.Text = "Enter the date that you want to use as the immunization assessment date."
    End Sub

    ''' <summary>
    ''' Custom LostFocus event-handler for txt_Assess_Date_PreviewLostKeyboardFocus control. Here
    ''' to validate the entered date and move the focus.
    ''' </summary>
    Private Sub txt_Assess_Date_PreviewLostKeyboardFocus(ByVal sender As Object, _
                ByVal e As KeyboardFocusChangedEventArgs) Handles txt_Assess_Date.PreviewLostKeyboardFocus

        Static busy As Boolean
        If busy Then Exit Sub
        Try
            busy = True
            ' This early exit runs after busy is set, and Finally still clears it.
            If StartUp_Shutdown OrElse txt_Assess_Date.IsReadOnly Then Exit Sub

            Dim NewTxt As String = txt_Assess_Date.Text
            If Date_Chk(NewTxt, 3, "M/d/yyyy") Then

                ' A valid date before 1900 is replaced with today's date. The stored text has an
                ' unpadded month and a two-digit day and year.
                If CDate(NewTxt) < #1/1/1900# Then
                    NewTxt = DateTime.Today.ToString("M/dd/yy")
                Else
                    NewTxt = CDate(NewTxt).ToString("M/dd/yy")
                End If

                txt_Assess_Date.Text = NewTxt

                ' Determine/update MaxImmNum for current series of dispSeries items:
                Det_MaxInSeries(-1)

                ' Need to move the focus...
                Dim txtFocus As String = e.NewFocus.GetType().ToString()

                ' The type name of the element that is receiving focus decides how focus is passed
                ' on, because the new focus may be a grid cell, a TextBox or some other control.
                If txtFocus.EndsWith(".DataGridCell") Then
                    dg_Imms.Focus()
                    Dim dgc As DataGridCell = CType(e.NewFocus, DataGridCell)
                    Dim dgc_idx As Integer = dgc.Column.DisplayIndex
                    Dim di As dispImm = CType(dgc.DataContext, dispImm)
                    ' The first three displayed columns are not counted here, so a cell at display
                    ' index 3 is passed to dg_Imms_LocationSet as 0.
                    dg_Imms_LocationSet(di, dgc_idx - 3)

                ElseIf txtFocus.EndsWith("TextBox") Then
                    Dim curtxt As TextBox = CType(e.NewFocus, TextBox)
                    GotFocusTasks(curtxt)
                Else
                    e.NewFocus.Focus()
                End If
                ' Marking the event handled cancels WPF's own focus change, since focus has
                ' already been moved by hand above.
                e.Handled = True

            Else
                ' An invalid date has been entered:
                NewTxt = "An invalid date has been entered; please correct."
                SoundBeep()
                ShowMsg(NewTxt, "Invalid Date Entered")
                txt_Assess_Date.Focus()
                ' Marking the event handled keeps keyboard focus in the date box until a valid
                ' date is entered.
                e.Handled = True
            End If

        Catch ex As Exception
        Finally
            busy = False
        End Try
    End Sub

    ''' <summary>
    ''' Custom GotFocus event-handler for txt_ImmNotes control. Here
    ''' only to highlight text in the (enabled) TextBox control.
    ''' </summary>
    Private Sub txt_ImmNotes_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) _
                Handles txt_ImmNotes.GotFocus

        ' Skipped while StartUp_Shutdown is set, so the hint and the highlighting are not applied
        ' while the form is starting up or shutting down.
        If StartUp_Shutdown Then Exit Sub
        GotFocusTasks(txt_ImmNotes, True)
        DisplayInfo.Text = "Enter any notes concerning the currently selected vaccine."
    End Sub

End Class
