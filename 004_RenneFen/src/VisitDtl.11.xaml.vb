#Region " Option Statements "

Option Explicit On
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports NAV4_DBAcc
Imports RenneFen.ProjStuf
Imports DorvaLor.Share_Rpts

#End Region ' Option Statements

Partial Public Class VisitDtl
    Inherits System.Windows.Window

#Region " Module-Level Data Definitions "

    ' may be used to prevent unnecessary event processing

#End Region ' Module-Level Data Definitions

#Region " Overridden Window Event Procedures "

    Private Sub lv_Medication_GotFocus(ByVal sender As Object,
                                       ByVal e As System.Windows.RoutedEventArgs) _
                                           Handles lv_Medication.GotFocus

        Dim saveProgCtrl As Boolean

        ' avoid processing CheckChanged events in "program mode"
        If progctrl Then Exit Sub

        Try
            saveProgCtrl = prog_ctrl

            DisplayInfo.Text =
                "The list of medications available for this student; changed in the" &
                " 'Student Information' form."

            If lv_Medication.Items.Count > 0 _
               AndAlso lv_Medication.SelectedIndex = -1 Then
                prog_ctrl = False
                ' prog_ctrl is cleared on purpose so that selecting the first row runs
                ' lv_Medication_SelectionChanged and loads that medication. The caller's value is
                ' restored in the Finally.
                lv_Medication.SelectedIndex = 0
            Else
                ' otherwise, do nothing

            End If

        Catch exc As Exception
            ' for now, do nothing

        Finally
            prog_ctrl = saveProgCtrl

        End Try

    End Sub

    Private Sub lv_Medication_SelectionChanged(
            ByVal sender As Object,
            ByVal e As SelectionChangedEventArgs) _
            Handles lv_Medication.SelectionChanged
        Dim Med_Item As dispMedDose
        Dim Med As Integer

        ' The event is marked handled so it does not bubble to parent elements. This is done
        ' before the early exits.
        e.Handled = True
        If prog_ctrl Then Exit Sub
        ' Selection changes raised while StartUp_Shutdown is set are ignored.
        If StartUp_Shutdown Then Exit Sub

        ' -1 means no medication is selected. Otherwise the value indexes disp_MedDoses.
        Med = Get_Selected_Med_Proc(0)
        If Med <> -1 Then
            Med_Item = disp_MedDoses(Med)
            SelectMed(Med_Item)

        End If


    End Sub

    ''' <summary>
    ''' Runs when a procedure row's check box changes. Checking adds or reuses a Visit_Proc in
    ''' procs_lst; unchecking removes it, or on a revised visit blanks its times.
    ''' </summary>
    Private Sub lv_Procedure_CheckChgd(ByVal Item As dispProcDtl)

        Dim Proc_No As Integer
        Dim i As Integer
        Dim Seq_No As Integer
        Dim Rtn As MessageBoxResult
        Dim curstud_procs_indx As Integer      ' index to student report array
        Dim scratch As String
        Dim proclst_indx As Integer             ' index to procedures array
        Dim disp_indx As Integer               ' index to pending procedures array
        Dim Proc_Cur1 As Visit_Proc
        Static firstcall As Boolean

        ' avoid processing checkstate events while in "UI Update mode"
        If progctrl Then Exit Sub

        ' avoid processing checkstate events in "Program Mode"
        If prog_ctrl Then Exit Sub
        ' firstcall is Static, so it is shared by every call on this form. It is set inside the
        ' Try and always cleared in the Finally. Any Exit Sub between them leaves the guard
        ' released.
        If firstcall Then Exit Sub

        Try
            ' prevent re-entrancy of this function
            firstcall = True

            ' trap incomplete data, exit function if not a scheduled procedure
            If Item.Proc_No < 1 Then Exit Sub

            ' find indicated procedure in our array of procedures
            SafeNativeMethods.Do_Events()
            Proc_Cur1 = Set_CurProc(Item)
            Dim Proc_Cur2 As New Visit_Proc

            Proc_Cur1.Student_Key = vstr_key
            Proc_Cur1.Visit_No = visit_key
            Proc_Cur1.Revision_No = visit_revno
            ' The copy starts with zero times, so a newly added record has no times unless the
            ' defaults below fill them.
            Visit_Procs.Copy(Proc_Cur1, Proc_Cur2)
            Proc_Cur2.Proc_Start = 0 : Proc_Cur2.Proc_End = 0

            ' isolate procedure key id
            scratch = Item.Text
            scratch = scratch.Trim
            ' This index is used against cur_stud.Procs when checking the status below.
            curstud_procs_indx = Item.FindSourceIndex(cur_stud.Procs)

            '1. User unchecks a procedure:
            '   a. reset the display to indicate the unchecked state.
            '   b. delete the record from the array of selected procedures.
            If Item.IsChecked = False AndAlso procs_lst.Count > 0 Then
                ' On a revised visit the row is never removed from procs_lst. The box is set back
                ' to checked and, if confirmed, only the times, assistant and performer are
                ' blanked.
                If visit_revno > 0 Then
                    ' remove the procedure?
                    ' There are 2 possibilities:
                    ' a. it is an oversight that the student did not
                    '       receive a scheduled procedure
                    '           That normally should be handled as an 'incident'
                    '       or
                    ' b. This procedure is not appropriate/necessary and is
                    '       being removed from the student's record.
                    '
                    If Proc_Cur1.Proc_Start = 0 _
                       AndAlso Proc_Cur1.Proc_End = 0 Then
                        Rtn = MessageBoxResult.OK
                    Else
                        scratch =
                         "That procedure may not be removed from" & CRLF &
                         "the student's record in this manner." & CRLF & CRLF &
                         "To indicate that this procedure was not administered," & CRLF &
                         "the 'Start' and 'End' input areas will be blanked out." & CRLF & CRLF &
                         "To remove this procedure, press 'OK';" & CRLF &
                         "To cancel this operation, press 'Cancel'."
                        Rtn = MessageBox.Show(scratch,
                                              "Verify Procedure is to be Removed",
                                              MessageBoxButton.OKCancel,
                                              MessageBoxImage.Question,
                                              MessageBoxResult.Cancel)

                    End If

                    Try
                        ' progctrl is raised so that setting IsChecked back does not run this
                        ' routine again through the check handler.
                        progctrl = True
                        Item.IsChecked = True

                        If Rtn = MessageBoxResult.OK Then
                            Proc_Cur1.Proc_Start = 0 : Proc_Cur1.Proc_End = 0
                            Proc_Cur1.Assisted = "" : Proc_Cur1.Administer_By = ""
                            txt_ProcStart.Text = "" : txt_ProcEnd.Text = ""
                            cbo_ProcAssisted.SelectedIndex = -1
                            cbo_ProcPerformer.SelectedIndex = -1
                            Me("Proc") = True

                        End If

                    Catch ex As Exception
                        If uiTrace Then
                            Logit.LogMulti("VisitDtl.lv_Procedure_CheckChgd(5): Error - " &
                                           ex.Message)
                        End If

                    Finally
                        progctrl = False

                    End Try

                    ' Exit Sub inside the Try still runs the Finally below, so firstcall and
                    ' prog_ctrl are always reset. The re-sort and reselect steps are skipped.
                    Exit Sub

                End If

                ' mark this as a change
                Me("Proc") = True
                Set_Buttons()

                ' don't allow the user to change the information
                txt_ProcStart.IsReadOnly = True
                txt_ProcEnd.IsReadOnly = True
                CntrlHelpers.cbo_IsReadOnly(cbo_ProcPerformer, True)
                CntrlHelpers.cbo_IsReadOnly(cbo_ProcAssisted, True)
                txt_Proc_Notes.IsReadOnly = True

                Proc_No = Item.Proc_No

                ' search for the requested procedure among those previously "checked"
                ' and delete it
                For i = procs_lst.Count - 1 To 0 Step -1
                    If procs_lst.Item(i).Revision_No = visit_revno AndAlso
                        Proc_No = procs_lst(i).Proc_No AndAlso
                        Item.Seq_No = procs_lst(i).Seq_No Then
                        procs_lst.RemoveAt(i)
                        Exit For
                    End If
                Next i

                ' This is called while Proc_Cur1 still refers to the removed record, before it is
                ' replaced with a blank one.
                Set_ProcMeds(Proc_Cur1, True)

                ' mark everything as if they had just started
                Proc_Cur1 = New Visit_Proc

                Me("Proc") = True
                Set_Buttons()
                Set_ProcsAdmined(Proc_Cur1, False)
                Proc_Cur2 = Proc_Cur1

            Else
                '2. If the user is checking a procedure to be added to the list,
                '   1. try to place it in the list at the right spot, i.e. by start time.
                '   2. If they are both scheduled for the first timeslot, put the one
                '       that was checked in first.
                '
                ' This allows editing previously entered information?
                If cur_stud.Procs(curstud_procs_indx).Status < 2 Then
                    Try
                        progctrl = True
                        Item.IsChecked = False

                    Catch ex As Exception
                        If uiTrace Then
                            Logit.LogMulti("VisitDtl.lv_Procedure_ItemChecked(2): Error - " &
                                            ex.Message)
                        End If

                    Finally
                        progctrl = False

                    End Try

                    txt_ProcStart.IsReadOnly = True
                    txt_ProcEnd.IsReadOnly = True
                    CntrlHelpers.cbo_IsReadOnly(cbo_ProcPerformer, True)
                    CntrlHelpers.cbo_IsReadOnly(cbo_ProcAssisted, True)
                    txt_Proc_Notes.IsReadOnly = True

                    ' and exit this function
                    SelectProc(Item)
                    Exit Sub

                End If

                ' The procedure fields become editable exactly when the medication code combo is
                ' editable.
                txt_ProcStart.IsReadOnly = cbo_MedCode.IsReadOnly
                txt_ProcEnd.IsReadOnly = cbo_MedCode.IsReadOnly
                CntrlHelpers.cbo_IsReadOnly(cbo_ProcPerformer, cbo_MedCode.IsReadOnly)
                CntrlHelpers.cbo_IsReadOnly(cbo_ProcAssisted, cbo_MedCode.IsReadOnly)
                txt_Proc_Notes.IsReadOnly = cbo_MedCode.IsReadOnly

                ' if this is a scheduled procedure, check whether it was already administered
                ' and whether it may be administered on this day of the week
                Seq_No = Item.Seq_No  ' save sequence # in case we need it later
                Proc_No = Item.Proc_No  ' save procedure code in case we need it later
                ' Both checks below apply when the item has a time of day and no "PRN" in its
                ' frequency, or when the frequency has "PRN" together with "1X" or "X1". Matching
                ' ignores case. A frequency of just "PRN" skips both checks, so the item may be
                ' checked again on the same day.
                If (Item.Time_of_Day.Length > 0 _
                   AndAlso Not Item.Frequency.ToUpper.Contains("PRN")) _
                   OrElse (Item.Frequency.ToUpper.Contains("PRN") _
                   AndAlso (Item.Frequency.ToUpper.Contains("1X") _
                   OrElse Item.Frequency.ToUpper.Contains("X1"))) Then
                    ' item has previously been administered
                    Dim tmp_proc As Procedure
                    tmp_proc = New Procedure With {.Student_Key = Item.Student_Key, .Proc_No = Item.Proc_No, .Seq_No = Item.Seq_No}
                    ' A procedure already given on the visit date cannot be checked again. The box
                    ' is reverted and the item is only displayed.
                    If tmp_proc.hasBeenAdmined(cur_visit.Visit_Date) Then
                        If uiTrace Then Logit.LogMulti("VisitDtl:lv_Procedure_CheckChgd-Proc has already been administered on " & cur_visit.Visit_Date.ToString("M/d/yy") & ", don't allow processing")
                        SharedFns.ShowMsg("That procedure has already been administered on " & cur_visit.Visit_Date.ToString("M/d/yy") & ".",
                                "Previous Administration")
                        Try
                            progctrl = True
                            Item.IsChecked = False
                        Catch ex As Exception
                            If uiTrace Then
                                Logit.LogMulti("VisitDtl.lv_Procedure_CheckChgd(3): Error - " &
                                                ex.Message)
                            End If
                        Finally
                            progctrl = False
                        End Try

                        txt_ProcStart.IsReadOnly = True
                        txt_ProcEnd.IsReadOnly = True
                        SelectProc(Item)
                        Exit Sub

                    End If

                    Dim validDays As String = Generic.MedDays(Item.Frequency)


                    ' The day is compared as its number, 0 for Sunday through 6 for Saturday, so a
                    ' Wednesday visit passes only if validDays contains "3". The visit date is
                    ' used, not today.
                    If Not validDays.Contains(cur_visit.Visit_Date.DayOfWeek) Then
                        If uiTrace Then Logit.LogMulti("VisitDtl:lv_Procedure_CheckChgd-Procedure is not valid on this day of week, don't allow processing")
                        SharedFns.ShowMsg(
                            "That procedure may not be administered on this day of the week." & CRLF &
                            "It is set up as: " & Item.Frequency,
                                "Invalid Day of Week")


                        Try
                            progctrl = True
                            Item.IsChecked = False

                        Catch ex As Exception
                            If uiTrace Then
                                Logit.LogMulti("VisitDtl.lv_Procedure_CheckChgd(4): Error - " &
                                                ex.Message)
                            End If

                        Finally
                            progctrl = False

                        End Try

                        txt_ProcStart.IsReadOnly = True
                        txt_ProcEnd.IsReadOnly = True
                        SelectProc(Item)
                        Exit Sub

                    End If

                End If
                ' Look for the item in our list of selected items.
                proclst_indx = -1
                ' Only records of the current revision with the same procedure and sequence number
                ' count as a match.
                For i = 0 To procs_lst.Count - 1
                    If procs_lst.Item(i).Revision_No = visit_revno _
                       AndAlso procs_lst(i).Proc_No = Proc_No _
                       AndAlso procs_lst(i).Seq_No = Seq_No Then
                        proclst_indx = i
                        Exit For

                    End If

                Next i
                ' Visit_Proc type record previously located
                If proclst_indx > -1 Then
                    ' found the record, the object will be manipulated below.
                    Proc_Cur1 = procs_lst.Item(proclst_indx)
                    Proc_Cur2 = Proc_Cur1

                ' get information from a "pending" master file record.
                Else
                    Proc_Cur2.Proc_No = Proc_No

                    ' current record doesn't exist.  Get its information
                    ' from the current pending procedures assigned to this student
                    disp_indx = -1
                    For i = 0 To cur_stud.Procs.Count - 1
                        If cur_stud.Procs.Item(i).Proc_No = Proc_No _
                           AndAlso cur_stud.Procs.Item(i).Seq_No = Seq_No Then
                            disp_indx = i
                            Exit For
                        End If
                    Next i

                    ' has the procedure's schedule already ended?
                    Dim bln_already_done As Boolean
                    bln_already_done = False

                    If disp_indx > -1 Then
                        ' found the procedure in the pending list
                        ' seed it with info from the pending procedure list
                        Dim ptr As Procedure
                        ptr = cur_stud.Procs.Item(disp_indx)
                        ' The performer defaults from the pending procedure, and is left blank
                        ' when none matches.
                        Proc_Cur2.Administer_By = GenTools.ChooseNonBlank(ptr.Primary_Performer, NA_Globals.NursesInitials)
                        ' This compares against the visit date, not today. When the schedule has
                        ' ended, no default times are filled in below.
                        bln_already_done = ptr.ToDate < cur_visit.Visit_Date.Date
                        ptr = Nothing

                    Else
                        Proc_Cur2.Administer_By = ""
                    End If

                    ' Look for a valid time to insert as the time start,
                    '   between the child's time-in and time-out.
                    ' Otherwise, force the start and end times to be at the time_in
                    If Not bln_already_done AndAlso cur_visit.Time_In > 0 Then
                        If cur_visit.Time_Out > 0 Then
                            If cur_visit.Time_In < cur_visit.Time_Out Then
                                Proc_Cur2.Proc_Start =
                                    SharedFns.Add_Time(cur_visit.Time_In, 1)
                                ' This compares the raw values plus 1, while the times themselves
                                ' come from Add_Time. When time-in and time-out are one step
                                ' apart, the end equals the start.
                                If cur_visit.Time_In + 1 < cur_visit.Time_Out Then
                                    Proc_Cur2.Proc_End =
                                        SharedFns.Add_Time(cur_visit.Time_Out, -1)

                                Else
                                    Proc_Cur2.Proc_End = Proc_Cur2.Proc_Start

                                End If

                            Else
                                ' time out is in the same time slice as time in.
                                Proc_Cur2.Proc_Start = cur_visit.Time_In
                                Proc_Cur2.Proc_End = cur_visit.Time_In

                            End If

                        Else
                            ' With no time-out recorded, the end is six Add_Time steps after the
                            ' time-in.
                            Proc_Cur2.Proc_Start =
                                SharedFns.Add_Time(cur_visit.Time_In, 1)
                            Proc_Cur2.Proc_End =
                                SharedFns.Add_Time(cur_visit.Time_In, 6)

                        End If

                    End If

                    ' New records always end up at index 0, which the next assignment relies on to
                    ' pick up the entry just added.
                    If procs_lst.Count = 0 Then
                        procs_lst.Add(Proc_Cur2)

                    Else
                        ' insert it at the beginning of the list.
                        procs_lst.Insert(0, Proc_Cur2)

                    End If

                    ' set procedures array element to the entry just added
                    Proc_Cur1 = Nothing
                    ' Proc_Cur1 now refers to the list entry, so the Proc_No and Seq_No writes
                    ' below go to procs_lst.
                    Proc_Cur1 = procs_lst(0)
                    Me("Proc") = True

                    ' and display it on the screen (as current).
                    Set_Buttons()

                End If

                ' copy the procedure information into the record
                Proc_Cur1.Proc_No = Proc_No
                ' This applies to both a found record and a new one.
                Proc_Cur1.Seq_No = Seq_No
                Set_ProcMeds(Proc_Cur1, True)

                SelectProc(Item)

            End If

            ' put the checked items at the beginning of the list
            lv_Sort(lv_Procedure, "Put_Checks2Top")

            ' select the previously selected item
            For i = 0 To disp_ProcDtls.Count - 1
                If disp_ProcDtls(i).Equals(Item) Then
                    disp_ProcDtls(i).IsSelected = True
                    ' prog_ctrl is raised so that this selection does not run SelectProc through
                    ' lv_Procedure_SelectionChanged.
                    prog_ctrl = True
                    lv_Procedure.SelectedIndex = i
                    Exit For
                End If
            Next

        Catch exc As Exception
            ' errhdlr decides whether the exception is rethrown after it is logged.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogErrAct,
                235519, "Error selecting procedure.",
                exc, "No remedy is available.", "VisitDtl:lv_Procedure_ItemChecked")
            If rethrow Then Throw

        Finally
            ' prog_ctrl is forced to False here, not restored, even if a caller had set it.
            prog_ctrl = False
            firstcall = False

        End Try

    End Sub

    Private Sub lv_Procedure_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles lv_Procedure.GotFocus

        Dim hldprogctrl As Boolean = prog_ctrl
        Try
            DisplayInfo.Text = "The list of procedures available for this student; changed in the 'Student Information' form."

            ' really want to set focus first to first control, when forward tabbing on form
            prog_ctrl = True
            If lv_Procedure.Items.Count > 0 Then
                lv_Procedure.SelectedIndex = 0
            End If

        Catch ex As Exception

        Finally
            prog_ctrl = hldprogctrl
        End Try

    End Sub

    Private Sub lv_Procedure_SelectionChanged(
            ByVal sender As Object,
            ByVal e As SelectionChangedEventArgs) _
            Handles lv_Procedure.SelectionChanged
        Dim Proc As dispProcDtl
        Dim proc_indx As Integer

        e.Handled = True
        If prog_ctrl Then Exit Sub

        ' -1 means nothing is selected. The selected row is preferred; otherwise the index into
        ' disp_ProcDtls is used, and an index past its end exits.
        proc_indx = Get_Selected_Med_Proc(1)
        If proc_indx <> -1 Then
            If lv_Procedure.SelectedItems.Count > 0 Then
                Proc = lv_Procedure.SelectedItems(0)
            ElseIf proc_indx < disp_ProcDtls.Count Then
                Proc = disp_ProcDtls(proc_indx)
            Else
                Exit Sub
            End If

            SelectProc(Proc)

        End If

    End Sub

    Private Sub lv_PrivDoc_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles lv_PrivDoc_0.GotFocus, lv_PrivDoc_1.GotFocus

        Dim lv As ListView = Nothing
        Dim indx As Integer
        Dim hldprog_ctrl As Boolean

        indx = ResolveControlIndex(sender, lv)

        ' The caller's prog_ctrl is saved before the early exit and restored in the Finally.
        hldprog_ctrl = prog_ctrl
        If indx = -1 Then Exit Sub

        Try
            prog_ctrl = True

            If indx = 0 Then
                DisplayInfo.Text =
                    "Select who will be viewing this student's record."
                If lv_PrivDoc_0.Items.Count > 0 Then
                    lv_PrivDoc_0.SelectedIndex = 0
                End If
            Else
                DisplayInfo.Text =
                    "Select reason(s) why this student's record is being viewed."
                If lv_PrivDoc_1.Items.Count > 0 Then
                    lv_PrivDoc_1.SelectedIndex = 0
                End If
            End If

        Catch ex As Exception

        Finally
            prog_ctrl = hldprog_ctrl
        End Try

    End Sub

#End Region ' End Overridden Window Event Procedures

#Region " Checkbox Processing "

    ' avoid processing when batch setting checkboxes
    Private Sub chk_Bowel_Changed()
        ' prevent re-entrancy of this function
        Static Processing As Boolean

        ' avoid processing when batch setting checkboxes
        Dim bowelFlags As Integer
        If progctrl Then Exit Sub
        If Processing Then Exit Sub

        Try
            Processing = True
            ' evacuation data was changed.
            ' set the visit summary appropriately
            bowelFlags = 0
            ' Continent
            If Convert.ToBoolean(chk_Bowel_0.IsChecked) Then bowelFlags = 1
            ' Incontinent
            If Convert.ToBoolean(chk_Bowel_1.IsChecked) Then bowelFlags += 2
            ' Gas passed
            If Convert.ToBoolean(chk_Bowel_2.IsChecked) Then bowelFlags += 4
            Dim spcl As Visit_Spcl
            spcl = Get_Spcl("Bowel")
            ' If the value is unchanged, the routine exits without marking the visit dirty.
            ' Processing is still cleared in the Finally.
            If spcl.Measure_1 = bowelFlags Then Exit Sub

            spcl.Measure_1 = bowelFlags
            Me("Spcl") = True
            Set_Buttons()

            ' add it to the table
            Add_Spcl_If_Needed(spcl)

        Catch ex As Exception
            Put2LogFile("VisitDtl.chk_Bowel_Changed: Error - " & ex.Message)

        Finally
            Processing = False
        End Try

    End Sub

    Private Sub chk_Bowel_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) _
            Handles chk_Bowel_0.Checked, chk_Bowel_1.Checked, chk_Bowel_2.Checked

        Dim indx As CheckBox

        indx = CType(sender, CheckBox)

        ' Checking one of the first two boxes unchecks the other. That raises Unchecked, which
        ' records the final value first, so the call below normally finds no change. The gas box
        ' is independent.
        If indx.Name.EndsWith("chk_Bowel_0") Then
            If Convert.ToBoolean(chk_Bowel_1.IsChecked) Then
                chk_Bowel_1.IsChecked = False

            End If

        ElseIf indx.Name.EndsWith("chk_Bowel_1") Then
            If Convert.ToBoolean(chk_Bowel_0.IsChecked) Then
                chk_Bowel_0.IsChecked = False

            End If

        End If

        indx = Nothing

        chk_Bowel_Changed()

    End Sub

    Private Sub chk_Bowel_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles _
                                              chk_Bowel_0.GotFocus,
                                             chk_Bowel_1.GotFocus,
                                              chk_Bowel_2.GotFocus

        Dim index As Integer
        Dim chk As CheckBox = Nothing

        index = ResolveControlIndex(sender, chk)
        If index = -1 Then Exit Sub

        Select Case index
            ' The index comes from ResolveControlIndex, and -1 has already exited above.
            Case 0
                DisplayInfo.Text =
                    "Check this box to indicate that the student is continent."

            Case 1
                DisplayInfo.Text =
                    "Check this box to indicate that the student is incontinent."

            Case 2
                DisplayInfo.Text =
                    "Check this box to indicate that the student is passing gas."
        End Select

    End Sub

    Private Sub chk_Bowel_Unchecked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles chk_Bowel_0.Unchecked, chk_Bowel_1.Unchecked, chk_Bowel_2.Unchecked
        chk_Bowel_Changed()
    End Sub

    ' avoid processing checkstate events while in "UI Update mode"
    ' while in this subroutine, avoid processing itself recursively.
    Private Sub chk_OnGoing_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles chk_OnGoing.Click

        Static Processing As Boolean

        If progctrl Then Exit Sub
        If Processing Then Exit Sub

        Processing = True
        Try
            ' change the on-going state by incrementing
            Dim tristate As Integer
            ' Each click steps On_Going through 0, 1, 2 and back to 0; for example, 2 becomes 0.
            ' The Click event is used so that one click advances exactly one step.
            tristate = (cur_visit.On_Going + 1) Mod 3
            cur_visit.On_Going = CShort(tristate)
            Me("Log") = True
            Set_Buttons()

        Catch exc As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogErrAct,
                235391, "Error specifying an on-going condition.",
                exc, "No remedy is available.", "VisitDtl:chk_OnGoing_CheckstateChanged")
            If rethrow Then Throw

        Finally
            Processing = False

        End Try

    End Sub

    Private Sub chk_OnGoing_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles chk_OnGoing.GotFocus

        ' When vstr_typ is 2, this box is described as a follow-up marker rather than an
        ' unresolved condition.
        If vstr_typ = 2 Then
            DisplayInfo.Text = "Use this to indicate tasks that you need to follow up on"
        Else
            DisplayInfo.Text =
                "Check this box to indicate that the child's condition is not resolved."
        End If

    End Sub

    ' avoid processing when batch setting checkboxes
    Private Sub chk_Urine_Changed()
        ' prevent re-entrancy into function after it starts processing
        Static Processing As Boolean
        Dim urineFlags As Integer

        If progctrl Then Exit Sub
        If Processing Then Exit Sub

        Try
            Processing = True

            urineFlags = 0
            ' Voided Successfully is one
            If Convert.ToBoolean(chk_Urine_0.IsChecked) Then urineFlags = 1
            ' Catheterized is two
            If Convert.ToBoolean(chk_Urine_1.IsChecked) Then urineFlags += 2
            Dim spcl As Visit_Spcl
            spcl = Get_Spcl("Urinary")

            ' nothing changed?
            If spcl.Measure_1 = urineFlags Then Exit Sub

            ' yes, mark as changed the element
            spcl.Measure_1 = urineFlags
            Me("Spcl") = True
            Set_Buttons()
            Add_Spcl_If_Needed(spcl)

        Catch ex As Exception
            Put2LogFile("VisitDtl.chk_Urine_Changed: Error - " & ex.Message)

        Finally
            Processing = False
        End Try

    End Sub

    Private Sub chk_Urine_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) _
            Handles chk_Urine_0.Checked, chk_Urine_1.Checked

        Dim indx As CheckBox

        indx = CType(sender, CheckBox)

        ' Checking either box unchecks the other. The nested Unchecked event records the value
        ' before the call below.
        If indx.Name.EndsWith("chk_Urine_0") Then
            If Convert.ToBoolean(chk_Urine_1.IsChecked) Then
                chk_Urine_1.IsChecked = False

            End If

        ElseIf indx.Name.EndsWith("chk_Urine_1") Then
            If Convert.ToBoolean(chk_Urine_0.IsChecked) Then
                chk_Urine_0.IsChecked = False

            End If

        End If

        indx = Nothing
        chk_Urine_Changed()

    End Sub

    Private Sub chk_Urine_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles chk_Urine_0.GotFocus, chk_Urine_1.GotFocus
        Dim index As Integer
        Dim chk As CheckBox = Nothing

        index = ResolveControlIndex(sender, chk)
        If index = -1 Then Exit Sub

        Select Case index
            Case 0
                DisplayInfo.Text =
                    "Check this box to indicate that the student has voided successfully."
            Case 1
                DisplayInfo.Text =
                    "Check this box to indicate that the student was catheterized."

        End Select
    End Sub

    Private Sub chk_Urine_Unchecked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles chk_Urine_0.Unchecked, chk_Urine_1.Unchecked
        chk_Urine_Changed()
    End Sub

#End Region ' Checkbox Processing

#Region " Option Button Processing "

    Private Sub opt_Type_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles opt_Type_0.Checked, _
                    opt_Type_3.Checked, _
                    opt_Type_2.Checked, _
                    opt_Type_4.Checked, _
                    opt_Type_1.Checked
        Dim Indx As Integer
        Dim chkd As RadioButton

        Indx = -1
        chkd = Nothing
        Indx = ResolveControlIndex(sender, chkd)
        If Indx = -1 Then Exit Sub

        ' only process the checked state
        If Not chkd.IsChecked.GetValueOrDefault Then Exit Sub

        Try
            ' This runs before lastType is updated in the Finally, so it still sees the previously
            ' shown type.
            saveTypeConfig()

            ' clear the initial info directory, and
            ' set up the data to fill...
            prog_ctrl = True
            disp_AuxInfo.Clear()
            lv_Type.Background = Brushes.White

            ' Before we restore, fine-tune the width for particular view/window
            ' Set it based on the control selected (indx)
            Select Case Indx
                Case 0
                    lv_Type_Col0.Header = "Confid."
                    lv_Type_Col1.Header = "Description"
                    lv_Type_Col2.Header = ""
                    ' A width of 0 hides the third column for types that have no third field.
                    lv_Type_Col2.Width = 0D
                    ' The saved layout is applied after the default headers and widths, so saved
                    ' widths override them.
                    Generic.lv_Config_Set(lv_Type, gv_Type, "VisitDtl_lv_Type_0")

                    scrl_AlertsAllergies(vstr_key, False)

                    ' data present?  if so, set background of listview
                    ' to indicate and let the user select what is wanted.
                    If disp_AuxInfo.Count > 0 Then
                        lv_Type.Background = Brushes.Yellow
                    End If

                Case 1
                    lv_Type_Col0.Header = "Type"
                    lv_Type_Col1.Header = "Name"
                    lv_Type_Col2.Header = "Phone #"
                    lv_Type_Col2.Width = 100D
                    Generic.lv_Config_Set(lv_Type, gv_Type, "VisitDtl_lv_Type_1")
                    scrl_Contacts(vstr_key)

                Case 2
                    lv_Type_Col0.Header = "Vaccine"
                    lv_Type_Col1.Header = "Description"
                    lv_Type_Col2.Header = ""
                    lv_Type_Col2.Width = 0D
                    Generic.lv_Config_Set(lv_Type, gv_Type, "VisitDtl_lv_Type_2")
                    scrl_Immunz(vstr_key)

                Case 3
                    lv_Type_Col0.Header = "Date"
                    lv_Type_Col1.Header = "Type"
                    lv_Type_Col2.Header = "Notes"
                    lv_Type_Col2.Width = 100D
                    Generic.lv_Config_Set(lv_Type, gv_Type, "VisitDtl_lv_Type_3")
                    ' After the saved layout is applied, a Notes column narrower than 5 is widened
                    ' back to 100 so it cannot stay hidden.
                    If lv_Type_Col2.Width < 5 Then lv_Type_Col2.Width = 100D
                    scrl_Scrns(vstr_key)

                Case 4
                    lv_Type_Col0.Header = "Date"
                    lv_Type_Col1.Header = "Type"
                    lv_Type_Col2.Header = "Description"
                    lv_Type_Col2.Width = 100D
                    Generic.lv_Config_Set(lv_Type, gv_Type, "VisitDtl_lv_Type_4")
                    scrl_Visits(vstr_key)

            End Select

        Catch ex As Exception
            If uiTrace Then
                Logit.LogMulti("VisitDtl.opt_Type_Checked: Error(" & Indx.ToString & ") - " & ex.Message)
            End If

        Finally
            ' set data back to listview...
            lv_Type.ItemsSource = disp_AuxInfo
            lastType = Indx
            prog_ctrl = False
        End Try

    End Sub

#Region " Option Button GotFocus "

    Private Sub opt_Type_GotFocus(eventSender As Object, eventArgs As EventArgs) Handles opt_Type_0.GotFocus,
                                                                                     opt_Type_3.GotFocus,
                                                                                     opt_Type_2.GotFocus,
                                                                                     opt_Type_4.GotFocus,
                                                                                     opt_Type_1.GotFocus
        Dim Index As Integer
        Dim chk As RadioButton = Nothing

        Index = ResolveControlIndex(eventSender, chk)
        If Index = -1 Then Exit Sub

        Select Case Index
            Case 0
                DisplayInfo.Text =
                    "Displays a list of conditions of which you should be aware."
            Case 1
                DisplayInfo.Text =
                    "Displays a list of contacts for this student."
            Case 2
                DisplayInfo.Text =
                    "Displays a list of non-compliant immunizations for this student."
            Case 3
                DisplayInfo.Text =
                    "Displays a list of this year's screening referrals for this student."
            Case 4
                DisplayInfo.Text =
                    "Displays a list of recent visits to the clinic."
        End Select
    End Sub

#End Region ' Option Button GotFocus

#End Region ' Option Button Processing

End Class
