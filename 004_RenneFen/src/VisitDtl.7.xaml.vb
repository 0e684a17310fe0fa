' Event handlers for the visit detail window. Focus handlers put a help line in DisplayInfo, and
' the combo-box handlers guard input and clicks on read-only boxes. The remaining handlers copy
' edits from the controls into cur_visit and into the meds, procedures and specials lists, then
' set the form's "Log", "Med" or "Proc" flags and call Set_Buttons. Choosing a visit date either
' switches to a stored revision or clones the newest revision into a new one. Option Compare Text
' makes every "=" and "<>" string comparison here case-insensitive, including control names, dates
' and combo values.
Option Compare Text

#Region " Imports "
Imports System.Windows
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.CntrlHelpers
Imports DorvaLor.Share_Rpts
#End Region

Partial Public Class VisitDtl
    Inherits System.Windows.Window

#Region " *** Event Handlers *** "

#Region " Top Level Form "

#Region " GotFocus "
    ''' <summary>
    ''' Runs the shared focus handling, then shows a help line saying this value is edited in
    ''' another form.
    ''' </summary>
    Private Sub txt_Str_Dos_GotFocus(ByVal sender As Object,
                                     ByVal e As System.Windows.RoutedEventArgs) _
                                 Handles txt_Str_Dos.GotFocus
        GotFocusTasks(txt_Str_Dos)
        DisplayInfo.Text = "The stength and dosage of the medication; " &
                           "changed in the 'Student Information' form."
    End Sub

#End Region
#End Region

#Region " Text Changes "

#Region " Time Changes "
    ''' <summary>
    ''' Validates a typed procedure start or end time and rejects it if the procedure is
    ''' discontinued. Otherwise it may widen the visit's admit times, rewrites the box in standard
    ''' format and warns when start is after end. Finally it stores the time on the current
    ''' procedure and flags the "Proc" change.
    ''' </summary>
    Private Sub txt_ProcTimes_PreviewLostKeyboardFocus(ByVal sender As Object,
                                                       ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) _
            Handles txt_ProcStart.PreviewLostKeyboardFocus,
                    txt_ProcEnd.PreviewLostKeyboardFocus

        ' procTimesBusy blocks re-entry: the message boxes and txt.Focus below move focus and would raise
        ' this event again. A Return inside the Try still runs the Finally, which clears procTimesBusy.
        If procTimesBusy Then Return
        Try
            procTimesBusy = True
            ' Acts only while the meds tab is selected; this Return, like the others inside the
            ' Try, still passes through the Finally.
            If Not tab_VisDtl.SelectedItem.Equals(tab_VisDtl_Meds) Then Return

            Dim txt As TextBox = sender
            ' Read-only boxes are skipped, so a locked record's procedure times never change here.
            If txt.IsReadOnly Then Return
            Dim newTime As Integer
            Dim cProc As Visit_Proc
            Dim wrkStr As String
            Dim startTime As Integer = 0
            Dim endTime As Integer = 0
            cProc = Get_CurrentProc(True)

            wrkStr = txt.Text.Trim
            ' A blank box means time 0. The admit-time checks below treat 0 as "no time", since a
            ' valid time must lie from 1 to 2400.
            If wrkStr.Length = 0 Then
                newTime = 0

            ElseIf Date_Chk(wrkStr, 2) Then
                ' Only text that Date_Chk accepts with mode 2 is converted to an integer time;
                ' anything else takes the Else branch.
                newTime = FmtTime(wrkStr)

            Else
                ' *in case invalid time is entered
                wrkStr = "Please enter a valid time in the input area."
                ShowMsg(wrkStr, "Invalid Time Entered")
                ' Focus goes back to the box and nothing is stored, so the invalid text stays
                ' until the user corrects it.
                txt.Focus()
                Return
            End If

            ' *ProcDiscont used to see if the procedure is still valid
            If lbl_ProcDiscont.Visibility = Visibility.Visible Then
                wrkStr = "The selected procedure has reached its end date, so a time will not be accepted."
                ShowMsg(wrkStr, "Procedure Discontinued")
                Exit Try
            End If

            ' Any sender not named txt_ProcStart is treated as the end-time box.
            If txt.Name = "txt_ProcStart" Then

                ' *if the visit has no valid start time, or it starts after
                '  *the procedure's start, the visit takes the procedure's start time
                If cur_visit.Time_In < 1 OrElse cur_visit.Time_In > 2400 OrElse
                   (newTime > 0 AndAlso cur_visit.Time_In > newTime) Then
                    cur_visit.Time_In = newTime
                    txt_AdmitTimes_0.Text = FmtTime(newTime)
                End If

            Else

                ' *if the visit has no valid end time, or it ends before
                '  *the procedure's end, the visit takes the procedure's end time
                If cur_visit.Time_Out < 1 OrElse cur_visit.Time_Out > 2400 OrElse
                   (cur_visit.Time_Out < newTime) Then
                    cur_visit.Time_Out = newTime
                    txt_AdmitTimes_1.Text = FmtTime(newTime)
                End If
            End If

            ' The box is rewritten from the integer, so the other box's text read below is always
            ' in the format that FmtTime produces.
            txt.Text = NAV4_DBAcc.SharedFns.FmtTime(newTime)

            ' **This just checks to see if the open-ended procedures've
            '  **started before they end.
            If txt.Name = "txt_ProcStart" Then
                ' An unchanged start time exits here. That skips the warning, the store and the
                ' "Proc" flag, although any admit-time change above has already been applied.
                If cProc.Proc_Start = newTime Then Exit Try
                wrkStr = txt_ProcEnd.Text
                If wrkStr.Length > 0 Then
                    endTime = NAV4_DBAcc.SharedFns.FmtTime(wrkStr)
                    ' This is only a warning, and the value is still stored. Example: start 1400
                    ' against end 1300 shows the message and Proc_Start still becomes 1400.
                    If newTime > endTime Then
                        wrkStr = "This 'Start Time' is after the 'End Time'." & _
                                                      CRLF & CRLF
                        wrkStr += " Please correct this before exiting this record."

                        ShowMsg(wrkStr, "Inconsistent Data")
                    End If
                End If

                ' The procedure's start is updated only after the comparison, which read the end
                ' time from the text box, not from cProc.
                cProc.Proc_Start = newTime

            Else
                If cProc.Proc_End = newTime Then Exit Try
                wrkStr = txt_ProcStart.Text
                If wrkStr.Length > 0 Then
                    startTime = NAV4_DBAcc.SharedFns.FmtTime(wrkStr)
                    ' A cleared end (0) against any start above 0 also triggers this warning,
                    ' because 0 < start.
                    If newTime < startTime Then
                        wrkStr = "This 'End Time' is before the 'Start Time'." & _
                                                      CRLF & CRLF
                        wrkStr += " Please correct this before exiting this record."

                        ShowMsg(wrkStr, "Inconsistent Data")
                    End If
                End If

                ' *if there is a short description and the procedure had an
                '  *end time, the old end time in the description is
                '  *replaced with the new one
                If cur_visit.ShortDescrip.Trim.Length > 0 AndAlso cProc.Proc_End > 0 Then
                    cur_visit.ShortDescrip = cur_visit.ShortDescrip.Replace(NAV4_DBAcc.SharedFns.FmtTime(cProc.Proc_End), NAV4_DBAcc.SharedFns.FmtTime(newTime))
                    txt_ShortDescrip.Text = cur_visit.ShortDescrip
                End If

                cProc.Proc_End = newTime
            End If

            ' Sets the same flag family that cbo_Templates_SelectionChanged checks before offering
            ' to save, then refreshes the buttons.
            Me("Proc") = True
            Set_Buttons()
        Catch ex As Exception
            ' Errors are only logged; no message is shown and focus still leaves the box.
            Put2LogFile("VisitDtl.txt_ProcTimes_PreviewLostKeyboardFocus: Error - " & ex.Message)
        Finally
            procTimesBusy = False
        End Try
    End Sub
#End Region

#End Region

#Region " Text Box Focus "

    ''' <summary>
    ''' ResolveControlIndex yields the position of the sender within the pair and returns the box
    ''' through lcl, or -1 for anything else. Index 0 is the viewer's name and 1 is the reason for
    ''' viewing.
    ''' </summary>
    Private Sub txt_PrivDoc_GotFocus(ByVal sender As Object, ByVal e As RoutedEventArgs) _
    Handles txt_PrivDoc_0.GotFocus,
            txt_PrivDoc_1.GotFocus
        Dim lcl As TextBox = Nothing
        Dim indx As Integer = ResolveControlIndex(sender, lcl)
        If indx = -1 Then Exit Sub
        GotFocusTasks(lcl, True)
        If indx = 0 Then
            DisplayInfo.Text = "Enter who will be viewing this student's record."
        Else
            DisplayInfo.Text = "Enter information about why this student's record is being viewed."
        End If
    End Sub

    Private Sub txt_PrivDoc_TextChanged(ByVal sender As Object, ByVal e As TextChangedEventArgs) Handles txt_PrivDoc_0.TextChanged, txt_PrivDoc_1.TextChanged
        ' Set on every text change, including text that code writes into these boxes.
        PrivChanged = True
    End Sub

#End Region

#Region " Combo Boxes "

    ''' <summary>
    ''' One handler serves every combo box; chk_cbo_Input decides whether the typed text is
    ''' accepted.
    ''' </summary>
    Private Sub cbo_PreviewTextInput(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) _
            Handles cbo_VisitDate.PreviewTextInput,
                    cbo_VisitType.PreviewTextInput,
                    cbo_Templates.PreviewTextInput,
                    cbo_Reports.PreviewTextInput,
                    cbo_Contacted.PreviewTextInput,
                    cbo_NurseInitials.PreviewTextInput,
                    cbo_ReleaseTo.PreviewTextInput,
                    cbo_Teacher.PreviewTextInput,
                    cbo_Temp_HowTaken_0.PreviewTextInput,
                    cbo_Temp_HowTaken_1.PreviewTextInput,
                    cbo_ProcPerformer.PreviewTextInput,
                    cbo_ProcAssisted.PreviewTextInput,
                    cbo_PainLevel_0.PreviewTextInput,
                    cbo_PainLevel_1.PreviewTextInput,
                    cbo_Ketones.PreviewTextInput,
                    cbo_BowelAmt.PreviewTextInput,
                    cbo_BowelColor.PreviewTextInput,
                    cbo_BowelConsist.PreviewTextInput,
                    cbo_BowelOther.PreviewTextInput,
                    cbo_UrineColor.PreviewTextInput,
                    cbo_UrineClarity.PreviewTextInput,
                    cbo_MedCode.PreviewTextInput,
                    cbo_FormLetter.PreviewTextInput,
                    cbo_FormLettersSent.PreviewTextInput
        chk_cbo_Input(sender, e)
    End Sub

    ''' <summary>
    ''' Handling the preview click keeps read-only combos from reacting to the mouse. TryCast leaves
    ''' any sender that is not a ComboBox untouched.
    ''' </summary>
    Private Sub cbo_PreviewMouseLeftButtonUp(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) _
            Handles cbo_VisitDate.PreviewMouseLeftButtonUp,
                    cbo_VisitType.PreviewMouseLeftButtonUp,
                    cbo_Templates.PreviewMouseLeftButtonUp,
                    cbo_Reports.PreviewMouseLeftButtonUp,
                    cbo_Contacted.PreviewMouseLeftButtonUp,
                    cbo_NurseInitials.PreviewMouseLeftButtonUp,
                    cbo_ReleaseTo.PreviewMouseLeftButtonUp,
                    cbo_Teacher.PreviewMouseLeftButtonUp,
                    cbo_Temp_HowTaken_0.PreviewMouseLeftButtonUp,
                    cbo_Temp_HowTaken_1.PreviewMouseLeftButtonUp,
                    cbo_ProcPerformer.PreviewMouseLeftButtonUp,
                    cbo_ProcAssisted.PreviewMouseLeftButtonUp,
                    cbo_PainLevel_0.PreviewMouseLeftButtonUp,
                    cbo_PainLevel_1.PreviewMouseLeftButtonUp,
                    cbo_Ketones.PreviewMouseLeftButtonUp,
                    cbo_BowelAmt.PreviewMouseLeftButtonUp,
                    cbo_BowelColor.PreviewMouseLeftButtonUp,
                    cbo_BowelConsist.PreviewMouseLeftButtonUp,
                    cbo_BowelOther.PreviewMouseLeftButtonUp,
                    cbo_UrineColor.PreviewMouseLeftButtonUp,
                    cbo_UrineClarity.PreviewMouseLeftButtonUp,
                    cbo_MedCode.PreviewMouseLeftButtonUp,
                    cbo_FormLetter.PreviewMouseLeftButtonUp,
                    cbo_FormLettersSent.PreviewMouseLeftButtonUp

        Dim cbo As ComboBox = Nothing
        cbo = TryCast(sender, ComboBox)
        If cbo IsNot Nothing AndAlso cbo.IsReadOnly Then e.Handled = True
    End Sub

#Region " Selection Changed "
    Private Sub cbo_Reports_SelectionChanged(ByVal sender As Object,
                                             ByVal e As System.Windows.Controls.SelectionChangedEventArgs) _
            Handles cbo_Reports.SelectionChanged
        ' The selection is marked handled so it does not bubble to handlers further up; no other
        ' action is taken here.
        e.Handled = True
    End Sub

    Private Sub cbo_Templates_GotFocus(ByVal sender As Object,
                                       ByVal e As System.Windows.RoutedEventArgs) _
            Handles cbo_Templates.GotFocus
        DisplayInfo.Text = "Select a stored template from this list."
    End Sub
    ''' <summary>
    ''' Loads the chosen stored template into the form. It first offers to save pending edits, then
    ''' parses the "number-name" entry, fetches the body and refills the form. It finishes by
    ''' clearing the change flags.
    ''' </summary>
    Private Sub cbo_Templates_SelectionChanged(ByVal sender As Object,
                                               ByVal e As System.Windows.Controls.SelectionChangedEventArgs) _
            Handles cbo_Templates.SelectionChanged
        Dim templStr As String       ' *chosen templates text
        Dim templBody As String = ""     ' *rtf content
        Dim tmpIndx As Integer
        Dim templNo As Int16 = -1
        Dim typ As String

        If StartUp_Shutdown Then Exit Sub
        ' The save prompt appears when "Med" is set, or when "Log" is set for vstr_typ 3. No is
        ' the default button.
        If Me("Med") OrElse (Me("Log") AndAlso vstr_typ = 3) Then
            typ = "Changes have been made to this template." & CRLF
            typ += "Would you like to save these changes before opening another one?"
            If MessageBoxResult.Yes = MessageBox.Show(typ, "Save Before Exiting?",
                                                      MessageBoxButton.YesNo,
                                                      MessageBoxImage.Question,
                                                      MessageBoxResult.No) Then
                cmd_TemplateSave_Click(sender, e)
            End If
        End If

        templStr = Get_cbo_SelectedText(cbo_Templates)
        If templStr.Length > 0 Then
            ' Example: "12 - Sore throat" gives templNo 12 and the name "Sore throat". With no
            ' dash, or a dash in the first position, templNo stays -1 and the whole text is used
            ' as the name.
            tmpIndx = templStr.IndexOf("-"c)
            If tmpIndx > 0 Then
                ' ParseInt gets -1 as its second argument, the same value templNo starts with.
                templNo = ParseInt(templStr.Substring(0, tmpIndx), -1)
                ' An entry that ends at the dash, or has only spaces after it, loads nothing and
                ' leaves the form as it was.
                If templStr.Length <= tmpIndx + 1 Then Exit Sub

                templStr = templStr.Substring(tmpIndx + 1).Trim
                If templStr.Length = 0 Then Exit Sub

            End If

            ' Both the number and the name are passed, under the "Visit Template" category.
            templBody = (New FormLetters).Fetch(templNo, templStr, "Visit Template", NA_Globals.DBType)
        End If

        ' With no selection, templStr and templBody are both empty, so the name box is cleared and
        ' TemplateUpdate gets an empty body.
        txt_TemplateName.Text = templStr
        Me.TemplateUpdate(templBody)

        Fill_Form(False)
        TemplateRevise()

        ' Cleared after the refill, so content that only came from loading does not trigger the
        ' save prompt on the next selection.
        Me("Med") = False
        Me("Log") = False

    End Sub

    Private Sub cbo_VisitDate_GotFocus(ByVal sender As Object,
                                       ByVal e As System.Windows.RoutedEventArgs) _
            Handles cbo_VisitDate.GotFocus
        DisplayInfo.Text = "The original date of the visit cannot be changed; " &
                           "late entries can be entered using the current date."
    End Sub
    ''' <summary>
    ''' Switches the form to the visit revision for the chosen date. If no revision matches, it
    ''' clones the newest revision into a new revision number. When editable and vstr_typ is 0, it
    ''' also carries the previous revision's meds, procedures and specials forward. External
    ''' documents are re-added in both cases, and then the form is refilled and locked or unlocked.
    ''' </summary>
    Private Sub cbo_VisitDate_SelectionChanged(ByVal sender As Object,
                                               ByVal e As System.Windows.Controls.SelectionChangedEventArgs) _
            Handles cbo_VisitDate.SelectionChanged

        Try
            Dim seqNo As Integer = cbo_VisitDate.SelectedIndex
            If seqNo < 0 Then Exit Sub

            Dim i As Integer        ' *loop locator, index var
            Dim j As Integer
            Dim w As Integer        ' *used in transferring visit_log
            Dim visitRevNO As Integer           ' *Revision_No of new record
            Dim lstChk As Integer   ' *Revision_No->check for lst items
            Dim visitDate As DateTime
            Dim typdate As String
            typdate = Get_cbo_SelectedText(cbo_VisitDate).Trim
            ' CDate throws on text it cannot read as a date; the Catch below logs the error.
            visitDate = CDate(typdate)

            ' Dates are compared as "M/dd/yy" text, so choosing the current visit's own date does
            ' nothing.
            If typdate = Generic.Get_Visit_Date(cur_visit).ToString("M/dd/yy") Then Exit Sub
            ' Editing is allowed only for today's date, outside view-only mode, for
            ' non-administrators, and when the student's School_No is not 999.
            is_editable = (Not is_ViewOnly AndAlso
                                    visitDate = Date.Today AndAlso
                                    Not NA_Globals.IsAdministrator AndAlso
                                    cur_stud.School_No <> 999)
            cmd_Cancel.IsEnabled = is_editable

            Dim curVisNo As Integer = -1

            ' The first revision with a matching date wins.
            For i = 0 To visit_lst.Count - 1

                If typdate = Generic.Get_Visit_Date(visit_lst(i)).ToString("M/dd/yy") Then
                    curVisNo = i
                    Exit For
                End If

            Next

            ' No revision matches: the highest Revision_No is found and copied. Example: revisions
            ' 0, 1 and 2 give lstChk 2, so visit_revno becomes 3 and revision 2 is the source.
            If curVisNo = -1 Then
                cur_visit = Nothing
                Dim sp_dummy As New Visit_Spcl

                tobe_Updated = False
                lstChk = -1

                For w = 0 To visit_lst.Count - 1
                    If lstChk < visit_lst(w).Revision_No Then
                        lstChk = visit_lst(w).Revision_No
                        curVisNo = w
                    End If
                Next

                visitRevNO = lstChk    ' *used to get specials, procs & meds

                visit_revno = lstChk + 1
                cur_visit = New Visit_Log
                Visit_Logs.Copy(visit_lst(curVisNo), cur_visit)

                ' Only an editable copy gets the new revision number, the current time and the
                ' current nurse. Otherwise the copy keeps the source's values but is still
                ' appended to visit_lst. The school comes from the student, else the teacher, else
                ' the local school.
                If is_editable Then
                    With cur_visit
                        .Revision_No = visit_revno
                        .Last_Changed = Date.Now
                        .Admitted_By = NA_Globals.NursesInitials

                        If cur_stud.School_No > 0 Then
                            .School_No = cur_stud.School_No
                        ElseIf cur_tchr.School_No > 0 Then
                            .School_No = cur_tchr.School_No
                        Else
                            .School_No = Lcl_School.School_No
                        End If
                    End With
                End If
                Me("Log") = False

                visit_lst.Add(cur_visit)
                Dim med_dummy As New Visit_Med

                ' Meds, procedures and specials are all copied only in this block. Each pass
                ' matches the previous revision (visit_revno - 1 equals visitRevNO) and appends a
                ' copy under the new number. The For bound is fixed when the loop starts, so
                ' appended copies are never revisited.
                If vstr_typ = 0 AndAlso is_editable Then
                    If meds_lst.Count > 0 Then
                        lstChk = meds_lst.Count - 1
                        For j = 0 To lstChk
                            If meds_lst(j).Revision_No = visit_revno - 1 Then
                                med_dummy = New Visit_Med
                                Visit_Meds.Copy(meds_lst(j), med_dummy)
                                ' Copied meds and procedures take the current nurse as
                                ' Administer_By; specials keep their stored values.
                                med_dummy.Administer_By = NA_Globals.NursesInitials
                                med_dummy.Revision_No = visit_revno
                                meds_lst.Add(med_dummy)

                            End If
                        Next

                        ' "Med" is set whenever meds_lst had entries, even if none matched the
                        ' previous revision.
                        Me("Med") = True
                        Get_NumMedRecs()
                    End If
                    Fill_MedsList()

                    If procs_lst.Count > 0 Then
                        lstChk = procs_lst.Count - 1
                        For j = 0 To lstChk
                            If procs_lst(j).Revision_No = visitRevNO Then
                                Dim proc_dummy As New Visit_Proc

                                Visit_Procs.Copy(procs_lst(j), proc_dummy)
                                proc_dummy.Administer_By = NA_Globals.NursesInitials
                                proc_dummy.Revision_No = visit_revno
                                procs_lst.Add(proc_dummy)
                            End If
                        Next
                        Me("Proc") = True
                    End If
                    Fill_ProcsList()

                    If spcls_lst.Count > 0 Then
                        lstChk = spcls_lst.Count - 1
                        For j = 0 To lstChk
                            If spcls_lst(j).Revision_No = visitRevNO Then
                                sp_dummy = New Visit_Spcl

                                Visit_Spcls.Copy(spcls_lst(j), sp_dummy)
                                sp_dummy.Revision_No = visit_revno
                                spcls_lst.Add(sp_dummy)
                            End If
                        Next
                        sp_dummy = New Visit_Spcl
                        Me("Spcl") = True
                    End If

                End If

                ' old_seq is built by convertSeq_No from the visit number and the previous
                ' revision. The documents stored under it are re-added with Seq_No raised by 10.
                ' This runs whether or not the copy is editable.
                Dim ext_doc As New ExtDocuments, old_seq As Integer = -1
                convertSeq_No(old_seq, cur_visit.Visit_No, visit_revno - 1)
                ext_doc.Get_ExtDocs(cur_visit.Student_Key, "Visit Docus", old_seq)

                For i = 0 To ext_doc.Count - 1
                    With ext_doc(i)
                        .Seq_No = .Seq_No + 10
                        ext_doc.DB_AddRec(ext_doc(i), NA_Globals.DBType)
                    End With
                Next
            Else
                ' An existing revision for this date is loaded through Set_Next_Record, and no
                ' copy is made.
                Set_Next_Record(curVisNo)
            End If

            ' *new visit revision created
            Fill_Form()
            ' The form is refilled for every date change that gets this far, then locked exactly
            ' when the revision is not editable.
            Lock_Form(Not is_editable)

        Catch ex As Exception
            Put2LogFile("VisitDtl.cbo_VisitDate_SelectionChanged: Error - " & ex.Message)
        Finally
            ' Runs on every exit, including the early Exit Sub calls and errors.
            e.Handled = True

        End Try
    End Sub

    Private Sub cbo_VisitType_GotFocus(ByVal sender As Object,
                                       ByVal e As System.Windows.RoutedEventArgs) _
            Handles cbo_VisitType.GotFocus
        DisplayInfo.Text = "Select what kind of visit is being recorded."
    End Sub
    ''' <summary>
    ''' Records the chosen visit type. Choosing a "Daily" type also pulls the latest daily record's
    ''' complaints, explanations and meds into the current visit.
    ''' </summary>
    Private Sub cbo_VisitType_SelectionChanged(ByVal sender As Object,
                                               ByVal e As System.Windows.Controls.SelectionChangedEventArgs) _
            Handles cbo_VisitType.SelectionChanged
        e.Handled = True
        ' Non-editable visits can still change type when vstr_typ is 3. visitTypeBusy blocks re-entry while
        ' the daily copy refreshes the controls.
        If progctrl Then Exit Sub
        If vstr_typ <> 3 AndAlso Not is_editable Then Exit Sub

        If cbo_VisitType.SelectedIndex < 0 Then Exit Sub
        If visitTypeBusy Then Exit Sub
        visitTypeBusy = True

        Try
            Dim cur_Data As String = Get_cbo_SelectedText(cbo_VisitType).Trim
            Dim prev_rev_found As Int32
            Dim sql_find As String = ""
            Dim prev_log_lst As Visit_Logs
            Dim prev_med_lst As Visit_Meds

            ' Padding with five spaces before taking five characters keeps Substring from throwing
            ' on short text. Example: "Da" becomes "Da   " and does not match, while "Daily meds"
            ' matches in any case.
            If String.Compare(String.Concat(cur_Data, "     ").Substring(0, 5), "DAILY", True) = 0 Then
                Lock_Form(False)
                ' The query selects this student's revision-0 Daily visit with the highest
                ' Visit_No among Daily visits that have meds at the same revision.
                sql_find = "Student_Key = " & vstr_key.ToString
                sql_find += " AND Revision_No = 0 AND Visit_Type = 'Daily'"
                sql_find += " AND Visit_No ="
                sql_find += " (Select max(vlog.Visit_No)"
                sql_find += " FROM Visit_Log as vlog"
                sql_find += " Left Join Visit_Meds as med"
                sql_find += " On vlog.Student_Key = med.Student_Key"
                sql_find += " And vlog.Visit_No = med.Visit_No"
                sql_find += " And vlog.Revision_No = med.Revision_No"
                sql_find += " WHERE vlog.Visit_Type = 'Daily'"
                sql_find += " And Med.Visit_No IS NOT NULL"
                sql_find += " And vlog.Student_Key = " & vstr_key.ToString & ")"

                prev_log_lst = New Visit_Logs
                prev_med_lst = New Visit_Meds

                ' Load_col's return is the number of rows loaded; only the first row is used
                ' below.
                prev_rev_found = prev_log_lst.Load_col(sql_find)

                If prev_rev_found > 0 Then
                    Me("Log") = True
                    With prev_log_lst(0)
                        cur_visit.Notes = .Notes
                        cur_visit.Student_Explanation = .Student_Explanation

                        Split_Combined_TextLV(.Notes, lv_Complaints_0, txt_Explained_0)
                        Split_Combined_TextLV(.Student_Explanation, lv_Complaints_1, txt_Explained_1)

                        ' prev_rev_found is reused here to hold the number of meds loaded for that
                        ' record.
                        prev_rev_found = prev_med_lst.Get_Meds(vstr_key, .Visit_No, .Revision_No)

                    End With

                    If prev_rev_found > 0 Then
                        ' The interventions currently shown in the form become the fallback for
                        ' meds that have none.
                        Dim comine_med As String = Get_Combined_Text(disp_SL_Interventions, txt_Interventions)
                        Dim first_med As Visit_Med

                        ' The current meds list is replaced entirely by meds carried over from the
                        ' daily record.
                        meds_lst.Clear()
                        For Each med_itm As Visit_Med In prev_med_lst
                            With med_itm
                                ' Each carried med is rebound to the current visit key and
                                ' revision.
                                .Visit_No = visit_key
                                .Revision_No = visit_revno
                                If .Interventions.Length = 0 Then .Interventions = comine_med
                                ' This runs for each med, so the interventions controls end up
                                ' showing the last med's text.
                                Split_Combined_TextLV(.Interventions, lv_Interventions, txt_Interventions)

                                ' A med with a key takes the visit's Time_In and is kept only if
                                ' the student's med list has that key and hasExpired returns 2.
                                ' Any other case is skipped. A med without a key is kept with time
                                ' 0.
                                If .Med_Key > 0 Then
                                    .Med_Time = cur_visit.Time_In
                                    prev_rev_found = cur_stud.Medz.Get_Index(.Med_Key)
                                    If prev_rev_found < 0 OrElse
                                                    cur_stud.Medz(prev_rev_found).hasExpired(cur_visit.Visit_Date) <> 2 Then
                                        Continue For
                                    End If
                                Else
                                    .Med_Time = 0
                                End If
                                meds_lst.Add(med_itm)

                            End With
                        Next

                        Me("Med") = True
                        ' If every med was filtered out, a blank Visit_Med is passed instead.
                        If meds_lst.Count > 0 Then
                            first_med = meds_lst(0)
                        Else
                            first_med = New Visit_Med
                        End If
                        Set_MedsAdmined(first_med)

                    End If

                Else
                    ' The message is shown, but the type is still stored below.
                    sql_find = "No previous daily record was found for this student."
                    ShowMsg(sql_find, "No Daily Record")
                End If
            Else
                Lock_Form(False)
            End If
            ' Because of Option Compare Text, a change only in letter case is not treated as a new
            ' type and raises no flag.
            If cur_visit.Visit_Type <> cur_Data Then
                cur_visit.Visit_Type = cur_Data
                Me("Log") = True
                Set_Buttons()
            End If
            ' Runs on every path that passes the guards, daily or not.
            Get_NumMedRecs()
        Catch ex As Exception
            ' The error handler decides whether the exception propagates; a True result rethrows
            ' it with its original stack.
            rethrow = errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.Halt,
                              235385,
                              "Error saving visit review audit data.",
                              ex,
                              "No remedy is available.",
                              "VisitDtl:cbo_VisitType_SelectionChanged")
            If rethrow Then
                Throw
            End If
        Finally
            visitTypeBusy = False

        End Try
    End Sub

    Private Sub cbo_NurseInitials_GotFocus(ByVal sender As Object,
                                           ByVal e As System.Windows.RoutedEventArgs) _
            Handles cbo_NurseInitials.GotFocus
        DisplayInfo.Text = "Select who attended to this student's visit to the clinic."
    End Sub
    ''' <summary>
    ''' Stores the chosen "Seen by" initials on the visit. An unchanged value, compared without
    ''' regard to case, does nothing.
    ''' </summary>
    Private Sub cbo_NurseInitials_SelectionChanged(ByVal sender As Object,
                                                   ByVal e As System.Windows.Controls.SelectionChangedEventArgs) _
            Handles cbo_NurseInitials.SelectionChanged
        e.Handled = True
        ' nurseInitsBusy blocks re-entry. The Exit Sub for an unchanged value still runs the Finally that
        ' clears it.
        If nurseInitsBusy Then Exit Sub
        nurseInitsBusy = True

        Try
            Dim nurse As String = Get_cbo_SelectedText(cbo_NurseInitials).Trim

            If cur_visit.Admitted_By = nurse Then Exit Sub
            cur_visit.Admitted_By = nurse

            Me("Log") = True
            Set_Buttons()
        Catch ex As Exception
            rethrow = errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.Halt,
                              235384,
                              "Error specifying 'Seen by' field.",
                              ex,
                              "No remedy is available.",
                              "VisitDtl:cbo_NurseInitials_SelectionChanged")
            If rethrow Then
                Throw
            End If
        Finally
            nurseInitsBusy = False
        End Try

    End Sub

    Private Sub cbo_ReleaseTo_GotFocus(ByVal sender As Object,
                                       ByVal e As System.Windows.RoutedEventArgs) _
            Handles cbo_ReleaseTo.GotFocus
        DisplayInfo.Text = "Select where the student went after he/she left the clinic."
    End Sub
    ''' <summary>
    ''' Stores where the student went after the visit. The change flag is raised only when the value
    ''' actually differs.
    ''' </summary>
    Private Sub cbo_ReleaseTo_SelectionChanged(ByVal sender As Object,
                                               ByVal e As System.Windows.Controls.SelectionChangedEventArgs) _
            Handles cbo_ReleaseTo.SelectionChanged

        e.Handled = True
        ' releaseToBusy blocks re-entry. The Exit Sub for an unchanged value still runs the Finally that
        ' clears it.
        If releaseToBusy Then Exit Sub
        releaseToBusy = True

        Try
            Dim sender_loc As String = Get_cbo_SelectedText(cbo_ReleaseTo).Trim

            If cur_visit.ReleaseTo = sender_loc Then Exit Sub
            cur_visit.ReleaseTo = sender_loc

            Me("Log") = True
            Set_Buttons()
        Catch ex As Exception
            rethrow = errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.Halt,
                              235384,
                              "Error specifying Release To field.",
                              ex,
                              "No remedy is available.",
                              "VisitDtl:cbo_ReleaseTo_SelectionChanged")
            If rethrow Then
                Throw
            End If
        Finally
            releaseToBusy = False
        End Try

    End Sub

    Private Sub cbo_Contacted_GotFocus(ByVal sender As Object,
                                       ByVal e As System.Windows.RoutedEventArgs) _
            Handles cbo_Contacted.GotFocus
        DisplayInfo.Text = "Select the action taken to contact this student's parent/guardian."
    End Sub
    ''' <summary>
    ''' Stores the parent-contact action, following the same pattern as the other combo-box
    ''' handlers.
    ''' </summary>
    Private Sub cbo_Contacted_SelectionChanged(ByVal sender As Object,
                                               ByVal e As System.Windows.Controls.SelectionChangedEventArgs) _
            Handles cbo_Contacted.SelectionChanged
        e.Handled = True
        ' contactedBusy blocks re-entry. The Exit Sub for an unchanged value still runs the Finally that
        ' clears it.
        If contactedBusy Then Exit Sub
        contactedBusy = True

        Try
            Dim cur_txt As String = Get_cbo_SelectedText(cbo_Contacted).Trim

            If cur_visit.Contacted = cur_txt Then Exit Sub
            cur_visit.Contacted = cur_txt

            Me("Log") = True
            Set_Buttons()
        Catch ex As Exception
            rethrow = errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.Halt,
                              235481,
                              "Error specifying Contacted field.",
                              ex,
                              "No remedy is available.",
                              "VisitDtl:cbo_Contacted_SelectionChanged")
            If rethrow Then
                Throw
            End If
        Finally
            contactedBusy = False
        End Try
    End Sub

    Private Sub cbo_Teacher_GotFocus(ByVal sender As Object,
                                     ByVal e As System.Windows.RoutedEventArgs) _
            Handles cbo_Teacher.GotFocus
        DisplayInfo.Text = "Select the person who sent this student to the clinic."
    End Sub
    ''' <summary>
    ''' Stores who sent the student. This handler has no busy guard, and it logs only when uiTrace
    ''' is on.
    ''' </summary>
    Private Sub cbo_Teacher_SelectionChanged(ByVal sender As Object,
                                         ByVal e As System.Windows.Controls.SelectionChangedEventArgs) _
            Handles cbo_Teacher.SelectionChanged
        e.Handled = True
        Dim sender_txt As String = Get_cbo_SelectedText(cbo_Teacher).Trim

        ' Re-selecting the same sender, compared without regard to case, changes nothing and
        ' raises no flag.
        If cur_visit.SentFrom = sender_txt Then
            If uiTrace Then Logit.LogMulti("VisitDtl.cbo_Teacher_SelectionChanged: Teacher (" _
                                           & sender_txt & ") already selected.")
            Exit Sub
        End If

        cur_visit.SentFrom = sender_txt
        If uiTrace Then Logit.LogMulti("VisitDtl.cbo_Teacher_SelectionChanged: Teacher selected: " _
                                       & sender_txt)

        Me("Log") = True
        Set_Buttons()
    End Sub

    Private Sub cbo_BowelAmt_GotFocus(ByVal sender As Object,
                                      ByVal e As System.Windows.RoutedEventArgs) _
            Handles cbo_BowelAmt.GotFocus
        DisplayInfo.Text = "Select the amount of stool collected."
    End Sub

#End Region

#End Region

#End Region

End Class
