' Handles the StudentInfo window's list-selection, checkbox and focus events for IHPs, custom
' flags, contacts, alerts, medications, procedures, exemptions and acanthosis and corneal-reflex
' screenings. Most Checked/Unchecked pairs pass the new state to a shared _Changed method. That
' method fetches the current record, returns early when the field already holds the value, writes
' it, and flags a category through the window's default indexer (Me("Medz") and the like).
' prog_ctrl and StartUp_Shutdown let programmatic updates bypass several handlers, and
' b_chkCustomYN and b_chkCornealReflex guard against re-entry. Option Compare Text makes every
' string comparison here case-insensitive, including the control-name and "Acanthosis"/"Fail"
' tests.
Option Compare Text
#Region " Imports, etc "
Imports System.Collections.Generic
Imports System.Data.SqlClient
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Threading
Imports NAV4_DBAcc
Imports NAV4_DBAcc.ProjStuf
Imports DorvaLor.Share_Rpts
#End Region

Partial Public Class StudentInfo
    Inherits Window

#Region " IHP Stuff "
    ''' <summary>
    ''' Shows the IHP chosen in the list. When the selection or student has changed, ChkIHP(True)
    ''' must approve leaving the previous IHP, or the previous selection is restored. It then builds
    ''' the detail rows for the selected IHP name, binds them to dg_IHPs and fills the IHP display
    ''' with either the matching student record or a blank IHP.
    ''' </summary>
    Private Sub lv_IHPsList_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles lv_IHPsList.SelectionChanged
        ' VB Static locals persist between calls for this window instance. They hold the last
        ' accepted selection, and starting at -1 means the first selection always runs ChkIHP.
        Static prev_ndx As Integer = -1
        Static prev_STKey As Integer = -1

        Dim dlg As IHP
        Dim ndx As Integer = -1

    ' IHP List select changed:
    '   Must do a bunch of IHP chores.
        e.Handled = True
        ' Ignores selection changes made during startup/shutdown or by code that sets prog_ctrl.
        If (StartUp_Shutdown) OrElse prog_ctrl Then Return
        If (lv_IHPsList.SelectedIndex = -1) Then Return

        ' Need to clear and enable all IHP controls, and display the IHP record in the 
        '   IHP_Window based on the name of the item selected:
        ndx = lv_IHPsList.SelectedIndex
        ' Example: with prev_ndx 2, reselecting item 2 for the same student skips the check, but
        ' index 2 for a different Student_Key runs it again.
        If (ndx <> prev_ndx) OrElse (prev_STKey <> cur_stud.Student_Key) Then
            If (Not ChkIHP(True)) Then
                ' Restoring SelectedIndex re-raises this handler with the old index. When the
                ' student is unchanged, that call skips ChkIHP and redisplays the previous IHP.
                SafeNativeMethods.Do_Events()
                ' The bounds test keeps an out-of-range index from being assigned if the list has
                ' shrunk since the last accepted selection.
                If (prev_ndx > -1) AndAlso (prev_ndx < lv_IHPsList.Items.Count) Then lv_IHPsList.SelectedIndex = prev_ndx
                Return
            End If
            ' The remembered selection is updated only after ChkIHP approves, so a rejected change
            ' can always be rolled back to the last approved item.
            prev_ndx = ndx
            prev_STKey = cur_stud.Student_Key
        End If

        ' An index outside disp_IHPs falls to the Else branch, which binds an empty detail list
        ' and shows a blank IHP.
        If (ndx > -1) AndAlso (ndx < disp_IHPs.Count) Then
            ' The detail list is built from the student's IHPz collection and the selected item's
            ' IHP_Name; an empty result means a new blank IHP is shown.
            disp_IHPDtls = New dispIHPDtls(cur_stud.IHPz, disp_IHPs(ndx).IHP_Name)
            If (disp_IHPDtls.Count = 0) Then
                dlg = New IHP()

            Else
            'OK, there IS something there... find the index of the IHP who's name 
            '   matches what was selected.        
                ndx = disp_IHPDtls(0).FindSourceIndex(cur_stud.IHPz)
                ' ndx now holds an index into cur_stud.IHPz rather than a list index. prev_ndx was
                ' stored before this reuse, so the selection history is unaffected.
                If (ndx = -1) Then
                    dlg = New IHP()
                Else
            ' MAKE SURE THAT THIS ITEM IS CHECKED:
                    disp_IHPDtls(0).IsSelected = True
                    ' dlg references the student's own IHP record, so Fill_IHP shows that record
                    ' and not a fresh blank copy.
                    dlg = cur_stud.IHPz(ndx)
                End If
            End If

        Else
            disp_IHPDtls = New dispIHPDtls()
            dlg = New IHP()
        End If
        dg_IHPs.ItemsSource = disp_IHPDtls
        ' The change button is only made visible here, never hidden; it also stays hidden while
        ' prog_ctrl is set.
        If (OK2ChangeIHPs()) Then
            If (Not prog_ctrl) Then cmd_IHPChg.Visibility = Visibility.Visible
        End If
        Fill_IHP(dlg)
    End Sub

#End Region

#Region " Other Student Tab Controls "
    ''' <summary>
    ''' Writes one of the four CustomYN flags on the current student (index 1–4 maps to
    ''' CustomYN_1–4) and flags "Student" as changed. Any other index matches no Case but still
    ''' flags the student.
    ''' </summary>
    Private Sub chk_CustomYN_Changed(isChkd As Boolean, index As Integer)

        ' Re-entry guard: a nested call made while an update is in progress returns at once.
        If (b_chkCustomYN) Then Return
        Try
            b_chkCustomYN = True
            Select Case index
            Case 1
                ' A Return inside the Try still runs Finally, so the guard and cursor are reset
                ' even when nothing changed and no change is flagged.
                If (cur_stud.CustomYN_1 = isChkd) Then Return
                cur_stud.CustomYN_1 = isChkd

            Case 2
                If (cur_stud.CustomYN_2 = isChkd) Then Return
                cur_stud.CustomYN_2 = isChkd

            Case 3
                If (cur_stud.CustomYN_3 = isChkd) Then Return
                cur_stud.CustomYN_3 = isChkd

            Case 4
                If (cur_stud.CustomYN_4 = isChkd) Then Return
                cur_stud.CustomYN_4 = isChkd

            Case Else
            End Select

            Me("Student") = True

        Catch ex As Exception
            ' errhdlr.HandleError reports the failure, and its return value decides whether the
            ' exception is rethrown to the caller.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Debug, 235364,
             "Error updating an custom Yes/No field (" & index.ToString & ").", ex,
             "No remedy is available.", "StudentInfo:chk_CustomYN_Changed")
            If (rethrow) Then Throw
        Finally
            ' Runs on every exit path, including the early Returns, so b_chkCustomYN can never be
            ' left set.
            Me.Cursor = Cursors.Arrow
            b_chkCustomYN = False
        End Try

    End Sub
    ''' <summary>
    ''' Maps the sender to its 1–4 index through ResolveControlIndex. Disabled boxes are ignored, so
    ''' state changes on an unused box never reach the student record.
    ''' </summary>
    Private Sub chk_CustomYN_Checked(sender As Object, e As RoutedEventArgs) Handles chk_CustomYN_1.Checked, chk_CustomYN_2.Checked, chk_CustomYN_3.Checked, chk_CustomYN_4.Checked
        Dim i As Integer
        Dim chk As CheckBox = Nothing

        ' Find out which checkbox was clicked:
        i = ResolveControlIndex(sender, chk)
        If i = -1 OrElse chk Is Nothing Then Return

        ' If the checkbox is disabled (not being currently used), then ignore this request.
        If (Not chk.IsEnabled) Then Return

        ' Update the current student:
        chk_CustomYN_Changed(True, i)

    End Sub
    Private Sub chk_CustomYN_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_CustomYN_1.Unchecked, chk_CustomYN_2.Unchecked, chk_CustomYN_3.Unchecked, chk_CustomYN_4.Unchecked
        Dim i As Integer
        Dim chk As CheckBox = Nothing

        ' Find out which checkbox was clicked:
        i = ResolveControlIndex(sender, chk)
        If i = -1 OrElse chk Is Nothing Then Return

        ' If the checkbox is disabled (not being currently used), then ignore this request.
        If (Not chk.IsEnabled) Then Return

        ' Update the current student:
        chk_CustomYN_Changed(False, i)

    End Sub
    ''' <summary>
    ''' Shows context help in DisplayInfo; the other GotFocus handlers below follow the same
    ''' pattern.
    ''' </summary>
    Private Sub chk_CustomYN_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles chk_CustomYN_1.GotFocus, chk_CustomYN_2.GotFocus, chk_CustomYN_3.GotFocus, chk_CustomYN_4.GotFocus
        DisplayInfo.Text = "Specify whether this item pertains (checked) or not to this student."
    End Sub

    ''' <summary>
    ''' Sets LivesWith on the current contact, which GetOrCreateContact creates if needed. It flags
    ''' both the "Contax" category and the contact's own Modified flag. Setting the box to the value
    ''' already stored changes nothing, thanks to the equality check.
    ''' </summary>
    Private Sub chk_LivesHere_Changed(isChkd As Boolean)
        Dim ct As ContLink = GetOrCreateContact()

        If (ct.ContactData.LivesWith = isChkd) Then Return

        ct.ContactData.LivesWith = isChkd
        Me("Contax") = True
        ct.ContactData.Modified = True

    End Sub
    Private Sub chk_LivesHere_Checked(sender As Object, e As RoutedEventArgs) Handles chk_LivesHere.Checked
        chk_LivesHere_Changed(True)
    End Sub
    Private Sub chk_LivesHere_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_LivesHere.Unchecked
        chk_LivesHere_Changed(False)
    End Sub
    Private Sub chk_LivesHere_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles chk_LivesHere.GotFocus
        DisplayInfo.Text = "Choose whether the student lives with this relative (checked) or not."
    End Sub

    ''' <summary>
    ''' bSameAddr starts False and is passed to Check_SameAddr together with the new checked state.
    ''' That method carries out the address copy or reversal.
    ''' </summary>
    Private Sub chk_SameAddr_Checked(sender As Object, e As RoutedEventArgs) Handles chk_SameAddr.Checked
        Dim bSameAddr As Boolean = False
        ' Set address fields to the other spouse's address:

        Check_SameAddr(bSameAddr, True)

    End Sub
    Private Sub chk_SameAddr_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_SameAddr.Unchecked
        Dim bSameAddr As Boolean = False

        Check_SameAddr(bSameAddr, False)

    End Sub
    Private Sub chk_SameAddr_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles chk_SameAddr.GotFocus
        DisplayInfo.Text = "Uses the other spouse's address, to ease data entry."
    End Sub

    ''' <summary>
    ''' Sets PE_Excused on the current general alert, creating and appending one when there is none.
    ''' It is skipped while prog_ctrl is set, so loading an alert into the form does not write back
    ''' to it.
    ''' </summary>
    Private Sub chk_PE_Excused_Changed(isChkd As Boolean)

        Dim alrt As AlertGeneral
        Dim i As Integer

        If prog_ctrl Then Return

        i = GetCurrentAlert2Index()
        ' An index at or past the end means no current alert. Example: with 3 alerts, index 3
        ' creates a new alert and appends it as item 3.
        If (i >= cur_stud.Alertz2.Count) Then
            alrt = Cre8NewAlert2()
            cur_stud.Alertz2.Add(alrt)
        Else
            alrt = cur_stud.Alertz2(i)
        End If

        ' Unchanged values return before "Alertz" is flagged, so re-checking a box never marks the
        ' alerts as modified.
        If alrt.PE_Excused = isChkd Then Return
        alrt.PE_Excused = isChkd
        Me("Alertz") = True

    End Sub
    Private Sub chk_PE_Excused_Checked(sender As Object, e As RoutedEventArgs) Handles chk_PE_Excused.Checked
        chk_PE_Excused_Changed(True)
    End Sub
    Private Sub chk_PE_Excused_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles chk_PE_Excused.GotFocus
        DisplayInfo.Text = "Specify whether the student is excused from PE for this condition."
    End Sub
    Private Sub chk_PE_Excused_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_PE_Excused.Unchecked
        chk_PE_Excused_Changed(False)
    End Sub

    ''' <summary>
    ''' Saves the show-all choice to user settings first, then redisplays the notes for whichever
    ''' category option is selected. When no option button is checked, it falls back to "Alerts".
    ''' </summary>
    Private Sub chk_ShowAllAA2s_Changed(isChkd As Boolean)

        My.Settings.ShowAllAlerts = isChkd
        If (opt_AA2_Alert.IsChecked.GetValueOrDefault) Then
            AA2_Checked("Alerts")
        ElseIf (opt_AA2_Allergy.IsChecked.GetValueOrDefault) Then
            AA2_Checked("Allergies")
        ElseIf (opt_AA2_HH.IsChecked.GetValueOrDefault) Then
            AA2_Checked("Health History")
        ElseIf (opt_AA2_Comments.IsChecked.GetValueOrDefault) Then
            AA2_Checked("Comments")
        Else
            AA2_Checked("Alerts")
        End If

    End Sub
    Private Sub chk_ShowAllAA2s_Checked(sender As Object, e As RoutedEventArgs) Handles chk_ShowAllAA2s.Checked
        chk_ShowAllAA2s_Changed(True)

    End Sub
    Private Sub chk_ShowAllAA2s_GotFocus(sender As Object, e As RoutedEventArgs) Handles chk_ShowAllAA2s.GotFocus
        DisplayInfo.Text = "Specify whether you want all of the types of notes to be displayed at once."
    End Sub
    Private Sub chk_ShowAllAA2s_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_ShowAllAA2s.Unchecked
        chk_ShowAllAA2s_Changed(False)

    End Sub

#Region " Med Checkboxes "
    ''' <summary>
    ''' Index 0 sets the physician-signature flag on the current medication, and any other index
    ''' sets the parent-signature flag. "Medz" is flagged only when the value actually changes.
    ''' </summary>
    Private Sub chk_Phys_Sig_Changed(isChkd As Boolean, index As Integer)

        Dim med As MedGeneral

        med = Get_CurrentMedication()

        If (index = 0) Then
            If (med.Phys_Sig = isChkd) Then Return
            med.Phys_Sig = isChkd
        Else
            If (med.Parent_Sig = isChkd) Then Return
            med.Parent_Sig = isChkd
        End If
        med = Nothing
        Me("Medz") = True

    End Sub
    ''' <summary>
    ''' ResolveControlIndex gives 0 for chk_Phys_Sig_0 and 1 for chk_Phys_Sig_1, which
    ''' chk_Phys_Sig_Changed maps to the physician and parent fields.
    ''' </summary>
    Private Sub chk_Phys_Sig_Checked(sender As Object, e As RoutedEventArgs) Handles chk_Phys_Sig_0.Checked, chk_Phys_Sig_1.Checked
        Dim i As Integer
        Dim chk As CheckBox = Nothing

        ' Find out which checkbox was clicked:
        i = ResolveControlIndex(sender, chk)
        If (i = -1) OrElse (chk Is Nothing) Then Return

        ' Update the current student:
        chk_Phys_Sig_Changed(True, i)

    End Sub
    Private Sub chk_Phys_Sig_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_Phys_Sig_0.Unchecked, chk_Phys_Sig_1.Unchecked
        Dim i As Integer
        Dim chk As CheckBox = Nothing

        ' Find out which checkbox was clicked:
        i = ResolveControlIndex(sender, chk)
        If (i = -1) OrElse (chk Is Nothing) Then Return

        ' Update the current student:
        chk_Phys_Sig_Changed(False, i)

    End Sub
    ''' <summary>
    ''' The help text follows the same index split as chk_Phys_Sig_Changed: 0 is physician, anything
    ''' else is parent.
    ''' </summary>
    Private Sub chk_Phys_Sig_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles chk_Phys_Sig_0.GotFocus, chk_Phys_Sig_1.GotFocus
        Dim chk As CheckBox = Nothing

        Dim i As Integer = ResolveControlIndex(eventSender, chk)
        If (i = -1) Then Return
        If i = 0 Then
            DisplayInfo.Text = "Check here if the physician’s signature is on file for this medication."
        Else
            DisplayInfo.Text = "Check here if the parent’s or guardian’s signature is on file for this medication."
        End If

    End Sub

    ''' <summary>
    ''' Same pattern as the signature boxes, applied to the SHARS_Reimb flag of the current
    ''' medication.
    ''' </summary>
    Private Sub chk_SHARS_Med_Changed(isChkd As Boolean)
        Dim med As MedGeneral

        med = Get_CurrentMedication()

        If (med.SHARS_Reimb = isChkd) Then Return
        med.SHARS_Reimb = isChkd
        med = Nothing
        Me("Medz") = True
    End Sub
    Private Sub chk_SHARS_Med_Checked(sender As Object, e As RoutedEventArgs) Handles chk_SHARS_Med.Checked
        chk_SHARS_Med_Changed(True)
    End Sub
    Private Sub chk_SHARS_Med_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_SHARS_Med.Unchecked
        chk_SHARS_Med_Changed(False)
    End Sub
    Private Sub chk_SHARS_Med_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles chk_SHARS_Med.GotFocus
        DisplayInfo.Text = "Check here if this medication is SHARS reimbursable."
    End Sub

    ''' <summary>
    ''' Same pattern, applied to the Student_Take_Home flag of the current medication.
    ''' </summary>
    Private Sub chk_Student_Take_Home_Changed(isChkd As Boolean)
        Dim med As MedGeneral

        med = Get_CurrentMedication()

        If (med.Student_Take_Home = isChkd) Then Return
        med.Student_Take_Home = isChkd
        med = Nothing
        Me("Medz") = True
    End Sub
    Private Sub chk_Student_Take_Home_Checked(sender As Object, e As RoutedEventArgs) Handles chk_Student_Take_Home.Checked
        chk_Student_Take_Home_Changed(True)
    End Sub
    Private Sub chk_Student_Take_Home_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_Student_Take_Home.Unchecked
        chk_Student_Take_Home_Changed(False)
    End Sub
    Private Sub chk_Student_Take_Home_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles chk_Student_Take_Home.GotFocus
        DisplayInfo.Text = "Check here if the student has parental permission to transport this medication."
    End Sub

#End Region

#Region " Proc checkboxes "
    ' The specifics of this procedure:
    Private Sub chk_Procchk_Changed(isChkd As Boolean, index As Integer)
        ' Maps index 0–2 to BoolFld1–BoolFld3 of the current procedure. It then calls
        ' UpdProcsIfNew so a new procedure gets stored, and flags "Procs". An index outside 0–2
        ' writes no field but still runs those last two steps.
        Dim proc As Procedure

        proc = Get_CurrentProcedure()

        Select Case index
            Case 0
                If (proc.BoolFld1 = isChkd) Then Return
                ' Upd_ProcsDisplay runs with the nurse's initials before the field is written, so
                ' it sees the procedure's previous value.
                Upd_ProcsDisplay(proc, NA_Globals.NursesInitials)
                proc.BoolFld1 = isChkd
                ' The box normally already has this state, so no event fires. If it did, the
                ' re-raised handler would find the field already equal and return.
                chk_Procchk_0.IsChecked = isChkd
            Case 1
                If (proc.BoolFld2 = isChkd) Then Return
                Upd_ProcsDisplay(proc, NA_Globals.NursesInitials)
                proc.BoolFld2 = isChkd
                chk_Procchk_1.IsChecked = isChkd
            Case 2
                If (proc.BoolFld3 = isChkd) Then Return
                Upd_ProcsDisplay(proc, NA_Globals.NursesInitials)
                proc.BoolFld3 = isChkd
                chk_Procchk_2.IsChecked = isChkd
            Case Else
        End Select
        UpdProcsIfNew(proc)
        Me("Procs") = True

    End Sub
    ''' <summary>
    ''' Skipped while code drives the controls or when no student is selected, so filling the
    ''' procedure form doesn't write back into it.
    ''' </summary>
    Private Sub chk_Procchk_Checked(sender As Object, e As RoutedEventArgs) Handles chk_Procchk_0.Checked, chk_Procchk_1.Checked, chk_Procchk_2.Checked
        Dim i As Integer
        Dim chk As CheckBox = Nothing

        If prog_ctrl OrElse (Not StudentSelected()) Then Return

        ' Find out which checkbox was clicked:
        i = ResolveControlIndex(sender, chk)
        If i = -1 OrElse chk Is Nothing Then Return

        ' If the checkbox is disabled (not being currently used), then ignore this request.
        If (Not chk.IsEnabled) Then Return

        ' Update the current student:
        chk_Procchk_Changed(True, i)

    End Sub
    Private Sub chk_Procchk_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_Procchk_0.Unchecked, chk_Procchk_1.Unchecked, chk_Procchk_2.Unchecked
        Dim i As Integer
        Dim chk As CheckBox = Nothing

        If prog_ctrl OrElse (Not StudentSelected()) Then Return

        ' Find out which checkbox was clicked:
        i = ResolveControlIndex(sender, chk)
        If i = -1 OrElse chk Is Nothing Then Return

        ' If the checkbox is disabled (not being currently used), then ignore this request.
        If (Not chk.IsEnabled) Then Return

        ' Update the current student:
        chk_Procchk_Changed(False, i)

    End Sub
    ''' <summary>
    ''' Help text depends on the procedure number from Get_ProcNum. For numbers 1, 9, 15 and 20 it
    ''' also depends on which of the three boxes has focus. Numbers without a Case leave DisplayInfo
    ''' unchanged.
    ''' </summary>
    Private Sub chk_Procchk_GotFocus(sender As Object, e As RoutedEventArgs) Handles chk_Procchk_0.GotFocus, chk_Procchk_1.GotFocus, chk_Procchk_2.GotFocus
        Dim chk As CheckBox = Nothing

        Dim iProcNum = Get_ProcNum()
        Select Case iProcNum
            Case 1
                ' For procedure 1, index 0 is saline, 1 is oxygen, and 2 (or higher) is tube
                ' reinsertion.
                Dim i = ResolveControlIndex(sender, chk)
                If (i = -1) Then Return

                If (i = 0) Then
                    DisplayInfo.Text = "Check here if there will be Saline installation for this procedure."
                ElseIf (i = 1) Then
                    DisplayInfo.Text = "Check here if there will be supplemental oxygen during suctioning for this procedure."
                Else
                    DisplayInfo.Text = "Check here if it is OK to reinsert tube for this procedure."
                End If

            Case 3
                DisplayInfo.Text = "Check here if it is OK to reinsert tube for this procedure."

            Case 5
                DisplayInfo.Text = "Check here if the oxygen will be humidified for this procedure."

            Case 7
                DisplayInfo.Text = "Check here if you need to record output for this procedure."

            Case 9
                Dim i = ResolveControlIndex(sender, chk)
                If (i = -1) Then Return

                If (i = 0) Then
                    DisplayInfo.Text = "Check here when giving the snack is optional for this procedure."
                Else
                    DisplayInfo.Text = "Check here if you should check the insulin coverage/correction for this procedure."
                End If

            Case 10
                DisplayInfo.Text = "Check here if you should check the insulin coverage/correction for this procedure."

            Case 15
                Dim i = ResolveControlIndex(sender, chk)
                If (i = -1) Then Return

                If (i = 0) Then
                    DisplayInfo.Text = "Check here if vagus nerve stimulation is recommended for this procedure."
                Else
                    DisplayInfo.Text = "Check here if emergency medication administration is recommended for this procedure."
                End If

            Case 20
                Dim i = ResolveControlIndex(sender, chk)
                If (i = -1) Then Return

                If (i = 0) Then
                    DisplayInfo.Text = "Check here if this procedure is to be done in the morning."
                Else
                    DisplayInfo.Text = "Check here if this procedure is to be done before any activity or PE."
                End If

            Case 22
                DisplayInfo.Text = "Check here if you should always check ketones under these conditions."

            Case Else

        End Select

    End Sub

    ' The check-all-procedures checkboxes:
    Private Sub chk_ProcChkAll_Changed(isChkd As Boolean, index As Integer)
        ' Index 0–3 maps to Parent_PermOnFile, Med_OrdersOnFile, Latex_Allergy and SHARS_Reimb on
        ' the current procedure. The Procedure created by New is replaced at once by
        ' Get_CurrentProcedure's result.
        Dim proc As New Procedure

        proc = Get_CurrentProcedure()
        Select Case index
            Case 0
                If (proc.Parent_PermOnFile = isChkd) Then Return
                proc.Parent_PermOnFile = isChkd
            Case 1
                If (proc.Med_OrdersOnFile = isChkd) Then Return
                proc.Med_OrdersOnFile = isChkd
            Case 2
                If (proc.Latex_Allergy = isChkd) Then Return
                proc.Latex_Allergy = isChkd
            Case 3
                If (proc.SHARS_Reimb = isChkd) Then Return
                proc.SHARS_Reimb = isChkd
            Case Else
        End Select
        UpdProcsIfNew(proc)
        Me("Procs") = True

    End Sub
    ''' <summary>
    ''' The Handles clause wires exactly these four boxes, so each sender name matches one Case and
    ''' selects its field index.
    ''' </summary>
    Private Sub chk_ProcChkAll_Checked(sender As Object, e As RoutedEventArgs) Handles chk_ProcParentPerm.Checked, chk_ProcMedOrders.Checked, chk_LatexAllergy.Checked, chk_SHARS_Proc.Checked
        Dim chk_ndx As Integer

        Select Case DirectCast(sender, CheckBox).Name
            Case "chk_ProcParentPerm" : chk_ndx = 0
            Case "chk_ProcMedOrders" : chk_ndx = 1
            Case "chk_LatexAllergy" : chk_ndx = 2
            Case "chk_SHARS_Proc" : chk_ndx = 3
        End Select
        chk_ProcChkAll_Changed(True, chk_ndx)

    End Sub
    Private Sub chk_ProcChkAll_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_ProcParentPerm.Unchecked, chk_ProcMedOrders.Unchecked, chk_LatexAllergy.Unchecked, chk_SHARS_Proc.Unchecked
        Dim chk_ndx As Integer

        Select Case DirectCast(sender, CheckBox).Name
            Case "chk_ProcParentPerm" : chk_ndx = 0
            Case "chk_ProcMedOrders" : chk_ndx = 1
            Case "chk_LatexAllergy" : chk_ndx = 2
            Case "chk_SHARS_Proc" : chk_ndx = 3
        End Select
        chk_ProcChkAll_Changed(False, chk_ndx)

    End Sub
    Private Sub chk_ProcChkAll_GotFocus(sender As Object, e As RoutedEventArgs) Handles chk_ProcParentPerm.GotFocus, chk_ProcMedOrders.GotFocus, chk_LatexAllergy.GotFocus, chk_SHARS_Proc.GotFocus
        Select Case DirectCast(sender, CheckBox).Name
            Case "chk_ProcParentPerm" : DisplayInfo.Text = "Check here if the parent’s or guardian’s permission has been granted to perform this procedure."
            Case "chk_ProcMedOrders" : DisplayInfo.Text = "Check here if the doctor’s medical orders are on file for this procedure."
            Case "chk_LatexAllergy" : DisplayInfo.Text = "Check here if the student has an allergy to Latex."
            Case "chk_SHARS_Proc" : DisplayInfo.Text = "Check here if this procedure is SHARS reimbursable."
        End Select

    End Sub
#End Region

#Region " Student Exemptions "
    ''' <summary>
    ''' The exemption display choice is saved only to user settings and does not touch the student
    ''' record.
    ''' </summary>
    Private Sub chk_Exempts_Checked(sender As Object, e As RoutedEventArgs) Handles chk_Exempts.Checked
        My.Settings.StudentInfo_chk_Exempts = True
    End Sub
    Private Sub chk_Exempts_GotFocus(sender As Object, e As RoutedEventArgs) Handles chk_Exempts.GotFocus
        DisplayInfo.Text = "Put a check mark in this box to display Next Due & Exemption data."
    End Sub
    Private Sub chk_Exempts_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_Exempts.Unchecked
        My.Settings.StudentInfo_chk_Exempts = False
    End Sub
#End Region

#Region " Acanthosis "
    ''' <summary>
    ''' Records whether Acanthosis Nigricans is present on the current screening. It applies only to
    ''' an Acanthosis screening that belongs to a student (Student_Key ≥ 1). "Present" shows the
    ''' degree controls, checks Fail and unchecks disposition 0; "absent" hides them, checks Pass
    ''' and checks disposition 0. Screening_Value becomes "Present" or "".
    ''' </summary>
    Private Sub chk_AN_present_Changed(isChkd As Boolean)
        ' AN is present:
        Dim scrn As Screening
        Dim s1 = ""

        If StartUp_Shutdown OrElse prog_ctrl Then Return
        scrn = Get_CurrentScreening()
        If scrn.Screening_Type <> "Acanthosis" OrElse scrn.Student_Key < 1 Then Return

        If isChkd Then
            ' For acanthosis, be sure to show the Degree combo and lbl, and also set the Screening_Value to "Present":
            lbl_AcanthDegree.Visibility = Visibility.Visible
            cbo_AcanthDegree.Visibility = Visibility.Visible
            s1 = "Present"
        Else
            ' Hide the Degree lbl & combo, set Screening_Value to "" & clear the degree combo.
            lbl_AcanthDegree.Visibility = Visibility.Collapsed
            cbo_AcanthDegree.Visibility = Visibility.Collapsed
            s1 = ""
        End If
        ' The degree selection is cleared both ways, so a degree must be chosen again each time
        ' presence is turned on.
        cbo_AcanthDegree.SelectedIndex = -1
        Try
            ' prog_ctrl is raised so handlers that check it ignore the result and disposition
            ' boxes this method sets.
            prog_ctrl = True
            If (isChkd) Then
                chk_ScrnRes_Pass.IsChecked = False
                chk_ScrnRes_Fail.IsChecked = True
                chk_Disposition_0.IsChecked = False
            Else
                chk_ScrnRes_Fail.IsChecked = False
                chk_ScrnRes_Pass.IsChecked = True
                chk_Disposition_0.IsChecked = True
            End If

            ' A Return here still resets prog_ctrl in Finally, but it skips the add, grid refresh
            ' and "Screenz" flag after End Try.
            If (Not StudentSelected()) Then Return
            If (scrn.Screening_Value = s1) Then Return
            scrn.Screening_Value = s1
            ' An abnormal screening forces Result to "Fail" unless it is marked "N/A".
            If (scrn.Is_Abnormal > 0) Then
                If scrn.Result <> "N/A" Then
                    scrn.Result = "Fail"
                    chk_ScrnRes_Fail.IsChecked = True
                End If
            End If

        Catch ex As Exception
            ' Errors are only logged, and execution continues to the save steps below.
            Put2LogFile("StudentInfo.chk_AN_present_Changed: Error - " & ex.Message)
        Finally
            prog_ctrl = False
        End Try

        ' The screening is added if new before the grid is refreshed, so the refreshed grid can
        ' include it.
        Add_Scrn_If_New()
        Update_ScreeningHistoryGrid()
        Me("Screenz") = True

    End Sub
    Private Sub chk_AN_present_Checked(sender As Object, e As RoutedEventArgs) Handles chk_AN_present.Checked
        chk_AN_present_Changed(True)
    End Sub
    Private Sub chk_AN_present_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_AN_present.Unchecked
        chk_AN_present_Changed(False)
    End Sub
    ''' <summary>
    ''' Marking the event handled stops the focus event from routing further up the tree.
    ''' </summary>
    Private Sub chk_AN_present_GotKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles chk_AN_present.GotKeyboardFocus
        DisplayInfo.Text = "Indicate whether Acanthosis Nigricans is present (checked) or not."
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Switches the current Acanthosis screening's Screening_Measure between "Prior Treatment"
    ''' (checked) and "Visual" (unchecked). Checking also sets Result to "Fail" and checks the Fail
    ''' box, while unchecking leaves Result as it is. Unlike chk_AN_present_Changed, prog_ctrl is
    ''' not raised around the Fail box change.
    ''' </summary>
    Private Sub chk_AN_PriorTreatment_Changed(isChkd As Boolean)
        ' AN under treatment:
        Dim scrn As Screening
        Dim d1 As Integer

        If StartUp_Shutdown OrElse prog_ctrl Then Return
        scrn = Get_CurrentScreening()
        If scrn.Screening_Type <> "Acanthosis" OrElse scrn.Student_Key < 1 Then Return
        If Not StudentSelected() Then Return

        If (isChkd) Then
            ' For acanthosis, be sure to set the Screening_Measure to "Prior Treatment":
            If scrn.Screening_Measure = "Prior Treatment" Then Return
            scrn.Result = "Fail"
            chk_ScrnRes_Fail.IsChecked = True
            scrn.Screening_Measure = "Prior Treatment"
        Else
            ' Set Screening_Measure to "Visual";
            If scrn.Screening_Measure = "Visual" Then Return
            scrn.Screening_Measure = "Visual"
        End If

        ' Make sure the row in the screeningHistory grid gets updated & display the update:
        If disp_ScrnRecs.Count > 0 Then
            ' Copies the new measure into the first selected grid row so the history grid shows
            ' it; with no selected row (-1), the grid row is left alone.
            d1 = disp_ScrnRecs.FirstSelectedIndex()
            If d1 > -1 Then disp_ScrnRecs(d1).Screening_Measure = scrn.Screening_Measure
        End If
        Add_Scrn_If_New()
        Update_ScreeningHistoryGrid()
        Me("Screenz") = True

    End Sub
    Private Sub chk_AN_PriorTreatment_Checked(sender As Object, e As RoutedEventArgs) Handles chk_AN_PriorTreatment.Checked
        chk_AN_PriorTreatment_Changed(True)
    End Sub
    Private Sub chk_AN_PriorTreatment_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_AN_PriorTreatment.Unchecked
        chk_AN_PriorTreatment_Changed(False)
    End Sub
    Private Sub chk_AN_PriorTreatment_GotKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles chk_AN_PriorTreatment.GotKeyboardFocus
        DisplayInfo.Text = "Indicate whether Acanthosis Nigricans is under treatment (checked) or not."
        e.Handled = True
    End Sub
#Region " Corneal Reflex "
    ''' <summary>
    ''' Treats the Centered (index 1) and Not-centered (index 0) boxes as an either-or pair stored
    ''' in TestRes1. Centered maps to "Pass"/"Centered", Not centered to "Fail"/"Not centered", and
    ''' unchecking either clears both boxes and TestRes1. Only a "Fail" outcome touches the result
    ''' box: it checks Fail unless Result is already "Fail".
    ''' </summary>
    Private Sub chk_Corneal_Changed(isChkd As Boolean, index As Integer)
        ' Corneal Reflex stuff:
        Dim scrn As Screening
        Dim s1 As String
        Dim s2 As String = ""

        scrn = Get_CurrentScreening()

        ' Unchecking the partner box below raises its Unchecked handler, which calls back here.
        ' The guard makes that nested call return so it can't clear TestRes1. Example: with
        ' Centered on, checking Not centered unchecks Centered, the nested call exits here, and
        ' TestRes1 becomes "Not centered".
        If (b_chkCornealReflex) Then Return
        Try
            b_chkCornealReflex = True

            If (isChkd) Then
                If index = 1 Then
                    chk_Corneal_NotCentered.IsChecked = False
                    s1 = "Pass"
                    s2 = "Centered"
                Else
                    chk_Corneal_Centered.IsChecked = False
                    s1 = "Fail"
                    s2 = "Not centered"
                End If
            Else
                chk_Corneal_Centered.IsChecked = False
                chk_Corneal_NotCentered.IsChecked = False
                s1 = "N/A"
            End If

            ' An unchanged TestRes1 returns before anything is flagged; Finally still clears the
            ' guard.
            If scrn.TestRes1 = s2 Then Return
            scrn.TestRes1 = s2
            If scrn.Result <> "Fail" AndAlso s1 = "Fail" Then chk_ScrnRes_Fail.IsChecked = True

            Add_Scrn_If_New()
            Fill_ScreeningSpecific(scrn)
            Update_ScreeningHistoryGrid()
            Me("Screenz") = True

        Catch ex As Exception
            ' Errors are logged only when uiTrace is on and are otherwise swallowed.
            If uiTrace Then Logit.LogMulti("StudentInfo.chk_Corneal_Changed: Error - " & ex.Message)
        Finally
            b_chkCornealReflex = False
        End Try

    End Sub
    ''' <summary>
    ''' The sender name picks the index: chk_Corneal_Centered is 1 and the Not-centered box is 0,
    ''' matching chk_Corneal_Changed.
    ''' </summary>
    Private Sub chk_Corneal_Centered_Checked(sender As Object, e As RoutedEventArgs) Handles chk_Corneal_Centered.Checked, chk_Corneal_NotCentered.Checked
        ' Corneal Reflex is centered:
        If (StartUp_Shutdown) OrElse prog_ctrl OrElse (Not StudentSelected()) Then Return
        If DirectCast(sender, CheckBox).Name = "chk_Corneal_Centered" Then
            chk_Corneal_Changed(True, 1)
        Else
            chk_Corneal_Changed(True, 0)
        End If
    End Sub
    Private Sub chk_Corneal_Centered_GotKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles chk_Corneal_Centered.GotKeyboardFocus
        DisplayInfo.Text = "Specify whether the student passed (check) or failed (uncheck) this screening."
    End Sub
    Private Sub chk_Corneal_Centered_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_Corneal_Centered.Unchecked, chk_Corneal_NotCentered.Unchecked
        ' Corneal reflex was NOT centered:
        If (StartUp_Shutdown) OrElse prog_ctrl OrElse (Not StudentSelected()) Then Return
        If DirectCast(sender, CheckBox).Name = "chk_Corneal_Centered" Then
            chk_Corneal_Changed(False, 1)
        Else
            chk_Corneal_Changed(False, 0)
        End If
    End Sub

#End Region
#End Region
#End Region

End Class
