' Handles focus, keyboard and validation events for the visit-detail fields of this window: admit
' times, complaint text, short description, visit date, blood pressure, blood glucose, weight and
' carb count. Each GotFocus handler runs GotFocusTasks and puts a hint in DisplayInfo. Each
' PreviewLostKeyboardFocus handler checks and reformats the box text, then writes any real change
' into cur_visit or into a Visit_Spcl record from Get_Spcl. It then sets the matching Me("Log") or
' Me("Spcl") flag and calls Set_Buttons. Setting e.Handled in those handlers keeps focus in the
' box, and a Static inhere flag stops the handler re-entering itself while it shows messages or
' moves focus. Option Compare Text makes the = and <> string tests below case-insensitive.
Option Compare Text
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports NAV4_DBAcc
Imports DorvaLor.Share_Rpts
Imports NAV4_DBAcc.SharedFns

Partial Public Class VisitDtl
	Inherits System.Windows.Window


    Private Sub txt_Time_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) _
              Handles txt_AdmitTimes_0.MouseDoubleClick, txt_AdmitTimes_1.MouseDoubleClick, txt_AdminTime.MouseDoubleClick, _
                  txt_ProcStart.MouseDoubleClick, txt_ProcEnd.MouseDoubleClick
        Dim tbx As TextBox = CType(sender, TextBox)

        ' Builds the current time as an HHMM integer before formatting, so 2:05 PM becomes 14 *
        ' 100 + 5 = 1405. Read-only boxes are left untouched.
        If Not tbx.IsReadOnly Then tbx.Text = FmtTime(DateTime.Now.Hour * 100 + DateTime.Now.Minute)

    End Sub

	Private Sub txt_AdmitTimes_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
		Handles txt_AdmitTimes_0.GotFocus, txt_AdmitTimes_1.GotFocus

        Dim indx As Integer
        Dim tbx As TextBox = Nothing
        ' ResolveControlIndex returns the box's position in its group and hands the TextBox back
        ' through tbx. Index 0 is Time In and 1 is Time Out.
        indx = ResolveControlIndex(eventSender, tbx)
        If indx = -1 Then Exit Sub
        GotFocusTasks(tbx)
        If indx = 0 Then DisplayInfo.Text = "Enter the time the student entered the clinic; double-click to set current time." _
        Else DisplayInfo.Text = "Enter the time the student left the clinic; double-click to set current time."

    End Sub

    Private Sub txt_AdmitTimes_PreviewLostKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) _
        Handles txt_AdmitTimes_0.PreviewLostKeyboardFocus, txt_AdmitTimes_1.PreviewLostKeyboardFocus

        ' The Static flag is shared by both time boxes because one handler serves them. It blocks
        ' re-entry while ShowMsg or tbx.Focus shift focus and raise this event again.
        Static inhere As Boolean
        If inhere Then Exit Sub

        Try
            inhere = True
            Dim cur_txt As String
            Dim this_int As Integer
            Dim other_int As Integer
            Dim tbx As TextBox = Nothing
            Dim indx As Integer = ResolveControlIndex(sender, tbx)
            If indx = -1 Then Exit Sub 'Leave if control not in this tab

            If tbx.IsReadOnly Then Exit Sub
            cur_txt = tbx.Text
            ' A blank box is read as 0. Text that passes Date_Chk is turned into the same HHMM
            ' integer form that the 0 to 2400 test below uses.
            If cur_txt.Length = 0 Then
                this_int = 0
            ElseIf Date_Chk(cur_txt, 2S) Then
                this_int = FmtTime(cur_txt)
            Else
                If indx = 0 Then 'Starting
                    cur_txt = "Please enter a valid 'Time In' (for example 9:30 or 1:15)."
                Else
                    cur_txt = "Please enter a valid 'Time Out' (for example 9:30 or 1:15)."
                End If
                ShowMsg(cur_txt, "Invalid Time Entered")
                tbx.Focus()
                ' Marking the event handled cancels the focus change, so the user stays in the box
                ' until the time is valid.
                e.Handled = True
                Exit Sub
            End If

            ' On a visit that is already saved (visit_revno > 0), blanking a time that had a value
            ' puts the stored time back and beeps, so a saved time cannot be cleared. If the
            ' stored time is already 0, the blank is accepted silently.
            If (this_int = 0) AndAlso (visit_revno > 0) Then 'Making it blank is like leaving unchanged
                If (indx = 0 AndAlso cur_visit.Time_In = 0) OrElse (indx = 1 AndAlso cur_visit.Time_Out = 0) Then Exit Sub
                If indx = 0 Then
                    txt_AdmitTimes_0.Text = FmtTime(cur_visit.Time_In)
                Else
                    txt_AdmitTimes_1.Text = FmtTime(cur_visit.Time_Out)
                End If
                SoundBeep()
                Exit Sub
            End If

            tbx.Text = FmtTime(this_int)

            ' The order check runs only when the other box has text. For example, Time In 1430
            ' against Time Out 1300 fails because 1430 > 1300. The box then reverts to the stored
            ' value, but focus is still allowed to move.
            If (this_int > 0) And (this_int < 2400) Then
                'Next check to be sure In < Out
                If indx = 0 Then
                    cur_txt = txt_AdmitTimes_1.Text
                    If cur_txt.Length > 0 Then
                        other_int = FmtTime(cur_txt)
                        If this_int > other_int Then
                            cur_txt = "That 'Time In' is after the current 'Time Out'." & CRLF
                            cur_txt = cur_txt & "Please change this time to be before the current 'Time Out'."
                            ShowMsg(cur_txt, "Invalid time sequence entered")
                            txt_AdmitTimes_0.Text = FmtTime(cur_visit.Time_In)
                            Exit Sub
                        End If
                    End If
                Else
                    cur_txt = txt_AdmitTimes_0.Text
                    If cur_txt.Length > 0 Then
                        other_int = FmtTime(cur_txt)
                        If this_int < other_int Then
                            cur_txt = "That 'Time Out' is before the current 'Time In'." & CRLF
                            cur_txt = cur_txt & "Please change this time to be After the current 'Time In'."
                            ShowMsg(cur_txt, "Invalid time sequence entered")
                            txt_AdmitTimes_1.Text = FmtTime(cur_visit.Time_Out)
                            Exit Sub
                        End If
                    End If
                End If
            End If

            Select Case indx
                Case 0
                    ' An unchanged value exits before the Log flag is set. Times are stored as
                    ' Short, which is wide enough for HHMM values.
                    If cur_visit.Time_In = this_int Then Exit Sub
                    cur_visit.Time_In = CShort(this_int)
                    ' When Adjust_MP_Times reports a change for the new start or end time, the
                    ' medication and procedure lists are rebuilt, but only if they already show
                    ' items.
                    If Adjust_MP_Times(0S, cur_visit.Time_In) Then
                        If lv_Medication.Items.Count > 0 Then Fill_MedsList()
                        If lv_Procedure.Items.Count > 0 Then Fill_ProcsList()
                    End If
                Case 1
                    If cur_visit.Time_Out = this_int Then Exit Sub
                    cur_visit.Time_Out = CShort(this_int)
                    If Adjust_MP_Times(1S, cur_visit.Time_Out) Then
                        If lv_Medication.Items.Count > 0 Then Fill_MedsList()
                        If lv_Procedure.Items.Count > 0 Then Fill_ProcsList()
                    End If
            End Select

            ' The Log flag is set only after cur_visit really changed, and Set_Buttons runs after
            ' it so it sees the new flag.
            Me("Log") = True
            Set_Buttons()

        Catch ex As Exception
            ' Errors are logged only when uiTrace is on; otherwise they are swallowed. Finally
            ' clears the guard on every path, including each early Exit Sub inside the Try.
            If uiTrace Then Logit.LogNext("VisitDtl.txt_AdmitTimes_Validating: Error - " & ex.Message)
        Finally
            inhere = False
        End Try

    End Sub

	Private Sub txt_Explained_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
		Handles txt_Explained_1.GotFocus, txt_Explained_0.GotFocus

        Dim indx As Integer
        Dim tbx As TextBox = Nothing
        indx = ResolveControlIndex(eventSender, tbx)
        If indx = -1 Then Exit Sub
        ' Passing True here matches the other free-text note boxes; the single-line fields call
        ' GotFocusTasks without it.
        GotFocusTasks(tbx, True)
        If indx = 0 Then
            ' vstr_typ = 2 switches the hint to wording for an administrative task instead of a
            ' student visit.
            If vstr_typ = 2 Then DisplayInfo.Text = "Enter the description of the task that you are doing." _
            Else DisplayInfo.Text = "Add more detail to the assessment of the student's problem."
        Else
            DisplayInfo.Text = "Add more detail to what the student told you about his/her problem."
        End If

    End Sub

	Private Sub txt_Explained_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) _
		Handles txt_Explained_0.PreviewKeyDown, txt_Interventions.PreviewKeyDown

		' Only Tab is intercepted. Every other key reaches the TextBox normally.
		If e.Key <> Input.Key.Tab Then Exit Sub

        ' A plain Tab moves focus to the previous element and Shift+Tab to the next, the reverse
        ' of the usual order. Other modifier combinations, such as Ctrl+Tab, are left to the
        ' TextBox.
        If e.KeyboardDevice.Modifiers = ModifierKeys.None Then
            CType(sender, TextBox).MoveFocus(New System.Windows.Input.TraversalRequest(Input.FocusNavigationDirection.Previous))
			e.Handled = True
        ElseIf e.KeyboardDevice.Modifiers = ModifierKeys.Shift Then
            CType(sender, TextBox).MoveFocus(New System.Windows.Input.TraversalRequest(Input.FocusNavigationDirection.Next))
            e.Handled = True
        End If

	End Sub

	Private Sub txt_Explained_1_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) _
		Handles txt_Explained_1.PreviewKeyDown
		'This subroutine is positioned right in between the Explained_PreviewKeyDown and Explained_PreviewLostKeyboardFocus

		If (visit_revno = 0) AndAlso (chkInReason.Length > 0) Then
			If chkInReason.Length > txt_Explained_1.SelectionStart Then
				If e.Key <> Input.Key.Tab AndAlso e.Key <> Input.Key.Left AndAlso e.Key <> Input.Key.Right _
				AndAlso e.Key <> Input.Key.Up AndAlso e.Key <> Input.Key.Down Then
					SoundBeep()
					e.Handled = True
				End If
			ElseIf (chkInReason.Length = txt_Explained_1.SelectionStart) AndAlso (e.Key = Input.Key.Back) Then
				SoundBeep()
				e.Handled = True
			End If
		End If

	End Sub

	Private Sub txt_Explained_PreviewLostKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) _
		Handles txt_Explained_0.PreviewLostKeyboardFocus, txt_Explained_1.PreviewLostKeyboardFocus

		' Skipped while StartUp_Shutdown is set, so no complaint update runs as the window opens
		' or closes.
		If StartUp_Shutdown Then Exit Sub

        Dim i As Integer
        Dim tbx As TextBox = Nothing
        i = ResolveControlIndex(sender, tbx)
        If (i <> -1) AndAlso (Not tbx.IsReadOnly) Then
            ' ComplaintsUpdate receives the box index, 0 or 1, to decide which complaint text to
            ' store.
            ComplaintsUpdate(i)
        End If

	End Sub

    Private Sub txt_ShortDescrip_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
        Handles txt_ShortDescrip.GotFocus

        GotFocusTasks(txt_ShortDescrip)
        DisplayInfo.Text = "Enter a brief description of this visit."

    End Sub

    Private Sub txt_ShortDescrip_PreviewLostKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) _
        Handles txt_ShortDescrip.PreviewLostKeyboardFocus

        If txt_ShortDescrip.IsReadOnly Then Exit Sub
        Dim fld As String = txt_ShortDescrip.Text.Trim
        ' Because of Option Compare Text, a change that only alters letter case counts as equal
        ' and is not stored.
        If cur_visit.ShortDescrip = fld Then Exit Sub
        cur_visit.ShortDescrip = fld
        Me("Log") = True
        Set_Buttons()

    End Sub

	Private Sub txt_Student_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
		Handles txt_Student.GotFocus

        GotFocusTasks(txt_Student)
        DisplayInfo.Text = "The student's name: it cannot be changed."

	End Sub

	Private Sub txt_TemplateName_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
		Handles txt_TemplateName.GotFocus

        GotFocusTasks(txt_TemplateName)
        DisplayInfo.Text = "Enter the name of this template."

	End Sub

	Private Sub txt_VisitDate_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
		Handles txt_VisitDate.GotFocus

        GotFocusTasks(txt_VisitDate)
		If vstr_typ = 2 Then DisplayInfo.Text = "Enter the date for this administrative task." _
		Else DisplayInfo.Text = "Enter the date for this clinic visit."

	End Sub

    Private Sub txt_VisitDate_PreviewLostKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) _
		Handles txt_VisitDate.PreviewLostKeyboardFocus

        ' Re-entry guard, needed because this handler shows messages and calls Focus.
        Static inhere As Boolean
        If inhere Then Exit Sub

        Try
            inhere = True
            Dim tdat As Date
            Dim cur_txt As String

            cur_txt = txt_VisitDate.Text.Trim
            ' A blank date defaults to today, so leaving the box empty sets the visit to the
            ' current day.
            If cur_txt.Length = 0 Then cur_txt = DateTime.Today.ToString("M/dd/yy")
            If Not Date_Chk(cur_txt, 3S, "M/dd/yyyy") Then 'Format here must be same as in forms cbo_SDate and cbo_EDate
                SoundBeep()
                cur_txt = "Please enter a valid date in the input area."
                ShowMsg(cur_txt, "Invalid Date Entry")
                ' After a rejected entry the box gets back the stored date, or becomes empty when
                ' the stored date is earlier than the cutoff literal.
                If cur_visit.Visit_Date < #1/3/1900# Then txt_VisitDate.Text = "" _
                Else txt_VisitDate.Text = cur_visit.Visit_Date.ToString("M/dd/yy")
                txt_VisitDate.Focus()
                e.Handled = True
                Exit Sub
            End If
            tdat = CDate(cur_txt)
            ' Redisplays the parsed date in M/dd/yy form whatever the user typed, so any accepted
            ' format is normalized.
            txt_VisitDate.Text = tdat.ToString("M/dd/yy")
            ' An unchanged date exits before the range checks, so a stored date older than a year
            ' is kept without complaint.
            If cur_visit.Visit_Date = tdat Then Exit Sub

            ' Accepted dates must fall between one year before today and today, inclusive.
            ' Anything outside keeps focus in the box.
            If tdat > DateTime.Today Then
                cur_txt = "You have entered a date that is in the future." & CRLF
                cur_txt = cur_txt & "The program does not accept future dates." & CRLF & CRLF
                cur_txt = cur_txt & "Please enter a Valid Visit Date."
                ShowMsg(cur_txt, "Future Date Entered")
                txt_VisitDate.Focus()
                e.Handled = True
                Exit Sub
            ElseIf tdat < DateTime.Today.AddYears(-1) Then
                cur_txt = "You have entered a date that is too far in the past." & CRLF
                cur_txt = cur_txt & "The program does not accept dates from over a year ago." & CRLF & CRLF
                cur_txt = cur_txt & "Please enter a Valid Visit Date."
                ShowMsg(cur_txt, "Past Date Entered")
                txt_VisitDate.Focus()
                e.Handled = True
                Exit Sub
            End If

            cur_visit.Visit_Date = tdat
            Me("Log") = True
            Set_Buttons()

        Catch ex As Exception
            ' HandleError logs and displays the error and says whether to rethrow. A bare Throw
            ' keeps the original stack trace.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_And_Display, 235383, "Error validating visit date.", ex, _
                "No remedy is available.", "VisitDtl:txt_VisitDate_PreviewLostKeyboardFocus")
            If rethrow Then Throw
        Finally
            inhere = False
        End Try

    End Sub

	Private Sub txt_BloodPressure_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
		Handles txt_BloodPressure_0.GotFocus, txt_BloodPressure_1.GotFocus

        Dim indx As Integer
        Dim tbx As TextBox = Nothing
        indx = ResolveControlIndex(eventSender, tbx)
        If indx = -1 Then Exit Sub
        GotFocusTasks(tbx)
        Select Case indx
            Case 0 : DisplayInfo.Text = "Enter the student's systolic blood pressure reading."
            Case 1 : DisplayInfo.Text = "Enter the student's diastolic blood pressure reading."
        End Select

	End Sub

	Private Sub txt_BloodPressure_PreviewLostKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) _
		Handles txt_BloodPressure_0.PreviewLostKeyboardFocus, txt_BloodPressure_1.PreviewLostKeyboardFocus

        Static inhere As Boolean
        ' Nothing runs when the form is not editable. The index and read-only checks come before
        ' the Try, so those exits never set the guard.
        If inhere OrElse (Not is_editable) Then Exit Sub

        Dim fld As String
        Dim sys_int As Integer
        Dim dia_int As Integer
        Dim tbx As TextBox = Nothing
        Dim indx As Integer = ResolveControlIndex(sender, tbx)
        If indx = -1 OrElse tbx.IsReadOnly Then Exit Sub
        Try
            inhere = True
            fld = BTZ(tbx.Text.Trim)
            If indx = 0 Then
                ' Systolic must be 40 to 230 and diastolic 30 to 130. An out-of-range entry just
                ' empties the box and leaves the stored measure as it was.
                If Not Chk_Integer_Range(tbx, 40, 230, True) Then
                    tbx.Text = ""
                    Exit Sub
                End If
            Else
                If Not Chk_Integer_Range(tbx, 30, 130, True) Then
                    tbx.Text = ""
                    Exit Sub
                End If
            End If
            If fld.Length = 0 Then fld = "0"
            ' Blank text becomes "0", and Mod 1000 keeps the value below 1000. A zero result
            ' empties the box and resets its background.
            Dim value As Integer = ParseInt(fld) Mod 1000
            Dim tspcl As Visit_Spcl = Get_Spcl("Blood Pressure")
            If indx = 0 Then
                sys_int = value
                If sys_int = 0 Then
                    txt_BloodPressure_0.Text = ""
                    txt_BloodPressure_0.Background = brush_Window
                Else
                    txt_BloodPressure_0.Text = sys_int.ToString("###0")
                    ' When the value equals the stored measure, the handler exits before the
                    ' colours and the Spcl flag are touched.
                    If tspcl.Measure_1 = sys_int Then Exit Sub
                    ' SetBP_Clr is given the student and "S" or "D" with the reading, and the
                    ' result colours both boxes, so the pair always shows the colour of the last
                    ' changed reading.
                    txt_BloodPressure_0.Background = SetBP_Clr(cur_stud, "S", sys_int)
                    txt_BloodPressure_1.Background = txt_BloodPressure_0.Background
                End If
                tspcl.Measure_1 = sys_int
                ' The other reading is taken from its box, not from the record, so the order check
                ' below compares what is on screen.
                dia_int = ParseInt(txt_BloodPressure_1.Text) Mod 1000
            Else
                dia_int = value
                If dia_int = 0 Then
                    txt_BloodPressure_1.Text = ""
                    txt_BloodPressure_1.Background = brush_Window
                Else
                    txt_BloodPressure_1.Text = dia_int.ToString("###0")
                    If tspcl.Measure_2 = dia_int Then Exit Sub
                    txt_BloodPressure_1.Background = SetBP_Clr(cur_stud, "D", dia_int)
                    txt_BloodPressure_0.Background = txt_BloodPressure_1.Background
                End If
                tspcl.Measure_2 = dia_int
                sys_int = ParseInt(txt_BloodPressure_0.Text) Mod 1000
            End If
            ' A blank systolic box counts as 0 and is not compared, so a diastolic value can be
            ' entered first.
            If (sys_int > 0) AndAlso (dia_int > sys_int) Then
                fld = "The diastolic value must be smaller than the systolic value." & CRLF
                fld = fld & "Please correct."
                ShowMsg(fld, "Invalid Blood Pressure entry")
                tbx.Focus()
                e.Handled = True
                Exit Sub
            End If
            ' The Spcl flag is set before Add_Spcl_If_Needed is handed the updated Blood Pressure
            ' record.
            Me("Spcl") = True
            Set_Buttons()
            Add_Spcl_If_Needed(tspcl)
        Catch ex As Exception
            Put2LogFile("VisitDtl.txt_BloodPressure_PreviewLostKeyboardFocus: Error - " & ex.Message)
        Finally
            inhere = False
        End Try

	End Sub

	Private Sub txt_BloodSugar_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
		Handles txt_BloodSugar_0.GotFocus, txt_BloodSugar_1.GotFocus

        Dim indx As Integer
        Dim tbx As TextBox = Nothing
        indx = ResolveControlIndex(eventSender, tbx)
        If indx = -1 Then Exit Sub
        GotFocusTasks(tbx)
        Select Case indx
            Case 0 : DisplayInfo.Text = "Enter the initial blood glucose reading for this visit."
            Case 1 : DisplayInfo.Text = "Enter a repeat blood glucose reading for this visit."
        End Select

	End Sub

	Private Sub txt_BloodSugar_PreviewLostKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) _
		Handles txt_BloodSugar_0.PreviewLostKeyboardFocus, txt_BloodSugar_1.PreviewLostKeyboardFocus

        Static inhere As Boolean
        If inhere Then Exit Sub

        Dim fld As String
        Dim new_glucometer As Integer
        Dim tbx As TextBox = Nothing
        Dim indx As Integer = ResolveControlIndex(sender, tbx)
        If indx = -1 OrElse tbx.IsReadOnly Then Exit Sub
        Try
            inhere = True
            fld = tbx.Text
            new_glucometer = BloodSugar2Number(fld)
            ' BloodSugar2Number returns 0 for text it cannot read. A 0 result from non-empty text
            ' other than "0" is treated as invalid, and focus is requested again without
            ' cancelling the focus change.
            If (new_glucometer = 0) AndAlso (fld.Length > 0) AndAlso (fld <> "0") Then
                fld = "The data that you entered is not valid." & CRLF
                fld = fld & "Please correct."
                ShowMsg(fld, "Invalid Blood Glucose entry")
                tbx.Focus()
                Exit Sub
            End If
            ' Valid input is rewritten in the form BloodSugar2Text produces. Zero empties the box.
            If new_glucometer = 0 Then tbx.Text = "" Else tbx.Text = BloodSugar2Text(new_glucometer)
            Dim tSpcl As Visit_Spcl = Get_Spcl("Diabetes")
            If indx = 0 Then
                ' Box 0 maps to Measure_1 and box 1 to Measure_2 of the Diabetes record. An
                ' unchanged reading exits without setting the Spcl flag.
                If tSpcl.Measure_1 = new_glucometer Then Exit Sub
                tSpcl.Measure_1 = new_glucometer
            Else
                If tSpcl.Measure_2 = new_glucometer Then Exit Sub
                tSpcl.Measure_2 = new_glucometer
            End If
            Me("Spcl") = True
            Set_Buttons()
            Add_Spcl_If_Needed(tSpcl)
        Catch ex As Exception
            Put2LogFile("VisitDtl.txt_BloodSugar_PreviewLostKeyboardFocus: Error - " & ex.Message)
        Finally
            inhere = False
        End Try

	End Sub

	Private Sub txt_BloodSugar_PreviewTextInput( _
	ByVal sender As System.Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) _
	Handles txt_BloodSugar_0.PreviewTextInput, txt_BloodSugar_1.PreviewTextInput

        Dim tbx As TextBox
        Dim sel_start As Integer
        Dim sel_len As Integer
        Dim i1 As Integer
        Dim newtext As String = ""
        Dim oldtext As String

		' Handled is set at the start, so WPF never inserts the typed text itself. Every accepted
		' edit is written by this code.
		e.Handled = True
        tbx = CType(sender, TextBox)
        If tbx Is Nothing OrElse tbx.IsReadOnly Then Exit Sub

        Dim txb_actv As TextBox = TryCast(e.OriginalSource, TextBox)
        If txb_actv Is Nothing Then Exit Sub

        sel_start = txb_actv.SelectionStart
        sel_len = txb_actv.SelectionLength

        ' Chk_KeyPress classifies the input: -1 is a paste, 0 is text, and 1 is Tab. For text,
        ' newtext receives the whole resulting box content, which is why it is assigned straight
        ' to tbx.Text below.
        i1 = CntrlHelpers.Chk_KeyPress(e, "Text", newtext)
        If i1 = -1 Then
            'Not concerned with paste keys right here
        ElseIf i1 = 0 Then
            'The input was a text key (i.e., not a control key)
            'Test the new character against the valid characters string
            For i1 = 0 To newtext.Length - 1
                ' Every character of the resulting text is checked, not only the new one. Allowed
                ' are digits, space, plus, minus and the letters H, I, L and O in either case.
                If Not "0123456789 +-HIhiLOlo".Contains(newtext.Substring(i1, 1)) Then
                    SoundBeep()
                    e.Handled = True
                    Exit Sub
                End If
            Next i1
            oldtext = tbx.Text
            tbx.Text = newtext.ToUpper
            'Next line intends that typing a letter (or number) will overwrite a selection
            sel_start = sel_start + (newtext.Length - oldtext.Length + sel_len)
            ' The caret position is clamped to the new text so SelectionStart never goes out of
            ' range.
            If sel_start < 0 Then
                sel_start = 0
            ElseIf sel_start > txb_actv.Text.Length Then
                sel_start = txb_actv.Text.Length
            End If
            txb_actv.SelectionStart = sel_start
            e.Handled = True
        ElseIf i1 = 1 Then  'Tab key action
            ' Tab moves focus forward explicitly, because the text input is already marked
            ' handled.
            CType(sender, FrameworkElement).MoveFocus( _
            New System.Windows.Input.TraversalRequest(Windows.Input.FocusNavigationDirection.Next))
            e.Handled = True
        End If
        'Else the input was a control key and SYSTEM should handle it properly

    End Sub

    Private Sub txt_BPWeight_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) _
        Handles txt_BPWeight.GotFocus

        GotFocusTasks(txt_BPWeight)
        DisplayInfo.Text = "Enter the student's weight."

    End Sub

    Private Sub txt_BPWeight_PreviewLostKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) _
        Handles txt_BPWeight.PreviewLostKeyboardFocus

        Static inhere As Boolean
        ' Skipped when the form or the box is not editable, or while the guard is set.
        If inhere OrElse (Not is_editable) OrElse txt_BPWeight.IsReadOnly Then Exit Sub
        Try
            inhere = True
            ' The weight must be a number from 10 to 750. An invalid entry empties the box and
            ' leaves ExtraInfo unchanged.
            If Not Chk_Real_Range(txt_BPWeight, 10, 750, True) Then
                txt_BPWeight.Text = ""
                Exit Sub
            End If
            Dim pu_str As String = txt_BPWeight.Text
            If pu_str.Length = 0 Then pu_str = "0"
            Dim value As Double = ParseDbl(pu_str) Mod 1000
            Dim pr_str As String
            Dim pp_str As String
            If value = 0 Then
                pu_str = ""
            Else
                ' Shows up to two decimals, so 130.50 displays as 130.5. A zero weight leaves the
                ' box empty.
                pu_str = value.ToString("##0.##")
            End If
            txt_BPWeight.Text = pu_str
            pr_str = txt_BPResp.Text.Trim
            pp_str = txt_BPPulse.Text.Trim
            ' ExtraInfo packs three values as pulse:weight:respiration. Pulse 72, weight 130.5 and
            ' respiration 18 give "72:130.5:18", and an empty field leaves an empty slot between
            ' the colons.
            pu_str = pp_str & ":" & pu_str & ":" & pr_str
            Dim tspcl As Visit_Spcl = Get_Spcl("Blood Pressure")
            If tspcl.ExtraInfo = pu_str Then Exit Sub
            tspcl.ExtraInfo = pu_str
            Me("Spcl") = True
            Set_Buttons()
            Add_Spcl_If_Needed(tspcl)
        Catch ex As Exception
            Put2LogFile("VisitDtl.txt_BPWeight_PreviewLostKeyboardFocus: Error - " & ex.Message)
        Finally
            inhere = False
        End Try

    End Sub

    Private Sub txt_CarbCount_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
        Handles txt_CarbCount.GotFocus

        GotFocusTasks(txt_CarbCount)
        DisplayInfo.Text = "Enter the student's carbohydrates count for this visit."

    End Sub

    Private Sub txt_CarbCount_PreviewLostKeyboardFocus(ByVal sender As Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) _
        Handles txt_CarbCount.PreviewLostKeyboardFocus

        Static inhere As Boolean
        If inhere Then Exit Sub

        Dim fldst As String
        Dim ch_ok As Boolean
        Dim new_ccount As Double
        Try
            inhere = True
            fldst = txt_CarbCount.Text
            ' Thousands separators are removed before Chk1pwnum validates the number. On failure
            ' focus is requested, but the focus change is not cancelled.
            fldst = fldst.Replace(",", "")
            ch_ok = Chk1pwnum(fldst, 5)
            If Not ch_ok Then
                txt_CarbCount.Focus()
                Exit Sub
            End If
            If txt_CarbCount.Text.Trim.Length = 0 Then
                fldst = ""
                txt_CarbCount.Text = ""
            Else
                ' The stored value is the plain number, while the box shows it with separators.
                ' Typing "1,250" stores "1250" and displays "1,250".
                new_ccount = ParseDbl(fldst, 0)
                fldst = new_ccount.ToString
                txt_CarbCount.Text = new_ccount.ToString("#,##0.##")
            End If
            Dim tSpcl As Visit_Spcl = Get_Spcl("Diabetes")
            ' A blank box stores an empty string, and an unchanged value exits without setting the
            ' Spcl flag.
            If tSpcl.MoreData = fldst Then Exit Sub
            tSpcl.MoreData = fldst
            Me("Spcl") = True
            Set_Buttons()
            Add_Spcl_If_Needed(tSpcl)
        Catch ex As Exception
            Put2LogFile("VisitDtl.txt_CarbCount_PreviewLostKeyboardFocus: Error - " & ex.Message)
        Finally
            inhere = False
        End Try

    End Sub

    Private Sub txt_DiabetesInstr_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
        Handles txt_DiabetesInstr.GotFocus

        GotFocusTasks(txt_DiabetesInstr, True)
        DisplayInfo.Text = "Enter any notes pertaining to this glucometer reading."

    End Sub

    Private Sub txt_FlowNotes_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
        Handles txt_FlowNotes.GotFocus

        GotFocusTasks(txt_FlowNotes, True)
        DisplayInfo.Text = "Enter any notes pertaining to this flowmeter assessment."

    End Sub

    Private Sub txt_PeakFlow_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
        Handles txt_PeakFlow_0.GotFocus, txt_PeakFlow_1.GotFocus, txt_PeakFlow_2.GotFocus, txt_PeakFlow_3.GotFocus, txt_PeakFlow_4.GotFocus

        Dim indx As Integer
        Dim tbx As TextBox = Nothing
        indx = ResolveControlIndex(eventSender, tbx)
        If indx = -1 Then Exit Sub
        GotFocusTasks(tbx)
        ' Boxes 2 and 4 are described as not editable; the hints for 0 and 1 cover entering and
        ' leaving, and 3 is the height used for expected flow.
        Select Case indx
            Case 0 : DisplayInfo.Text = "Peak flow value upon entering the clinic."
            Case 1 : DisplayInfo.Text = "Peak flow value upon leaving the clinic."
            Case 2 : DisplayInfo.Text = "Expected peak flow based on student's height (not editable)."
            Case 3 : DisplayInfo.Text = "Height of student from a recent recorded screening. Used to determine expected peak flow."
            Case 4 : DisplayInfo.Text = "The best value recorded by this student at school (not editable)."
        End Select

    End Sub

End Class
