' Handles selection and focus events for the combo boxes on the student window, mostly for the
' procedures tab, plus TB induration and acanthosis degree entries. Each SelectionChanged handler
' follows the same order: mark the routed event handled, return during startup/shutdown or while
' prog_ctrl is set, read the selected text, compare it with the matching field of the current
' record, and only on a change write the field, call UpdProcsIfNew and set the "Procs" flag
' through the window's default indexer. cbo_Procedure_SelectionChanged sets prog_ctrl itself while
' it rebuilds the auxiliary controls, so the selection changes it causes are ignored by the other
' handlers. GotFocus handlers only put a hint in DisplayInfo. Option Compare Text makes the = and
' <> string tests in this file case-insensitive, matching the explicit ignore-case String.Compare
' calls.
Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports NAV4_DBAcc
Imports DorvaLor
Imports RenneFen.ProjStuf

Partial Public Class StudentInfo
    Inherits System.Windows.Window

#Region " Globals "
#End Region

#Region " Procedures Data "


#Region " Control Procs "

    ''' <summary>
    ''' Shared handler for the five numbered procedure combos. The sender is mapped to its index (0
    ''' to 4), and the current procedure number decides which TextFld that index writes to, so the
    ''' same combo index feeds different fields for different procedures. Upd_ProcsDisplay is always
    ''' called before the field is overwritten, and the combo is then reselected to the item
    ''' matching the new text.
    ''' </summary>
    Private Sub cbo_ProcCbo_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles _
cbo_ProcCbo_0.SelectionChanged,
cbo_ProcCbo_1.SelectionChanged,
cbo_ProcCbo_2.SelectionChanged,
cbo_ProcCbo_3.SelectionChanged,
cbo_ProcCbo_4.SelectionChanged

        ' SelectionChanged is a bubbling routed event, so marking it handled keeps parent
        ' selectors such as the tab control from reacting to it.
        e.Handled = True
        If StartUp_Shutdown Then Exit Sub
        ' prog_ctrl is set while code fills or clears these controls, so programmatic selections
        ' never reach the record.
        If prog_ctrl Then Exit Sub
        If Not StudentSelected() Then Exit Sub

        Dim cbo_ctrl As ComboBox = Nothing
        ' Yields -1 when the sender cannot be resolved, and otherwise fills cbo_ctrl with the
        ' combo box that raised the event.
        Dim ControlNum As Integer = Share_Rpts.ResolveControlIndex(sender, cbo_ctrl)
        If ControlNum = -1 Then Exit Sub
        If cbo_ctrl.IsReadOnly Then Exit Sub

        Dim new_sel As String = CntrlHelpers.Get_cbo_SelectedText(cbo_ctrl)
        Dim new_val As String
        Dim result As Integer

        Dim cur_Proc As Procedure = Get_CurrentProcedure()
        Dim ProcNum As Integer = Get_ProcNum()

        ' Procedure numbers 2, 6, 8, 13, 18, 19, 21 and 24, and any number not listed, leave
        ' without touching the record or the flag. A listed case whose ControlNum matches no
        ' branch falls through to the update and the flag at the end.
        Select Case ProcNum
            Case 2, 6, 8, 13, 18, 19, 21, 24
                Exit Sub
            Case 1
                '    [0]Notes,[1]Med,[2]Temp(C),[3]Temp(F),[4]Site
                If ControlNum = 0 Then
                    ' Ignore-case compare returns 0 when the text matches, and the handler then
                    ' leaves without marking anything changed.
                    result = String.Compare(new_sel, cur_Proc.TextFld2, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld2 = new_sel
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                ElseIf ControlNum = 3 Then
                    result = String.Compare(new_sel, cur_Proc.TextFld5, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld5 = new_sel
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                End If
            Case 3
                '    [0]Med,[1]Dosage_1,[2]Dosage_2,[3]Time,[4]Comments
                If ControlNum = 0 Then
                    result = String.Compare(new_sel, cur_Proc.TextFld2, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld2 = new_sel
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                ElseIf ControlNum = 1 Then
                    ' Builds the stored value from the amount textbox plus the unit chosen here,
                    ' e.g. "5" and "mg" give "5 mg"; with an empty textbox the outer Trim leaves
                    ' just "mg".
                    new_val = (txt_ProcTxt_1.Text.Trim & " " & new_sel).Trim
                    result = String.Compare(new_val, cur_Proc.TextFld3, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld3 = new_val
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                ElseIf ControlNum = 2 Then
                    new_val = (txt_ProcTxt_2.Text.Trim & " " & new_sel).Trim
                    result = String.Compare(new_val, cur_Proc.TextFld4, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld4 = new_val
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                ElseIf ControlNum = 3 Then
                    result = String.Compare(new_sel, cur_Proc.TextFld5, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld5 = new_sel
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                ElseIf ControlNum = 4 Then
                    ' Same amount-plus-unit joining as above, using the third textbox and
                    ' TextFld6.
                    new_val = (txt_ProcTxt_3.Text.Trim & " " & new_sel).Trim
                    result = String.Compare(new_val, cur_Proc.TextFld6, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld6 = new_val
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                End If
            Case 4
                '    [0]Freq Notes,[1]Freq
                result = String.Compare(new_sel, cur_Proc.TextFld2, True)
                If result = 0 Then Exit Sub
                Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                cur_Proc.TextFld2 = new_sel
                cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
            Case 5
                '    [0]Notes,[1]Med,[2]Temp(C),[3]Temp(F),[4]Site
                If ControlNum = 0 Then
                    result = String.Compare(new_sel, cur_Proc.TextFld2, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld2 = new_sel
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                ElseIf ControlNum = 3 Then
                    result = String.Compare(new_sel, cur_Proc.TextFld5, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld5 = new_sel
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                End If
            Case 7
                '[0] Supplies Needed,[1] Pt. Preparation,[2] Steps,[3] Post Intubation
                If ControlNum = 0 Then
                    result = String.Compare(new_sel, cur_Proc.TextFld2, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld2 = new_sel
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                ElseIf ControlNum = 3 Then
                    result = String.Compare(new_sel, cur_Proc.TextFld5, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld5 = new_sel
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                End If
            Case 9
                '    [0]Adv_Instructions,[1]Ordered_By
                result = String.Compare(new_sel, cur_Proc.TextFld1, True)
                If result = 0 Then Exit Sub
                Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                cur_Proc.TextFld1 = new_sel
                cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
            Case 10
                '    [0]Primary_Performer,[1]Backup_Performer, [2]Time
                result = String.Compare(new_sel, cur_Proc.TextFld6, True)
                If result = 0 Then Exit Sub
                Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                cur_Proc.TextFld6 = new_sel
                cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
            Case 11
                '    [0]Perform_Freq(Write-In/Universal_Precautions) [1]Notes
                '    [2]Read_DNR, [3]Ordered_By,[4]Temp(C),[5]Temp(F),[6]Site
                If ControlNum = 0 Then
                    result = String.Compare(new_sel, cur_Proc.TextFld2, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld2 = new_sel
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                ElseIf ControlNum = 3 Then
                    result = String.Compare(new_sel, cur_Proc.TextFld5, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld5 = new_sel
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                End If
            Case 12
                '    [0]Med,[1]Dosage_1,[2]Dosage_2,[3]Time,[4]Comments
                If ControlNum = 0 Then
                    result = String.Compare(new_sel, cur_Proc.TextFld2, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld2 = new_sel
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                ElseIf ControlNum = 3 Then
                    result = String.Compare(new_sel, cur_Proc.TextFld5, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld5 = new_sel
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                End If
            Case 14
                '    [0]Med,[1]Dosage_1,[2]Dosage_2,[3]Time,[4]Comments
                result = String.Compare(new_sel, cur_Proc.TextFld1, True)
                If result = 0 Then Exit Sub
                Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                cur_Proc.TextFld1 = new_sel
                cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
            Case 15
                '    [0]Med,[1]Dosage_1,[2]Dosage_2,[3]Time,[4]Comments
                If ControlNum = 0 Then
                    result = String.Compare(new_sel, cur_Proc.TextFld1, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld1 = new_sel
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                ElseIf ControlNum = 2 Then
                    ' For procedure 15 the second-dosage combo is stored as chosen, with no
                    ' textbox amount prefixed.
                    result = String.Compare(new_sel, cur_Proc.TextFld3, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld3 = new_sel
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                ElseIf ControlNum = 3 Then
                    result = String.Compare(new_sel, cur_Proc.TextFld5, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld5 = new_sel
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                End If
            Case 16
                '    [0]Notes,[1]Med,[2]Temp(C),[3]Temp(F),[4]Site,[5]Other
                If ControlNum = 0 Then
                    result = String.Compare(new_sel, cur_Proc.TextFld2, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld2 = new_sel
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                ElseIf ControlNum = 3 Then
                    result = String.Compare(new_sel, cur_Proc.TextFld5, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld5 = new_sel
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                End If
            Case 17
                '    [0]Notes,[1]Med,[2]Temp(C),[3]Temp(F),[4]Site
                If ControlNum = 0 Then
                    result = String.Compare(new_sel, cur_Proc.TextFld2, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld2 = new_sel
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                ElseIf ControlNum = 3 Then
                    result = String.Compare(new_sel, cur_Proc.TextFld5, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld5 = new_sel
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                End If
            Case 20
                '    [0]Dosage_1,  [1]Time,
                If ControlNum = 0 Then
                    ' Procedure 20 maps combo 0 to TextFld3 and combo 3 to TextFld4, unlike the
                    ' other cases that send combo 3 to TextFld5.
                    result = String.Compare(new_sel, cur_Proc.TextFld3, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld3 = new_sel
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                ElseIf ControlNum = 3 Then
                    result = String.Compare(new_sel, cur_Proc.TextFld4, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld4 = new_sel
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                End If
            Case 22
                '    Ketones Urine/Blood
                result = String.Compare(new_sel, cur_Proc.TextFld2, True)
                If result = 0 Then Exit Sub
                Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                cur_Proc.TextFld2 = new_sel
                cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                ' Any change of source clears TextFld3, even when the new text is neither choice
                ' handled below and the list is left as it was.
                cur_Proc.TextFld3 = ""

                Dim src As Short
                ' Picks the INI list matching the chosen source and reloads lst_ProcLst from it.
                If new_sel.ToUpper = "URINE" Then
                    src = INILists.GetSource("Ketone_Urine")
                    CntrlHelpers.lst_Load_from_INI(src, lst_ProcLst, "Ketone_Urine", False)
                ElseIf new_sel.ToUpper = "BLOOD" Then
                    src = INILists.GetSource("Ketone_Blood")
                    CntrlHelpers.lst_Load_from_INI(src, lst_ProcLst, "Ketone_Blood", False)
                End If
            Case 23
                '    [0]Textonly,[1]Dosage_1,[2]
                '[3]Time, [4]Comments
                If ControlNum = 3 Then
                    result = String.Compare(new_sel, cur_Proc.TextFld5, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld5 = new_sel
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                ElseIf ControlNum = 4 Then
                    ' Procedure 23 joins the third textbox with this selection in the same way as
                    ' procedure 3 does for TextFld6.
                    new_val = (txt_ProcTxt_3.Text.Trim & " " & new_sel).Trim
                    result = String.Compare(new_val, cur_Proc.TextFld6, True)
                    If result = 0 Then Exit Sub
                    Me.Upd_ProcsDisplay(cur_Proc, ProjStuf.NA_Globals.NursesInitials)
                    cur_Proc.TextFld6 = new_val
                    cbo_ctrl.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ctrl, new_sel)
                End If
            Case Else
                Exit Sub
        End Select

        ' Reached only after a field was written, or after a listed case whose ControlNum matched
        ' no branch.
        UpdProcsIfNew(cur_Proc)
        Me("Procs") = True
    End Sub

    ''' <summary>
    ''' Hides the "required" overlay so the combo itself is usable while it has focus.
    ''' </summary>
    Private Sub cbo_Procedure_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles _
        cbo_Procedure.GotFocus
        txt_Procedure.Visibility = Visibility.Collapsed
        DisplayInfo.Text = "Select the type of procedure that you want to enter or view."
    End Sub

    ''' <summary>
    ''' When focus leaves with nothing past the first entry chosen (index 0 or -1), an editable
    ''' combo is covered by a same-width textbox painted with brush_Required as a cue.
    ''' </summary>
    Private Sub cbo_Procedure_LostKeyboardFocus(ByVal sender As System.Object,
        ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles cbo_Procedure.LostKeyboardFocus
        If cbo_Procedure.SelectedIndex >= 1 Then Exit Sub
        If cbo_Procedure.IsReadOnly Then Exit Sub   'No need to RETAIN control on screen if it is ReadOnly
        '---Otherwise RETAIN Control on screen to help Cue User as to which Controls need his/her attention.
        txt_Procedure.Width = cbo_Procedure.Width
        txt_Procedure.Background = brush_Required
        txt_Procedure.Visibility = Visibility.Visible
    End Sub

    ''' <summary>
    ''' Switches the current procedure row to the newly chosen procedure type: resets its fields,
    ''' rebuilds the auxiliary controls, assigns a new sequence number and copies the type and
    ''' number onto the selected list row and every detail row. The tab is wrapped in
    ''' BeginInit/EndInit to batch layout changes, and Finally always ends the init and clears
    ''' prog_ctrl, including on the early Exit Sub.
    ''' </summary>
    Private Sub cbo_Procedure_SelectionChanged(ByVal eventSender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_Procedure.SelectionChanged
        e.Handled = True
        If StartUp_Shutdown Then Exit Sub
        If prog_ctrl Then Exit Sub
        ' -1 occurs when the selection is cleared, for example by code, and there is nothing to
        ' apply.
        If cbo_Procedure.SelectedIndex = -1 Then Exit Sub

        Try
            Me.tab_SI_Procedures.BeginInit()
            Dim ProcNum As Integer

            Dim Proc2Add As Procedure = Get_CurrentProcedure()
            ProcNum = Get_ProcNum()
            If ProcNum < 0 Then Exit Sub
            '----Common Code for Multi-Form Procedures selection.
            prog_ctrl = True
            Clear_AuxProcCntrls()


            With Proc2Add
                ' All flag and text fields are blanked because their meaning depends on the
                ' procedure type that was just chosen.
                .BoolFld1 = False : .BoolFld2 = False : .BoolFld3 = False
                .TextFld1 = "" : .TextFld2 = "" : .TextFld3 = "" : .TextFld4 = "" : .TextFld5 = "" : .TextFld6 = "" : .TextFld7 = ""
                '11.20.2018  if BG or BS procedure and no prev. notes, provide default text.
                '-If BG is the incident reason on the Incident programs, the initial Incident screen will have a similar default text.
                Dim NewProcedureText As String
                ' Procedure 10 gets a blood-glucose instruction template only when no notes exist,
                ' so existing notes are never replaced.
                If ProcNum = 10 AndAlso .Notes.Trim.Length = 0 Then
                    NewProcedureText = "If BG less than _____ mg/dL, give 15 grams carbohydrate."
                    NewProcedureText &= CRLF & "Re-check BG in 10-15 minutes; If BG less than _____ mg/dL, repeat treatment."
                    NewProcedureText &= CRLF & "When BG greater than _____ mg/dL, may resume normal activities."
                    .Notes = NewProcedureText
                End If
            End With
            ' Runs after the record is reset so the controls it configures start from empty
            ' fields.
            Set_AuxProcCntrls(ProcNum)

            '----Finish Setting Up availalbe data for Procedure
            With Proc2Add
                ' Numbers each entry per procedure type: if the latest existing entry of this type
                ' has sequence 3, the new one gets 4.
                .Seq_No = cur_stud.Procs.MostRecentSeq_No(CType(ProcNum, Short)) + 1
                .Proc_No = CType(ProcNum, Short)
                ' -1 means no row is selected in the list, and then only the record itself carries
                ' the new numbers.
                Dim Proc2Chg As Integer = lv_ProcsList.SelectedIndex
                If Proc2Chg > -1 Then
                    disp_Procs.Item(Proc2Chg).Proc_No = .Proc_No
                    disp_Procs.Item(Proc2Chg).Seq_No = .Seq_No
                    ' Every detail row is restamped so the details stay keyed to the same
                    ' procedure number and sequence as their parent row.
                    For i = 0 To disp_ProcDtls.Count - 1
                        With disp_ProcDtls.Item(i)
                            .Proc_No = Proc2Add.Proc_No
                            .Seq_No = Proc2Add.Seq_No
                        End With
                    Next
                End If
            End With
            ' Refreshes the selected list row after its numbers were changed above.
            Upd_ProcslvRow()    'Each Item gets a Seq_No as it is defined later.
            Me("Procs") = True
            Fill_Proc_Data()
            cmd_ProcChg.Visibility = Visibility.Collapsed
            Set_Access_Procs(True)
            SafeNativeMethods.Do_Events()
        Catch ex As Exception
            ' Errors are only logged here; nothing is rethrown, and Finally still restores the tab
            ' and prog_ctrl.
            ProjStuf.Logit.LogMulti("StudentInfo.cbo_Procedure_SelectionChanged: Error - " & ex.Message)
        Finally
            Me.tab_SI_Procedures.EndInit()
            prog_ctrl = False
        End Try
    End Sub

    Private Sub cbo_ProcLocn_GotFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cbo_ProcLocn.GotFocus
        DisplayInfo.Text = "Select the location where this procedure will be administered."
    End Sub

    ''' <summary>
    ''' Stores the chosen location on the current procedure. Choosing "Other" reveals a textbox
    ''' whose trimmed text becomes the stored value, e.g. a blank textbox stores "Other" and writes
    ''' it back into the box; any other choice hides and clears the textbox.
    ''' </summary>
    Private Sub cbo_ProcLocn_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_ProcLocn.SelectionChanged
        e.Handled = True
        If StartUp_Shutdown Then Exit Sub
        If prog_ctrl Then Exit Sub
        If cbo_ProcLocn.IsReadOnly Then Exit Sub

        Dim new_sel As String = CntrlHelpers.Get_cbo_SelectedText(cbo_ProcLocn)
        If String.Compare("Other", new_sel, True) = 0 Then
            txt_ProcLocn.Visibility = Visibility.Visible
            ' The read-only test above has already returned, so this always leaves the textbox
            ' editable.
            txt_ProcLocn.IsReadOnly = cbo_ProcLocn.IsReadOnly
            new_sel = txt_ProcLocn.Text.Trim
            If new_sel.Length = 0 Then
                new_sel = "Other"
                txt_ProcLocn.Text = new_sel
            End If
        Else
            txt_ProcLocn.Visibility = Visibility.Collapsed
            txt_ProcLocn.Text = ""
        End If
        If StudentSelected() Then
            Dim cur_Proc As New Procedure
            cur_Proc = Get_CurrentProcedure()
            ' With Option Compare Text this test ignores case, so changing only the letter case of
            ' a location does not update the record.
            If cur_Proc.Location <> new_sel Then
                cur_Proc.Location = new_sel
                UpdProcsIfNew(cur_Proc)
                Me("Procs") = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' Index 1 is the primary performer combo; any other resolved index gets the backup text.
    ''' </summary>
    Private Sub cbo_ProcPerformer_GotFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles _
        cbo_ProcPerformer_1.GotFocus,
        cbo_ProcPerformer_2.GotFocus
        Dim cbo_ctrl As ComboBox = Nothing
        Dim ControlNum As Integer = Share_Rpts.ResolveControlIndex(sender, cbo_ctrl)
        If ControlNum = -1 Then Exit Sub
        If ControlNum = 1 Then
            DisplayInfo.Text = "Select the person who will be the primary administrator of this procedure."
        Else
            DisplayInfo.Text = "Select the person who will be the backup administrator of this procedure."
        End If
    End Sub

    ''' <summary>
    ''' Stores the chosen primary or backup performer on the current procedure. The selected text is
    ''' first reduced by GenTools.GetLeadingText with "-" as the delimiter, and that reduced text is
    ''' both compared and stored.
    ''' </summary>
    Private Sub cbo_ProcPerformer_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles _
        cbo_ProcPerformer_1.SelectionChanged,
        cbo_ProcPerformer_2.SelectionChanged
        e.Handled = True
        If StartUp_Shutdown Then Exit Sub
        If prog_ctrl Then Exit Sub

        Dim cbo_ctrl As ComboBox = Nothing
        Dim ControlNum As Integer = Share_Rpts.ResolveControlIndex(sender, cbo_ctrl)
        If ControlNum = -1 Then Exit Sub
        If cbo_ctrl.IsReadOnly Then Exit Sub

        Dim new_sel As String = CntrlHelpers.Get_cbo_SelectedText(cbo_ctrl)
        Dim cur_Proc As New Procedure
        cur_Proc = Get_CurrentProcedure()

        ' Comparison is made on the reduced text, so two list entries that reduce to the same text
        ' count as no change.
        new_sel = GenTools.GetLeadingText(new_sel, "-"c)
        If ControlNum = 1 Then
            If cur_Proc.Primary_Performer = new_sel Then Exit Sub
            SafeNativeMethods.Do_Events()
            cur_Proc.Primary_Performer = new_sel
        Else
            If cur_Proc.Backup_Performer = new_sel Then Exit Sub
            SafeNativeMethods.Do_Events()
            cur_Proc.Backup_Performer = new_sel
        End If
        UpdProcsIfNew(cur_Proc)
        Me("Procs") = True
    End Sub

    Private Sub cbo_ProcSelfCare_GotFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cbo_ProcSelfCare.GotFocus
        DisplayInfo.Text = "Select the item that indicates this student's ability to perform the procedure alone."
    End Sub

    ''' <summary>
    ''' Stores the self-care choice on the current procedure when it differs from the value already
    ''' held.
    ''' </summary>
    Private Sub cbo_ProcSelfCare_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_ProcSelfCare.SelectionChanged
        e.Handled = True
        If StartUp_Shutdown Then Exit Sub
        If prog_ctrl Then Exit Sub

        Dim new_sel As String = CntrlHelpers.Get_cbo_SelectedText(cbo_ProcSelfCare)
        Dim cur_Proc As New Procedure
        cur_Proc = Get_CurrentProcedure()
        If cur_Proc.SelfCare <> new_sel Then
            SafeNativeMethods.Do_Events()
            cur_Proc.SelfCare = new_sel
            UpdProcsIfNew(cur_Proc)
            Me("Procs") = True
        End If
    End Sub

    Private Sub cbo_ProcSupplies_GotFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cbo_ProcSupplies.GotFocus
        DisplayInfo.Text = "Select the location of the supplies needed for this procedure."
    End Sub

    ''' <summary>
    ''' Stores the supplies location, with the same "Other" textbox behaviour as the procedure
    ''' location: a blank textbox stores "Other" and writes it back, and any other choice hides and
    ''' clears the textbox.
    ''' </summary>
    Private Sub cbo_ProcSupplies_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_ProcSupplies.SelectionChanged
        e.Handled = True
        If StartUp_Shutdown Then Exit Sub
        If prog_ctrl Then Exit Sub
        If cbo_ProcLocn.IsReadOnly Then Exit Sub

        Dim new_sel As String = CntrlHelpers.Get_cbo_SelectedText(cbo_ProcSupplies)
        If String.Compare("Other", new_sel, True) = 0 Then
            txt_ProcSupplies.Visibility = Visibility.Visible
            txt_ProcSupplies.IsReadOnly = cbo_ProcSupplies.IsReadOnly
            ' The trimmed textbox text, not the "Other" list item, is what gets compared and
            ' stored.
            new_sel = txt_ProcSupplies.Text.Trim
            If new_sel.Length = 0 Then
                new_sel = "Other"
                txt_ProcSupplies.Text = new_sel
            End If
        Else
            txt_ProcSupplies.Visibility = Visibility.Collapsed
            txt_ProcSupplies.Text = ""
        End If
        If StudentSelected() Then
            Dim cur_Proc As New Procedure
            cur_Proc = Get_CurrentProcedure()
            If cur_Proc.Supplies_Location <> new_sel Then
                cur_Proc.Supplies_Location = new_sel
                UpdProcsIfNew(cur_Proc)
                Me("Procs") = True
            End If
        End If
    End Sub

    Private Sub cbo_ShowProcs_GotFocus(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cbo_ShowProcs.GotFocus
        DisplayInfo.Text = "Selection determines which Procedures are displayed in main procedures list."
    End Sub

    ''' <summary>
    ''' Refills the procedures list, filtered to the current procedure's Proc_No when Get_ProcIndex
    ''' finds one and unfiltered when it returns -1.
    ''' </summary>
    Private Sub cbo_ShowProcs_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_ShowProcs.SelectionChanged
        e.Handled = True
        If StartUp_Shutdown Then Exit Sub
        If prog_ctrl Then Exit Sub

        Dim ProcIndex As Integer = Get_ProcIndex()
        If ProcIndex > -1 Then
            Fill_Procslv(cur_stud.Procs(ProcIndex).Proc_No)
        Else
            Fill_Procslv()
        End If

        ' The change button is shown only when the refilled list has rows and OK2ChangeProcs
        ' allows changes.
        If lv_ProcsList.Items.Count > 0 AndAlso OK2ChangeProcs() Then
            cmd_ProcChg.Visibility = Visibility.Visible
        Else
            cmd_ProcChg.Visibility = Visibility.Collapsed
        End If
    End Sub

#End Region

    '11.21.2017 Change TB Induration from Record Screening to Record Treatment
    Private Sub cbo_TBInduration_GotFocus(ByVal eventSender As Object, ByVal eventArgs As RoutedEventArgs) Handles _
        cbo_TBInduration.GotFocus
        DisplayInfo.Text = "Select the TB Induration that you want to record."
    End Sub

    ''' <summary>
    ''' Records the chosen TB induration as the result of the student's TB immunization entry
    ''' identified by the combo's Tag, creating and adding that entry when the lookup finds none.
    ''' </summary>
    Private Sub cbo_TBInduration_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_TBInduration.SelectionChanged
        e.Handled = True
        If StartUp_Shutdown Then Exit Sub
        If prog_ctrl Then Exit Sub
        If cbo_TBInduration.IsReadOnly Then Exit Sub

        Dim new_sel As String = CntrlHelpers.Get_cbo_SelectedText(cbo_TBInduration)
        Dim TreatNo As Short
        ' Prefixing "0" lets an empty Tag convert to 0 instead of failing: "" becomes "0" (0), and
        ' "3" becomes "03" (3).
        Dim Immun_No As Short = CType("0" & cbo_TBInduration.Tag.ToString, Short) 'Formerly : ChkHpv.TB_Induration
        Dim index As Integer = GetImmIndex(Acc_DB.ImmTypes.TB, Immun_No)
        Dim cur_Immun2Chg As Immunization
        ' An index outside the list, including -1, is treated as no existing entry, so a new TB
        ' immunization for this student is created and added.
        If index < 0 OrElse index >= cur_stud.Immunz.Count Then
            cur_Immun2Chg = New Immunization
            cur_Immun2Chg.Student_Key = (cur_stud.Student_Key)
            cur_Immun2Chg.Immuniz_Code = Acc_DB.ImmTypes.TB
            '11.27.2016 TB Induration was moved to ScreeningRules to capture TB Asmt. Series_Nos were affecting it.
            cur_stud.Immunz.Add(cur_Immun2Chg)
        Else
            cur_Immun2Chg = cur_stud.Immunz.Item(index)
        End If
        ' The no-change exit happens after a new entry may already have been added to the list
        ' above.
        If cur_Immun2Chg.Imm_Result = new_sel Then Exit Sub 'No Change
        cur_Immun2Chg.Imm_Result = new_sel
        Try
            If cur_Immun2Chg.Treatment_No < 1 Then cur_Immun2Chg.Treatment_No = TreatNo
            Me("Immunz") = True
            ' Recomputes the series maximum for TB after the result changed.
            Det_MaxInSeries(Acc_DB.ImmTypes.TB)
        Catch ex As Exception
            ' The error handler decides whether the exception is rethrown after it is displayed
            ' and logged.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.DisplayLog, 235360,
                "Error processing TB Induraton selection.", ex,
            "No remedy is available.", "StudentInfo:cbo_TBInduration_SelectedIndexChanged")
            If rethrow Then Throw
        End Try
    End Sub

#End Region

    Private Sub cbo_AcanthDegree_GotKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles cbo_AcanthDegree.GotKeyboardFocus
        ' Focus events bubble as well, so marking it handled keeps parent elements from replacing
        ' this hint.
        e.Handled = True
        DisplayInfo.Text = "Indicate the degree of disease progression."
    End Sub

    ''' <summary>
    ''' Stores the acanthosis degree as the value of the current screening and, when the screening
    ''' reports an abnormal value, sets its result to "Fail" unless the result is "N/A".
    ''' </summary>
    Private Sub cbo_AcanthDegree_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_AcanthDegree.SelectionChanged
        e.Handled = True
        If StartUp_Shutdown Then Exit Sub
        If prog_ctrl Then Exit Sub
        If Not StudentSelected() Then Exit Sub

        Dim cur_scrn As Screening = Get_CurrentScreening()
        ' Any other screening type is left alone, because this combo only applies to acanthosis.
        If cur_scrn.Screening_Type <> "Acanthosis" Then
            e.Handled = True
            Exit Sub
        End If
        ' A screening without a positive student key is not written.
        If cur_scrn.Student_Key < 1 Then Exit Sub
        Dim new_sel As String = CntrlHelpers.Get_cbo_SelectedText(cbo_AcanthDegree)
        If cur_scrn.Screening_Value = new_sel Then Exit Sub
        cur_scrn.Screening_Value = new_sel
        ' Is_Abnormal is tested after the new value is stored, so it judges the newly chosen
        ' degree; a result of "N/A" is kept as it is.
        If cur_scrn.Is_Abnormal() > 0 AndAlso cur_scrn.Result <> "N/A" Then
            cur_scrn.Result = "Fail"
            chk_ScrnRes_Fail.IsChecked = True
        End If
        ' Adds the screening to the student if it is new, sets the "Screenz" flag, then refreshes
        ' the history grid so it shows the changed value.
        Me.Add_Scrn_If_New()
        Me("Screenz") = True
        Me.Update_ScreeningHistoryGrid()
    End Sub

#Region "Scratch Books"

    ''' <summary>
    ''' Marks the focus event handled so parent elements do not replace this hint about the device
    ''' type.
    ''' </summary>
    Private Sub cbo_AutoScrnDev_GotKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles cbo_AutoScrnDev.GotKeyboardFocus
        e.Handled = True
        DisplayInfo.Text = "Indicate which automated screening device type was used."
    End Sub

#End Region

End Class
