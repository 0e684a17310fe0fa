' Handles the text boxes and IHP buttons on a student record window: each box is filtered as it is
' typed into, fills in today's date on double-click, and writes its value back to the shared
' cur_stud object when it loses focus. Keystroke handlers pass each character to a per-type
' validator, and GotFocus handlers call GotFocusTasks and put a help line in DisplayInfo.
' PreviewLostKeyboardFocus handlers compare the box text with cur_stud and store only real
' changes, setting StudRecModified("Student"). On a bad value they set e.Handled so focus stays in
' the box. The ID lookup box selects or loads a student, a name edit saves the record through
' Update_Student_Rec, and the IHP buttons open or reuse one NicNocProg window per IHP. Option
' Compare Text makes every string "=" in this file ignore letter case.
Option Compare Text
Imports System.Linq
Imports System.Windows
Imports System.Windows.Automation
Imports System.Windows.Automation.Peers
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Microsoft.Win32
Imports NA_rtfEditor
Imports NAV4_DBAcc
Imports RenneFen.ProjStuf
Imports DorvaLor
Imports NS_Dialog
Partial Public Class StudentInfo
    Inherits System.Windows.Window
#Region "Control routines"
    ''' <summary>
    ''' Date boxes: each typed character goes to KeypressValidate_Date along with the event args, so
    ''' that validator decides what the box accepts.
    ''' </summary>
    Private Sub Check_KeyPress_Date(sender As Object, e As TextCompositionEventArgs) Handles txt_DOB.PreviewTextInput, txt_Enrolled.PreviewTextInput,
        txt_CustomDate.PreviewTextInput, txt_CustomDate2.PreviewTextInput, txt_AA2_Date_0.PreviewTextInput, txt_AA2_Date_1.PreviewTextInput,
        txt_Assess_Date.PreviewTextInput, txt_ScrnDate.PreviewTextInput
        KeypressValidate_Date(sender, e)
    End Sub
    ''' <summary>
    ''' Blood pressure and pulse boxes accept input through the integer validator.
    ''' </summary>
    Private Sub Check_KeyPress_Integer(sender As Object, e As TextCompositionEventArgs) Handles txt_BloodPressure_0.PreviewTextInput,
        txt_BloodPressure_1.PreviewTextInput, txt_BloodPressure_2.PreviewTextInput, txt_BloodPressure_3.PreviewTextInput,
        txt_BloodPress_0.PreviewTextInput, txt_BloodPress_1.PreviewTextInput, txt_BP_Pulse.PreviewTextInput
        KeypressValidate_Integer(sender, e)
    End Sub
    Private Sub Check_KeyPress_Phone(sender As Object, e As TextCompositionEventArgs) Handles txt_RelPhone_0.PreviewTextInput,
        txt_RelPhone_1.PreviewTextInput, txt_RelPhone_5.PreviewTextInput, txt_RelPhone_2.PreviewTextInput, txt_RelPhone_3.PreviewTextInput,
        txt_RelPhone_4.PreviewTextInput
        KeypressValidate_Phone(sender, e)
    End Sub
    ''' <summary>
    ''' Height and weight boxes use the real-number validator, so decimal values can be typed.
    ''' </summary>
    Private Sub Check_KeyPress_Real(sender As Object, e As TextCompositionEventArgs) Handles txt_HtWt_0.PreviewTextInput,
        txt_HtWt_1.PreviewTextInput, txt_HtWt_10.PreviewTextInput, txt_HtWt_11.PreviewTextInput, txt_HtWt_20.PreviewTextInput,
        txt_HtWt_21.PreviewTextInput
        KeypressValidate_Real(sender, e)
    End Sub
    Private Sub Check_KeyPress_Time(sender As Object, e As TextCompositionEventArgs) Handles txt_DrugTime.PreviewTextInput
        KeypressValidate_Time(sender, e)
    End Sub
    ''' <summary>
    ''' Free-text boxes, including the notes boxes that also take speech input below, all go through
    ''' the text validator.
    ''' </summary>
    Private Sub Check_KeyPress_Text(sender As Object, e As TextCompositionEventArgs) Handles txt_StudID_LU.PreviewTextInput,
        txt_Name_0.PreviewTextInput, txt_Name_1.PreviewTextInput, txt_Name_2.PreviewTextInput, txt_Student_ID.PreviewTextInput,
        txt_SSN.PreviewTextInput, txt_MedicaidNo.PreviewTextInput, txt_Notes.PreviewTextInput, txt_RelName_0.PreviewTextInput,
        txt_RelName_1.PreviewTextInput, txt_RelName_2.PreviewTextInput, txt_RelAddr_0.PreviewTextInput, txt_RelAddr_1.PreviewTextInput,
        txt_RelAddr_2.PreviewTextInput, txt_RelAddr_3.PreviewTextInput, txt_RelAddr_4.PreviewTextInput, txt_RelAddr_5.PreviewTextInput,
        txt_ContactNotes.PreviewTextInput, txt_AA2Notes.PreviewTextInput, txt_Med_Instructions.PreviewTextInput, txt_ProcNotes.PreviewTextInput,
        txt_ProcTxt_0.PreviewTextInput, txt_ProcTxt_4.PreviewTextInput, txt_ProcTxt_1.PreviewTextInput, txt_ProcTxt_2.PreviewTextInput,
        txt_ProcTxt_3.PreviewTextInput, txt_ProcLocn.PreviewTextInput, txt_ProcSupplies.PreviewTextInput, txt_ImmNotes.PreviewTextInput,
        txt_Chart.PreviewTextInput, txt_ScrnNotes.PreviewTextInput, txt_IHPNotes.PreviewTextInput, txt_IHPName.PreviewTextInput
        KeypressValidate_Text(sender, e)
    End Sub
    ''' <summary>
    ''' Ctrl+Alt+S in any notes box starts speech entry for that box. The modifier test uses bit
    ''' masks, so Shift held as well does not block it. Any exception is swallowed, so a speech
    ''' failure never reaches the user.
    ''' </summary>
    Private Sub txt_2Speech_KeyUp(sender As Object, e As KeyEventArgs) Handles txt_Notes.KeyUp, txt_ScrnNotes.KeyUp, txt_IHPNotes.KeyUp,
        txt_AA2Notes.KeyUp, txt_ProcNotes.KeyUp, txt_ContactNotes.KeyUp, txt_Med_Instructions.KeyUp, txt_ImmNotes.KeyUp
        Try
            ' handle the Speech to text conversion for the notes fields
            If (e.KeyboardDevice.Modifiers And ModifierKeys.Control) = ModifierKeys.Control AndAlso
                (e.KeyboardDevice.Modifiers And ModifierKeys.Alt) = ModifierKeys.Alt Then
                If e.Key = Key.S Then
                    EnterTextViaSpeech(CType(sender, TextBox))
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Double-clicking an editable date box fills in today's date; txt_DrugTime gets the current
    ''' time instead. Read-only boxes are left unchanged.
    ''' </summary>
    Private Sub txt_Date_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles txt_DOB.MouseDoubleClick, txt_Enrolled.MouseDoubleClick,
        txt_CustomDate.MouseDoubleClick, txt_CustomDate2.MouseDoubleClick, txt_AA2_Date_0.MouseDoubleClick, txt_AA2_Date_1.MouseDoubleClick, txt_Assess_Date.MouseDoubleClick,
        txt_ScrnDate.MouseDoubleClick, txt_VisitDates_0.MouseDoubleClick, txt_VisitDates_1.MouseDoubleClick, txt_DrugTime.MouseDoubleClick
        Dim stb As TextBox = CType(sender, TextBox)
        If stb.IsReadOnly Then Exit Sub

        If stb.Name = "txt_DrugTime" Then
            ' The time is built as an HHMM integer before formatting, e.g. 14:05 gives 14*100+5 =
            ' 1405.
            stb.Text = FmtTime(Date.Now.Hour * 100 + Date.Now.Minute)
        Else
            ' This format has no leading zero on the month, a two-digit day and a two-digit year,
            ' matching what the focus-loss handlers write back.
            stb.Text = Date.Today.ToString("M/dd/yy")
        End If

    End Sub
    ''' <summary>
    ''' Runs when mouse capture inside a box changes, which happens on both press and release. Each
    ''' listed box is passed to Share_Rpts.MouseClickInTextbox.
    ''' </summary>
    Private Sub txt_MouseUp(sender As Object, e As DependencyPropertyChangedEventArgs) Handles txt_StudID_LU.IsMouseCaptureWithinChanged,
        txt_Name_0.IsMouseCaptureWithinChanged, txt_Name_1.IsMouseCaptureWithinChanged, txt_Name_2.IsMouseCaptureWithinChanged,
        txt_Student_ID.IsMouseCaptureWithinChanged,
        txt_DOB.IsMouseCaptureWithinChanged, txt_Enrolled.IsMouseCaptureWithinChanged,
        txt_SSN.IsMouseCaptureWithinChanged, txt_MedicaidNo.IsMouseCaptureWithinChanged,
        txt_CustomDate.IsMouseCaptureWithinChanged, txt_CustomDate2.IsMouseCaptureWithinChanged,
        txt_Notes.IsMouseCaptureWithinChanged, txt_ContactNotes.IsMouseCaptureWithinChanged,
        txt_RelName_0.IsMouseCaptureWithinChanged, txt_RelAddr_0.IsMouseCaptureWithinChanged, txt_RelPhone_0.IsMouseCaptureWithinChanged,
        txt_RelName_1.IsMouseCaptureWithinChanged, txt_RelAddr_1.IsMouseCaptureWithinChanged, txt_RelPhone_1.IsMouseCaptureWithinChanged,
        txt_RelName_2.IsMouseCaptureWithinChanged, txt_RelAddr_2.IsMouseCaptureWithinChanged, txt_RelPhone_2.IsMouseCaptureWithinChanged,
    txt_RelAddr_3.IsMouseCaptureWithinChanged, txt_RelPhone_3.IsMouseCaptureWithinChanged,
        txt_RelAddr_4.IsMouseCaptureWithinChanged, txt_RelPhone_4.IsMouseCaptureWithinChanged,
        txt_RelAddr_5.IsMouseCaptureWithinChanged, txt_RelPhone_5.IsMouseCaptureWithinChanged,
        txt_AA2_Date_0.IsMouseCaptureWithinChanged, txt_AA2_Date_1.IsMouseCaptureWithinChanged, txt_AA2Notes.IsMouseCaptureWithinChanged,
    txt_MedNum.IsMouseCaptureWithinChanged, txt_Med_Instructions.IsMouseCaptureWithinChanged,
    txt_ProcNotes.IsMouseCaptureWithinChanged, txt_ProcTxt_0.IsMouseCaptureWithinChanged, txt_ProcTxt_1.IsMouseCaptureWithinChanged, txt_ProcTxt_2.IsMouseCaptureWithinChanged,
        txt_ProcTxt_3.IsMouseCaptureWithinChanged, txt_ProcTxt_4.IsMouseCaptureWithinChanged, txt_ProcLocn.IsMouseCaptureWithinChanged, txt_ProcSupplies.IsMouseCaptureWithinChanged,
        txt_Assess_Date.IsMouseCaptureWithinChanged, txt_Chart.IsMouseCaptureWithinChanged, txt_HtWt_0.IsMouseCaptureWithinChanged,
        txt_HtWt_1.IsMouseCaptureWithinChanged, txt_BloodPressure_0.IsMouseCaptureWithinChanged,
        txt_BloodPressure_1.IsMouseCaptureWithinChanged, txt_BloodPressure_2.IsMouseCaptureWithinChanged, txt_BloodPressure_3.IsMouseCaptureWithinChanged,
        txt_HtWt_10.IsMouseCaptureWithinChanged, txt_HtWt_11.IsMouseCaptureWithinChanged, txt_ImmNotes.IsMouseCaptureWithinChanged,
        txt_BloodPress_0.IsMouseCaptureWithinChanged, txt_BloodPress_1.IsMouseCaptureWithinChanged,
        txt_BP_Pulse.IsMouseCaptureWithinChanged, txt_HtWt_20.IsMouseCaptureWithinChanged, txt_HtWt_21.IsMouseCaptureWithinChanged,
        txt_ScrnDate.IsMouseCaptureWithinChanged, txt_ScrnNotes.IsMouseCaptureWithinChanged, txt_DrugTime.IsMouseCaptureWithinChanged,
        txt_IHPNotes.IsMouseCaptureWithinChanged, txt_IHPName.IsMouseCaptureWithinChanged
        Dim stb As TextBox = DirectCast(sender, TextBox)
        Share_Rpts.MouseClickInTextbox(stb)
    End Sub
    Private Sub txt_StudID_LU_GotFocus(ByVal eventSender As Object, ByVal eventArgs As RoutedEventArgs) Handles txt_StudID_LU.GotFocus
        GotFocusTasks(txt_StudID_LU)
        DisplayInfo.Text = "Scan or enter a Student ID number in order to look up a student's record."
    End Sub
    ''' <summary>
    ''' Looks up a student by ID when the lookup box loses focus. Nothing happens during startup or
    ''' shutdown, for an empty box, or when the ID matches the current student (ignoring case). The
    ''' ID is searched in studlst_cur first. If it is not there and the user is an administrator or
    ''' the local school number is 999, the database is queried. A non-administrator's query is
    ''' limited to school 999.
    ''' </summary>
    Private Sub txt_StudID_LU_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_StudID_LU.PreviewLostKeyboardFocus
        Dim tmp As String = txt_StudID_LU.Text
        Dim quser As String
        Dim i As Integer
        Dim ndx As Integer

        Try
            If StartUp_Shutdown Then Exit Sub
            If tmp.Length = 0 Then Exit Sub
            If cur_stud.Student_ID = tmp Then Exit Sub    ' Student ID has NOT changed
            i = studlst_cur.Find_IndexByID(tmp)
            If i = -1 Then
                If NA_Globals.IsAdministrator OrElse Lcl_School.School_No = 999 Then
                    Dim ss As New NAV4_DBAcc.StudLst
                    quser = "Student_ID = " & GenDB.Prep_Fld(tmp)
                    If Not NA_Globals.IsAdministrator Then
                        quser += " And School_No = " & "999"
                    End If
                    ndx = ss.Load_col(quser)
                    ' Only exactly one matching row is accepted; no rows or several rows leave i
                    ' at -1, and the not-found path below follows.
                    If ndx = 1 Then
                        If NA_Globals.ShowByGrade Then
                            ' In grade view, a loaded list with fewer than three entries is
                            ' cleared before the fetched student is added.
                            If studlst_All.Count < 3 Then studlst_All.Clear()
                        End If
                        i = Add2StudList(ss(0))
                    End If
                    ss = Nothing
                End If

                ' Not found anywhere: the system asterisk sound plays and focus returns to the
                ' lookup box so the user can retype.
                If i = -1 Then
                    My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Asterisk)
                    txt_StudID_LU.Focus()
                    Exit Sub
                End If
            End If

            ' The student's position in studlst_cur becomes the cbo_Students selection and the
            ' handler returns.
            ndx = i
            If ndx > -1 Then
                cbo_Students.SelectedIndex = ndx : Exit Sub
            ElseIf NA_Globals.ShowByGrade Then
                quser = SharedFns.Convert_Grade(studlst_cur(i).Grade)
                ndx = get_cbo_index(cbo_Grade_0, quser, False, "", True)
                If -1 = ndx Then
                    My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Asterisk)
                    txt_StudID_LU.Focus()
                    Exit Sub
                End If
                cbo_Grade_0.SelectedIndex = ndx
            ElseIf cbo_Grade_0.SelectedIndex = 0 Then
                If cbo_Teacher_0.SelectedIndex = 0 Then
                    studlst_cur = studlst_All
                    Me.Update_cboStudents()
                Else
                    cbo_Teacher_0.SelectedIndex = 0
                End If
            Else
                cbo_Grade_0.SelectedIndex = 0
            End If
            i = studlst_cur.Find_IndexByID(tmp)
            ndx = i
            If ndx > -1 Then
                cbo_Students.SelectedIndex = ndx
            Else
                SoundBeep()
                txt_StudID_LU.Focus()
            End If
        Catch ex As Exception
            ' Errors here are only logged; the user sees no message.
            Share_Rpts.Put2LogFile("StudentInfo.txt_StudID_LU_PreviewLostKeyboardFocus: Error - " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' Builds the help text for both custom date boxes. The box whose name ends in "2" takes its
    ''' label text, and the other takes NA_Globals.Custom_Date_Name. The name is quoted, and " date"
    ''' is added unless the name already contains "date" in any case. For a name of Graduation the
    ''' help reads "Enter the 'Graduation' date used by your school."
    ''' </summary>
    Private Sub txt_CustomDate_GotFocus(ByVal eventSender As Object, ByVal eventArgs As RoutedEventArgs) Handles txt_CustomDate.GotFocus, txt_CustomDate2.GotFocus
        Dim tmp As String
        If CType(eventSender, TextBox).Name.EndsWith("2") Then
            tmp = lbl_CustomDate2.Content.ToString
            GotFocusTasks(txt_CustomDate2)
        Else
            tmp = NA_Globals.Custom_Date_Name
            GotFocusTasks(txt_CustomDate)
        End If
        tmp = "'" & tmp & "'"
        If Not tmp.ToUpper.Contains("DATE") Then tmp += " date"
        DisplayInfo.Text = "Enter the " & tmp & " used by your school."
    End Sub
    ''' <summary>
    ''' One handler serves both custom date boxes. The Static busy flag is shared by the two boxes
    ''' and blocks re-entry while the message box or stb.Focus() raises further focus events.
    ''' Finally clears it even on the early Exit Sub paths.
    ''' </summary>
    Private Sub txt_CustomDate_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) _
        Handles txt_CustomDate.PreviewLostKeyboardFocus, txt_CustomDate2.PreviewLostKeyboardFocus
        Static busy As Boolean
        If busy Then Exit Sub

        Try
            busy = True
            If StartUp_Shutdown Then Exit Sub
            Dim stb As TextBox = DirectCast(sender, TextBox)
            If stb.IsReadOnly Then Exit Sub
            Dim quser As String = stb.Text
            ' After Share_Rpts.Date_Chk accepts the text, the string "1/01/1900" is treated as no
            ' date: the box is cleared and 1/1/1900 is stored.
            If Share_Rpts.Date_Chk(quser, 3, "M/dd/yyyy") Then
                If quser = "1/01/1900" Then
                    quser = "1/1/1900"
                    stb.Text = ""
                Else
                    stb.Text = CDate(quser).ToString("M/dd/yy")
                End If
                ' The stored date is compared first, so re-entering the same date does not mark
                ' the record as modified.
                If stb.Name.EndsWith("2") Then
                    If cur_stud.Custom_Date2 = CDate(quser) Then Exit Sub
                Else
                    If cur_stud.Custom_Date = CDate(quser) Then Exit Sub
                End If
                If stb.Name.EndsWith("2") Then
                    cur_stud.Custom_Date2 = CDate(quser)
                Else
                    cur_stud.Custom_Date = CDate(quser)
                End If
                Me.StudRecModified("Student") = True
            Else
                ' An invalid entry is reverted to the stored value, and stored dates before
                ' 1/3/1900 show as an empty box. Setting e.Handled on this preview event cancels
                ' the focus change, so the user stays in the box.
                quser = "An invalid date has been entered; please correct."
                SoundBeep()
                SharedFns.ShowMsg(quser, "Invalid Date Entered")
                If stb.Name.EndsWith("2") Then
                    If cur_stud.Custom_Date2 < #1/3/1900# Then
                        txt_CustomDate2.Text = ""
                    Else
                        txt_CustomDate2.Text = cur_stud.Custom_Date2.ToString("M/dd/yy")
                    End If
                Else
                    If cur_stud.Custom_Date < #1/3/1900# Then
                        txt_CustomDate.Text = ""
                    Else
                        txt_CustomDate.Text = cur_stud.Custom_Date.ToString("M/dd/yy")
                    End If
                End If
                stb.Focus() : e.Handled = True
            End If
        Catch ex As Exception
            ' HandleError logs and shows the error and reports whether the exception should be
            ' rethrown.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235352, "Error validating custom date field.",
                                           ex, "No remedy is available.", "StudentInfo:txt_CustomDate_PreviewLostKeyboardFocus")
            If rethrow Then Throw
        Finally
            busy = False
        End Try
    End Sub
    Private Sub txt_DOB_GotFocus(ByVal eventSender As Object, ByVal eventArgs As RoutedEventArgs) Handles txt_DOB.GotFocus
        GotFocusTasks(txt_DOB)
        DisplayInfo.Text = "Enter the student's date of birth."
    End Sub
    ''' <summary>
    ''' Validates the date of birth. An empty box clears the stored date to 1/1/1900, unless it is
    ''' already before 1/3/1900, in which case nothing changes. A parsed date must be earlier than
    ''' today; today or later is rejected and focus stays in the box. An unchanged date exits
    ''' without marking the record as modified.
    ''' </summary>
    Private Sub txt_DOB_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_DOB.PreviewLostKeyboardFocus
        Static busy As Boolean
        If busy Then Exit Sub

        Try
            busy = True
            If StartUp_Shutdown Then Exit Sub
            If txt_DOB.IsReadOnly Then Exit Sub
            Dim tmp As String = txt_DOB.Text
            Dim i As Integer
            Dim SDate As Date
            If tmp.Length = 0 Then
                tmp = "0" : If cur_stud.Date_of_Birth < #1/3/1900# Then Exit Sub
                SDate = #1/1/1900#
            ElseIf Share_Rpts.Date_Chk(tmp, 1, "M/dd/yy") Then
                txt_DOB.Text = tmp
                SDate = CDate(tmp)
                If SDate >= Date.Today Then
                    SoundBeep()
                    tmp = "You may not enter a future date as a date of birth." & CRLF
                    tmp += "Please enter a Valid Date of Birth."
                    ShowMsg(tmp, "Invalid Date Entered")
                    txt_DOB.Focus() : e.Handled = True
                    Exit Sub
                ElseIf cur_stud.Date_of_Birth = SDate Then
                    Exit Sub
                End If
            Else
                SoundBeep()
                tmp = "Please enter a valid date in the input area."
                ShowMsg(tmp, "Invalid Date Entered")
                txt_DOB.Focus() : e.Handled = True
                Exit Sub
            End If
            ' The stored birth date, the displayed age and the modified flag are updated together,
            ' in this order.
            cur_stud.Date_of_Birth = SDate
            Update_Age_Text()
            Me.StudRecModified("Student") = True
            ' When the grade is -9, the kindergarten start year is computed from the new birth
            ' date. It is set on cur_stud only while cur_stud.Grade is read for the cbo_Grade_1
            ' lookup, then reset to 0 before that index is applied.
            If (cur_stud.Grade = -9) Then
                i = SharedFns.Calc_Yr_Started_K(SDate)
                cur_stud.Yr_Started_K = i
                i = get_cbo_index(cbo_Grade_1, SharedFns.Convert_Grade(cur_stud.Grade))
                cur_stud.Yr_Started_K = 0
                cbo_Grade_1.SelectedIndex = i
            End If
            Det_MaxInSeries(-1)
        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235353, "Error validating date of birth field.",
                                           ex, "No remedy is available.", "StudentInfo:txt_DOB")
            If rethrow Then Throw
        Finally
            busy = False
        End Try
    End Sub
    Private Sub txt_Enrolled_GotFocus(ByVal eventSender As Object, ByVal eventArgs As RoutedEventArgs) Handles txt_Enrolled.GotFocus
        GotFocusTasks(txt_Enrolled)
        DisplayInfo.Text = "Enter the date the student was enrolled in your school."
    End Sub
    ''' <summary>
    ''' Validates the enrollment date. An empty box, or the "1/01/1900" string, is stored as
    ''' 1/1/1900, meaning no date. A date after 1/3/1900 must fall within 14 months of the latest
    ''' school start date returned by Get_RecentStartDate; a later date is replaced with today's
    ''' date after a warning. For a start date in August, the limit is October of the following
    ''' year.
    ''' </summary>
    Private Sub txt_Enrolled_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_Enrolled.PreviewLostKeyboardFocus
        Static busy As Boolean
        If busy Then Exit Sub

        Try
            busy = True
            If StartUp_Shutdown Then Exit Sub
            If txt_Enrolled.IsReadOnly Then Exit Sub
            Dim tmp As String = txt_Enrolled.Text
            If Share_Rpts.Date_Chk(tmp, 3, "M/dd/yyyy") Then
                If tmp.Length = 0 OrElse tmp = "1/01/1900" Then
                    tmp = "1/1/1900"
                Else
                    txt_Enrolled.Text = CDate(tmp).ToString("M/dd/yy")
                End If
                If cur_stud.Enrolled = CDate(tmp) Then
                    Exit Sub
                ElseIf CDate(tmp) > #1/3/1900# Then                                  'check for "real" enrollment date
                    If CDate(tmp) > SharedFns.Get_RecentStartDate.AddMonths(14) Then ' get the latest school start date already entered
                        SoundBeep()
                        tmp = "You may not enter a date that far into the future." & CRLF
                        tmp += "The date will be changed to today's date."
                        ShowMsg(tmp, "Invalid Date Entered")
                        tmp = Date.Today.ToString("M/dd/yy")
                        txt_Enrolled.Text = tmp
                    End If
                Else
                    txt_Enrolled.Text = ""
                End If
            Else
                ' An unparseable entry restores the stored date, or an empty box, and focus is
                ' held in the box.
                SoundBeep()
                tmp = "That is not a valid date." & CRLF
                tmp += "Please enter a Valid Enrollment Date."
                ShowMsg(tmp, "Invalid Date Entered")
                If cur_stud.Enrolled < #1/3/1900# Then txt_Enrolled.Text = "" _
                    Else txt_Enrolled.Text = cur_stud.Enrolled.ToString("M/dd/yy")
                txt_Enrolled.Focus() : e.Handled = True
                Exit Sub
            End If
            cur_stud.Enrolled = CDate(tmp) : StudRecModified("Student") = True
        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235354, "Error validating enrollment date field.",
                                           ex, "No remedy is available.", "StudentInfo:txt_Enrolled_Validating")
            If rethrow Then Throw
        Finally
            busy = False
        End Try
    End Sub
    Private Sub txt_MedicaidNo_GotFocus(ByVal eventSender As Object, ByVal eventArgs As RoutedEventArgs) Handles txt_MedicaidNo.GotFocus
        GotFocusTasks(txt_MedicaidNo)
        DisplayInfo.Text = "Enter the student's Medicaid Number (not required)."
    End Sub
    ''' <summary>
    ''' Stores the Medicaid number when it differs. Because of Option Compare Text, a change only in
    ''' letter case is not treated as a change.
    ''' </summary>
    Private Sub txt_MedicaidNo_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_MedicaidNo.PreviewLostKeyboardFocus
        If StartUp_Shutdown Then Exit Sub
        If txt_MedicaidNo.IsReadOnly Then Exit Sub
        Dim quser As String = txt_MedicaidNo.Text
        If cur_stud.Medicaid_No = quser Then Exit Sub
        cur_stud.Medicaid_No = quser : Me.StudRecModified("Student") = True
    End Sub
    ''' <summary>
    ''' ResolveControlIndex returns the field index, 0 to 2, and fills stb with the box; -1 means
    ''' the sender could not be resolved.
    ''' </summary>
    Private Sub txt_Name_GotFocus(ByVal eventSender As Object, ByVal eventArgs As RoutedEventArgs) Handles txt_Name_0.GotFocus, _
        txt_Name_1.GotFocus, txt_Name_2.GotFocus
        Dim stb As TextBox = Nothing
        Dim fldtyp As Integer = Share_Rpts.ResolveControlIndex(eventSender, stb)
        If fldtyp = -1 Then Exit Sub

        GotFocusTasks(stb)
        Select Case fldtyp
            Case 0  'lname
                DisplayInfo.Text = "Enter or change a student's last name in this input box."
            Case 1  'fname
                DisplayInfo.Text = "Enter or change a student's first name in this input box."
            Case 2  'mi
                DisplayInfo.Text = "Enter or change a student's middle initial in this input box."
        End Select
    End Sub
    ''' <summary>
    ''' Saves a name change. Besides the busy, shutdown and prog_ctrl guards, read-only boxes are
    ''' ignored. These comparisons pass ignoreCase False, so unlike the "=" tests elsewhere, a
    ''' change in letter case alone counts as an edit.
    ''' </summary>
    Private Sub txt_Name_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_Name_0.PreviewLostKeyboardFocus,
        txt_Name_1.PreviewLostKeyboardFocus, txt_Name_2.PreviewLostKeyboardFocus
        Static busy As Boolean
        If busy Then Exit Sub
        If StartUp_Shutdown Then Exit Sub
        If prog_ctrl Then Exit Sub

        Dim stb As TextBox = Nothing
        Dim fldtyp As Integer = Share_Rpts.ResolveControlIndex(sender, stb)
        If fldtyp = -1 OrElse stb.IsReadOnly Then Exit Sub

        Try
            busy = True
            Dim quser As String = stb.Text.Trim, tmp As String
            Dim i As Integer
            Select Case fldtyp
                Case 0  'lname
                    If String.Compare(cur_stud.Last_Name, quser, False) = 0 Then Exit Sub
                    ' A blank last name is refused: the box gets the stored name back and nothing
                    ' is saved.
                    If quser.Length = 0 Then txt_Name_0.Text = cur_stud.Last_Name : Exit Sub
                    cur_stud.Last_Name = quser
                    ' The Soundex code is refreshed whenever the last name changes, so it always
                    ' matches the stored surname.
                    cur_stud.Soundex = SharedFns.Get_Soundex(quser)
                Case 1  'fname
                    If String.Compare(cur_stud.First_Name, quser, False) = 0 Then Exit Sub
                    cur_stud.First_Name = quser
                Case 2  'mi
                    If String.Compare(cur_stud.Middle_Initial, quser, False) = 0 Then Exit Sub
                    cur_stud.Middle_Initial = quser
            End Select
            ' The key is captured before the save, so a record that had key -1 and gets a positive
            ' key from Update_Student_Rec can be recognised as new.
            i = cur_stud.Student_Key : StudRecModified("Student") = True

            ' With several schools and no school number on the student, the user is prompted until
            ' they enter a number from 1 to 999 that Schools.Get_Schools finds exactly once. A
            ' blank entry ends the prompt, discards the edit by replacing cur_stud with a new
            ' Student, and skips the save. Entering "1000" shows the range message and asks again.
            If 1 < numSchools AndAlso cur_stud.School_No < 1 Then
                quser = "" : tmp = "Please enter the school number for this student."
                Do While quser.Length = 0
                    quser = InputBox(tmp, "Enter School #").Trim
                    If quser.Length = 0 Then Exit Do
                    ' The -1 fallback marks text that does not parse, so typing "abc" or "-1" goes
                    ' to the invalid-entry message.
                    If -1 <> SharedFns.ParseInt(quser, -1) Then
                        Dim ndx As Integer = SharedFns.ParseInt(quser)
                        If 0 >= ndx OrElse 1000 <= ndx Then
                            SoundBeep()
                            quser = "Please enter a school number in the range of 1 to 999."
                            ShowMsg(quser, "Invalid School #.") : quser = ""
                        Else
                            Dim fs As New Schools
                            If fs.Get_Schools(CShort(ndx)) <> 1 Then
                                SoundBeep() : quser = "That is not a valid school #." & CRLF
                                ShowMsg(quser, "Invalid School # Entry") : quser = ""
                            Else
                                quser = ndx.ToString : Exit Do
                            End If
                        End If
                    Else
                        SoundBeep()
                        quser = "Please enter a valid School # (1-999)."
                        ShowMsg(quser, "Invalid School # entered") : quser = ""
                    End If
                Loop
                If quser.Length = 0 Then cur_stud = New Student : Exit Sub
                cur_stud.School_No = SharedFns.ParseInt(quser)
            ElseIf cur_stud.School_No < 1 Then
                cur_stud.School_No = Lcl_School.School_No
            End If
            ' For a record not yet saved (key below 1), DB_Access.School_No is set to the
            ' student's school before the save.
            If cur_stud.Student_Key < 1 AndAlso DB_Access.School_No <> cur_stud.School_No Then
                DB_Access.School_No = cur_stud.School_No
            End If
            If uiTrace Then
                ProjStuf.Logit.LogMulti("StudentInfo.txt_Name_PreviewLostKeyboardFocus: calling Update_Student_Rec function")
            End If
            ' After a successful save, the student is reselected in cbo_Students by key. A new
            ' record also gets access rights for the current user level. If the save fails, focus
            ' returns to the name box.
            If Update_Student_Rec(cur_stud) Then
                If i = -1 And 0 < cur_stud.Student_Key Then Set_Access(NA_Globals.UserLevel)
                cbo_Students.SelectedIndex = studlst_cur.Find_Index(cur_stud.Student_Key)
            Else
                stb.Focus()
            End If
        Catch ex As Exception
            ' The error is logged and also shown to the user, with the exception text appended.
            Share_Rpts.Put2LogFile("StudentInfo.txt_Name_PreviewLostKeyboardFocus: Error - " & ex.Message)
            ShowMsg("Error saving the student's name." & CRLF & ex.Message, "Error Saving Student")
        Finally
            busy = False
        End Try
    End Sub
    Private Sub txt_Notes_GotFocus(ByVal eventSender As Object, ByVal eventArgs As RoutedEventArgs) Handles txt_Notes.GotFocus
        GotFocusTasks(txt_Notes, True)
        DisplayInfo.Text = "Enter any special notes you want to keep on this student."
    End Sub
    ''' <summary>
    ''' Stores the general notes. As with the Medicaid number, a change only in letter case is not
    ''' saved.
    ''' </summary>
    Private Sub txt_Notes_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_Notes.PreviewLostKeyboardFocus
        If StartUp_Shutdown Then Exit Sub
        If txt_Notes.IsReadOnly Then Exit Sub
        Dim quser As String = txt_Notes.Text
        If cur_stud.Notes = quser Then Exit Sub
        cur_stud.Notes = quser : StudRecModified("Student") = True
    End Sub
    Private Sub txt_SSN_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles txt_SSN.GotFocus
        GotFocusTasks(txt_SSN)
        DisplayInfo.Text = "Enter the student's Social Security Number (not required)."
    End Sub

#End Region
#Region "Assessment Info"
    ''' <summary>
    ''' Unlocks the selected IHP for editing. The edit_busy field blocks overlapping runs, and
    ''' Finally restores the arrow cursor and clears the flag even on the early exits. An IHP must
    ''' be selected, and its index must fall inside cur_stud.IHPz, or the handler returns quietly.
    ''' </summary>
    Private Sub cmd_IHPChg_Click(sender As Object, e As RoutedEventArgs) Handles cmd_IHPChg.Click
        Dim FormNo As Integer = -1
        If edit_busy Then Exit Sub
        Try
            edit_busy = True
            If lv_IHPsList.Items.Count = 0 Then Exit Sub
            If lv_IHPsList.SelectedItems.Count = 0 Then
                ShowMsg("Please select the IHP that you want to change.", "IHP not Selected")
                Exit Sub
            Else
                Dim ndx = Get_IHPIndex()
                If ndx < 0 OrElse ndx >= cur_stud.IHPz.Count() Then
                    If uiTrace Then ProjStuf.Logit.LogMulti("StudentInfo:cmd_IHPChg: Could not locate IHP selected.")
                    Exit Sub
                End If
                Dim cur_IHP As IHP = cur_stud.IHPz(ndx)
                ' IHPs numbered above 1000 skip the open-window lookup, so FormNo stays -1 and
                ' only the access change below happens.
                If cur_IHP.IHP_No > 1000 Then
                    ndx = -1
                Else
                    ' Open IHP windows are found by a "key-IHP number-sequence" string; student
                    ' key 512, IHP 3, sequence 1 gives "512-3-1".
                    FormNo = Get_NN_FormIndex(cur_IHP.Student_Key.ToString & "-" & cur_IHP.IHP_No.ToString & "-" & cur_IHP.Seq_No.ToString)
                End If
                ' If the IHP is already open, that window is sent "Cancel" and made editable, then
                ' brought forward through the display handler.
                If FormNo > -1 Then
                    With CType(My.Application.Windows(FormNo), NicNocProg)
                        .Remote_Cmd = "Cancel"
                        .CanEdit = True
                    End With
                    cmd_IHPDisplay_Click(sender, e)
                End If
                cmd_IHPChg.Visibility = System.Windows.Visibility.Hidden
                Set_Access_IHPs(True)
                cmd_IHPChg.Visibility = System.Windows.Visibility.Hidden
            End If
            Exit Sub
        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235521, "Error updating IHP record to allow changes.",
               ex, "No remedy is available.", "StudentInfo:cmd_IHPChg")
            If rethrow Then Throw
        Finally
            Me.Cursor = Cursors.Arrow
            edit_busy = False
        End Try
    End Sub
    ''' <summary>
    ''' Shows the selected IHP. An IHP number below 1 means none is selected. An IHP already open in
    ''' a NicNocProg window is brought to the front rather than opened twice.
    ''' </summary>
    Private Sub cmd_IHPDisplay_Click(sender As Object, e As RoutedEventArgs) Handles cmd_IHPDisplay.Click
        Dim FormNo As Integer
        Dim cur_IHP As IHP
        Try
            cur_IHP = Get_CurrentIHP()
            If cur_IHP.IHP_No < 1 Then
                ShowMsg("Please select an IHP before trying to view it.", "Select IHP First")
                Exit Sub
            End If
            FormNo = Get_NN_FormIndex(cur_IHP.Student_Key.ToString & "-" & cur_IHP.IHP_No.ToString & "-" & cur_IHP.Seq_No.ToString)
            If FormNo = -1 Then
                ' The new window allows editing only when txt_IHPName is editable and the IHP has
                ' not expired. An end date of today or later counts as current, and one on or
                ' before 1/3/1900 counts as having no end date. An IHP that ended yesterday opens
                ' read-only.
                Dim DisplayIHP As New NicNocProg With {
                    .Student_Rec = cur_stud,
                    .IHPRec = cur_IHP,
                    .CanEdit = Not txt_IHPName.IsReadOnly AndAlso (cur_IHP.ToDate >= Date.Today OrElse cur_IHP.ToDate <= #1/3/1900#),
                    .CallingForm = Me
                }
                DisplayIHP.Show()
            Else
                CntrlHelpers.Form2Front(CType(My.Application.Windows(FormNo), NicNocProg))
            End If
        Catch ex1 As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235543, "Error displaying IHP record.",
                                   ex1, "No remedy is available.", "StudentInfo:cmd_IHPDisplay_Click")
            If rethrow Then Throw
        End Try
    End Sub

#End Region

End Class
