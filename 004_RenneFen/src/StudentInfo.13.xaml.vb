' Handles WPF events for the student info window: an IHP template radio button, handlers shared by
' several data grids, and the full editing flow of the alert-notes grid dg_AA2_Descrip. Grid
' events resolve the current cell to a display item and a column index through a LocationGet
' method. Validation and key handlers then work out the next row and column, and LocationSet moves
' focus there and loads the notes text box for that row. The shared prog_ctrl flag is saved, set
' and restored around selection and focus changes made by code, so other handlers can tell them
' apart from user actions; StartUp_Shutdown and static re-entry flags also make handlers exit
' early. Option Compare Text makes every string comparison here case-insensitive, including the
' grid-name cases, the TB result text and the procedure key check.
Option Compare Text
#Region "Imports statements"
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports RenneFen.ProjStuf
Imports DorvaLor
Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.CntrlHelpers
Imports NAV4_DBAcc.SDC_Documents
Imports NAV4_DBAcc.SDC_XLATE
Imports NAV4_DBAcc.SDC_DateFuncs
Imports DorvaLor.Share_Rpts
#End Region

Partial Public Class StudentInfo
    Inherits Window

    ''' <summary>
    ''' Switching to the template option unlocks cbo_IHP and preselects an entry based on the
    ''' current IHP, while the EAP combo is locked and cleared and its rich text box is hidden.
    ''' </summary>
    Private Sub opt_IHPNicNoc_Checked(sender As Object, e As RoutedEventArgs) Handles opt_IHPNicNoc.Checked
        Dim cIHP As IHP

        cbo_IsReadOnly(cbo_IHP, False)
        cIHP = Get_CurrentIHP()
        ' An IHP_No above 100 selects list index 1 rather than looking the entry up by name; for
        ' example, 150 gives index 1, while 12 gives the index of Get_IHP_Name(12).
        If cIHP.IHP_No > 100 Then
            cbo_IHP.SelectedIndex = 1
        Else
            cbo_IHP.SelectedIndex = Get_cbo_index(cbo_IHP, Get_IHP_Name(cIHP.IHP_No), False)
        End If
        cIHP = Nothing
        lbl_IHPName.Content = "IHP Name"
        cmd_IHPDisplay.Visibility = Visibility.Visible
        rtb_EAP.Visibility = Windows.Visibility.Hidden
        cbo_IsReadOnly(cbo_EAP, True)
        cbo_EAP.SelectedIndex = -1

    End Sub

    Private Sub Opt_IHPNicNoc_GotFocus(eventSender As System.Object, eventArgs As System.Windows.RoutedEventArgs) _
        Handles opt_IHPNicNoc.GotFocus
        ' This handler only changes help text, so it is skipped while the window is starting up or
        ' shutting down.
        If StartUp_Shutdown = True Then
            Exit Sub
        End If
        DisplayInfo.Text = "Indicate that you want to use an IHP from the list of Nic/Noc templates."
    End Sub


#Region "datagrid general routines"


    ''' <summary>
    ''' One handler serves every listed grid and branches on the grid's Name. Most branches show
    ''' help text for the resolved column, make the row the only selected display item and refocus
    ''' the cell, then Return early.
    ''' </summary>
    Private Sub datagrid_CurrentCellChanged(sender As Object,
                                            e As System.EventArgs) _
        Handles dg_AA2_Descrip.CurrentCellChanged, dg_ScrnHist.CurrentCellChanged, dg_Imms.CurrentCellChanged,
        dg_Spinal.CurrentCellChanged, dg_MedDoses.CurrentCellChanged, dg_MedTrack.CurrentCellChanged,
        dg_Procs.CurrentCellChanged,
        dg_IHPs.CurrentCellChanged

        Dim dg As DataGrid

        dg = CType(sender, DataGrid)
        ' With no current column there is no cell to resolve, which can happen while the selection
        ' is being cleared.
        If dg.CurrentColumn Is Nothing Then
            Exit Sub
        End If
        Select Case dg.Name
            Case "dg_ScrnHist"
                Dim scrnDsp As dispScrnRec
                Dim termColumn As Integer


                scrnDsp = New dispScrnRec
                If dg_ScrnHist_LocationGet(sender, scrnDsp, termColumn) Then ' Code will set focus if valid.
                    Dim destIndex As Integer

                    ' The display record is mapped back to its position in disp_ScrnRecs, and
                    ' Set_Screening loads that screening; if no match is found, the loaded
                    ' screening stays as it is.
                    destIndex = scrnDsp.FindSourceIndex(disp_ScrnRecs)
                    If destIndex > -1 Then
                        Set_Screening(destIndex)
                    Else
                        destIndex = 0
                    End If
                End If
            Case "dg_Imms"
                Dim immDsp As dispImm
                Dim imm_row As Integer
                Dim TBRes As String
                Dim savPCtrl As Boolean


                ' prog_ctrl is saved once here and restored in both Finally blocks, so the combo
                ' selection and cell focus below count as changes made by code, and the caller's
                ' value comes back even if an exception is thrown.
                savPCtrl = prog_ctrl
                immDsp = New dispImm
                If (dg_Imms_LocationGet(sender, immDsp, imm_row)) Then
                    ' Check if we are doing TB...
                    If immDsp.ImmCode = 1004 Then  ' mantoux.
                        lbl_TBInduration.Visibility = Windows.Visibility.Visible
                        cbo_TBInduration.Visibility = Windows.Visibility.Visible
                        ' The Tag carries the row number as text, so the induration combo's own
                        ' handler knows which immunization row it belongs to.
                        cbo_TBInduration.Tag = imm_row.ToString  ' Used in the cbo_TBInduration.CurrentCellChanged stuff.
                        Dim listIndx As Integer
                        listIndx = GetImmIndex(1004, CShort(imm_row))  ' I assume an immcode of 1004 is TB.
                        ' The result text is mapped for the combo lookup: a missing record or
                        ' empty text gives "neg", "-" gives "neg", "+" gives "pos", and any other
                        ' text is looked up as it stands.
                        If listIndx > -1 Then
                            TBRes = cur_stud.Immunz(listIndx).Imm_Result.Trim
                            If TBRes.Length = 0 Then
                                TBRes = "neg"
                            Else
                                If TBRes = "-" Then
                                    TBRes = "neg"
                                ElseIf TBRes = "+" Then
                                    TBRes = "pos"
                                End If

                            End If

                        Else
                            TBRes = "neg"
                        End If
                        Try
                            prog_ctrl = True
                            cbo_TBInduration.SelectedIndex = Get_cbo_index(cbo_TBInduration, TBRes)
                        Catch ex As Exception

                        Finally
                            prog_ctrl = savPCtrl
                        End Try
                    Else
                        ' The controls are hidden only if they are not already collapsed, so a
                        ' collapsed state is kept; Hidden still reserves layout space, while
                        ' Collapsed does not.
                        If lbl_TBInduration.Visibility <> Visibility.Collapsed Then
                            lbl_TBInduration.Visibility = Windows.Visibility.Hidden
                            cbo_TBInduration.Visibility = Windows.Visibility.Hidden
                        End If
                    End If

                    ' Negative imm_row values stand for the special columns: -3 is the due date,
                    ' -2 the exemption type and -1 the exemption date. Any positive value is an
                    ' immunization date, and 0 leaves the help text unchanged.
                    If (imm_row = -3) Then
                        DisplayInfo.Text = "Enter the date that the immunization is due."
                    ElseIf (imm_row = -2) Then
                        DisplayInfo.Text = "Select the exemption type from the list."
                    ElseIf (imm_row = -1) Then
                        DisplayInfo.Text = "Enter the date that the exemption was taken."
                    ElseIf (imm_row > 0) Then
                        DisplayInfo.Text = "Enter the date of the immunization."
                    End If
                End If
                ' The notes refresh and refocus run whether or not the location was resolved. The
                ' grid column is imm_row + 3, so -3 maps to column 0, -1 to column 2 and row 1 to
                ' column 4.
                Dim immRwPosn As Integer
                immRwPosn = disp_Imms.Get_Index(immDsp.ImmCode)
                SetImmsNotes(immRwPosn)

                Try
                    prog_ctrl = True
                    dg_SetCellFocus(dg_Imms, immRwPosn, imm_row + 3)
                Catch ex As Exception

                Finally
                    prog_ctrl = savPCtrl
                End Try

            Case "dg_Spinal"
                Dim spinDsp As New dispSpinal
                Dim spin_Col As Integer

                If (dg_Spinal_LocationGet(sender, spinDsp, spin_Col)) Then
                    ' Columns 1 and 2 only show right-side or left-side help; any other column is
                    ' sent back to column 1 of the row found by the item's Text.
                    If (spin_Col = 1) Then
                        DisplayInfo.Text = "Place a check in the box when the Right side of the body displays the " &
                                           "associated observation."
                        Return
                    ElseIf (spin_Col = 2) Then
                        DisplayInfo.Text = "Place a check in the box when the Left side of the body displays the " &
                                           "associated observation."
                        Return
                    Else
                        dg_SetCellFocus(dg_Spinal, disp_Spinals.Get_Index(spinDsp.Text), 1)
                        Return
                    End If
                End If
            Case "dg_MedDoses"
                Dim dosagDsp As New dispMedDose
                Dim dsg_col As Integer

                If (dg_MedDose_LocationGet(sender, dosagDsp, dsg_col)) Then
                    ' Columns 0 through 6 each have their own help text, and any other column
                    ' resets the target to column 0 before the cell is refocused.
                    If dsg_col = 0 Then
                        DisplayInfo.Text = "Enter the number of units to be administered for this dosage " &
                                           "record. (Press <Shift><Del> to delete.)"
                    ElseIf dsg_col = 1 Then
                        DisplayInfo.Text = "Select the units for this dosage record."
                    ElseIf dsg_col = 2 Then
                        DisplayInfo.Text = "Enter the time to administer this dose (blank for PRNs)."
                    ElseIf dsg_col = 3 Then
                        DisplayInfo.Text = "Enter the date that this dosage will first " &
                                           "be administered."
                    ElseIf dsg_col = 4 Then
                        DisplayInfo.Text = "Enter the date that this dosage will stop " &
                                           "being administered."
                    ElseIf dsg_col = 5 Then
                        DisplayInfo.Text = "Select the frequency of this dosage from the list."
                    ElseIf dsg_col = 6 Then
                        DisplayInfo.Text = "Select the medication route of this dosage from the list."

                    Else
                        DisplayInfo.Text = ""
                        dsg_col = 0

                    End If
                    disp_MedDoses.deSelectAll()
                    dosagDsp.IsSelected = True
                    Dim savFlg As Boolean
                    savFlg = prog_ctrl
                    prog_ctrl = True
                    ' LocationSet runs with prog_ctrl raised so that the focus move it makes is
                    ' treated as a change made by code.
                    dg_MedDose_LocationSet(dosagDsp, dsg_col)
                    prog_ctrl = savFlg
                    Return
                End If

            Case "dg_MedTrack"
                Dim trackDsp As New dispMedTrack
                Dim med_Col As Integer

                If (dg_MedTrack_LocationGet(sender, trackDsp, med_Col)) Then
                    ' Columns 0 through 7 have help text, and any other column falls back to
                    ' column 0; focus goes to the item's position found by IndexOf.
                    If (med_Col = 0) Then
                        DisplayInfo.Text = "Enter the date that this med was brought into the clinic. " &
                                           "(Press <Shift><Del> to delete.)"
                    ElseIf (med_Col = 1) Then
                        DisplayInfo.Text = "Enter the date that this med will expire or leave the clinic."
                    ElseIf (med_Col = 2) Then
                        DisplayInfo.Text = "Enter the number of doses received."
                    ElseIf (med_Col = 3) Then
                        DisplayInfo.Text = "Displays number remaining in this bottle (not editable)."
                    ElseIf (med_Col = 4) Then
                        DisplayInfo.Text = "Enter the number of doses taken from the bottle."
                    ElseIf (med_Col = 5) Then
                        DisplayInfo.Text = "Displays the running total of meds across all bottles and " &
                                           "withdrawals (not editable)."
                    ElseIf (med_Col = 6) Then
                        DisplayInfo.Text = "Select the action taken with this medication."
                    ElseIf (med_Col = 7) Then
                        DisplayInfo.Text = "Select the person who brought this medication to the clinic."

                    Else
                        DisplayInfo.Text = ""
                        med_Col = 0
                    End If
                    disp_MedTracks.deSelectAll()
                    trackDsp.IsSelected = True
                    dg_SetCellFocus(dg_MedTrack, disp_MedTracks.IndexOf(trackDsp), med_Col)
                    Return
                End If

            Case "dg_Procs"
                Dim procDsp As New dispProcDtl
                Dim proc_col As Integer

                If (dg_Procs_LocationGet(sender, procDsp, proc_col)) Then
                    ' A Static local keeps its value between calls. The key has the form
                    ' Student_Key|Proc_No|Seq_No, for example "12|3|1", so Fill_Proc_Data runs
                    ' only when the selection lands on a different procedure row, not when moving
                    ' between columns of the same row. The starting value contains no "|", so the
                    ' first resolved row always loads.
                    Static savProcKey As String = "initialized"
                    Dim checkKey As String

                    If (proc_col = 0) Then
                        DisplayInfo.Text = "Enter the time to administer this procedure (blank for PRNs)."
                    ElseIf (proc_col = 1) Then
                        DisplayInfo.Text = "Enter the date that this procedure will first be administered."
                    ElseIf (proc_col = 2) Then
                        DisplayInfo.Text = "Enter the date that this procedure will stop being administered."
                    ElseIf (proc_col = 3) Then
                        DisplayInfo.Text = "Select the frequency of this procedure from the list."
                    Else
                        DisplayInfo.Text = ""
                        proc_col = 0
                    End If
                    disp_ProcDtls.deSelectAll()
                    procDsp.IsSelected = True
                    checkKey = $"{procDsp.Student_Key.ToString}|{procDsp.Proc_No.ToString}|{procDsp.Seq_No.ToString}"
                    If savProcKey <> checkKey Then
                        savProcKey = checkKey
                        Fill_Proc_Data()
                    End If
                    dg_SetCellFocus(dg_Procs, disp_ProcDtls.FirstSelectedIndex, proc_col)
                    Return
                End If
            Case "dg_AA2_Descrip"
                Dim noteDsp As New dispAA2Note
                Dim alrt_col As Integer

                If dg_AA2_Descrip_LocationGet(sender, noteDsp, alrt_col) Then
                    If alrt_col = 0 Then
                        DisplayInfo.Text = "Indicate whether this note is confidential or not."
                    ElseIf alrt_col = 1 AndAlso noteDsp.DateOfEntry = cNEW_REC Then
                        ' 1st column has new date text.
                        DisplayInfo.Text = "Enter the date that this note is being recorded. "
                    ElseIf alrt_col = 1 Then
                        DisplayInfo.Text = "Enter the date that this note is being recorded."
                    ElseIf alrt_col = 2 Then
                        DisplayInfo.Text = "Enter the initials of the person recording this note."

                    Else
                        DisplayInfo.Text = ""
                        alrt_col = 0
                    End If
                    disp_AA2_Descrip.deSelectAll()
                    noteDsp.IsSelected = True
                    ' The notes area is refreshed for the resolved note and column before focus is
                    ' placed back on the cell.
                    updateAA2Notes(noteDsp, alrt_col)
                    dg_SetCellFocus(dg_AA2_Descrip, disp_AA2_Descrip.FirstSelectedIndex, alrt_col)
                    Return
                End If

            Case "dg_IHPs"
                Dim ihpDsp As New dispIHPDtl
                Dim ihp_col As Integer

                If dg_IHPs_LocationGet(sender, ihpDsp, ihp_col) Then
                    ' Columns 0 through 2 have help text, and any other column falls back to
                    ' column 0.
                    If ihp_col = 0 Then
                        DisplayInfo.Text = "Enter the date that this IHP will start being effective."
                    ElseIf ihp_col = 1 Then
                        DisplayInfo.Text = "Enter the date that this IHP will stop being effective."
                    ElseIf ihp_col = 2 Then
                        DisplayInfo.Text = "Select the person from the list who created the IHP."
                    Else
                        DisplayInfo.Text = ""
                        ihp_col = 0
                    End If
                    disp_IHPDtls.deSelectAll()
                    ihpDsp.IsSelected = True
                    dg_SetCellFocus(dg_IHPs, disp_IHPDtls.FirstSelectedIndex, ihp_col)
                    Return
                End If


        End Select
        dg = Nothing
    End Sub

    Private Sub datagrid_SizeChanged(sender As Object,
                                     e As System.Windows.SizeChangedEventArgs) _
        Handles dg_AA2_Descrip.SizeChanged, dg_ScrnHist.SizeChanged, dg_Imms.SizeChanged, dg_Spinal.SizeChanged,
        dg_MedDoses.SizeChanged, dg_MedTrack.SizeChanged, dg_Procs.SizeChanged, dg_IHPs.SizeChanged

        ' All grids share one resize routine.
        grd_Resize(sender, e)
    End Sub


    Private Sub dg_AA2_Descrip_CellEditEnding(sender As Object, e As DataGridCellEditEndingEventArgs) Handles dg_AA2_Descrip.CellEditEnding
        ' The static inside flag blocks re-entry, because LocationSet moves focus and can end the
        ' edit again. The handler is also skipped during startup or shutdown and for edits made by
        ' code.
        Static inside As Boolean = False
        Dim dAlrt As dispAA2Note
        Dim col As Integer

        If inside OrElse StartUp_Shutdown OrElse prog_ctrl Then
            Exit Sub
        End If
        Try
            inside = True
            dAlrt = New dispAA2Note
            If dg_AA2_Descrip_LocationGet(e, dAlrt, col) AndAlso canChangeAA2s() Then
                Dim errMsg As String = ""

                ' An invalid value with a message cancels the edit, which keeps the cell in edit
                ' mode, and focus is put back on the same cell. An invalid value with an empty
                ' message lets the edit end without a prompt.
                If Not dg_AA2_Descrip_Validate(dAlrt, col, errMsg) AndAlso errMsg.Length > 0 Then
                    ShowMsg(errMsg, "Invalid Alert Note Entry")
                    e.Cancel = True
                    dg_AA2_Descrip_LocationSet(dAlrt, col)
                End If
            End If
        Catch myExcept As Exception
            Put2LogFile("StudentInfo.dg_AA2_Descrip_CellEditEnding: Error - " & myExcept.Message)

        Finally
            inside = False
        End Try
    End Sub

    ''' <summary>
    ''' This overload takes the grid as its sender. The current cell must be valid and its column's
    ''' type name must end in a text, checkbox or combo column name. The row's item is then replaced
    ''' by the instance found in disp_AA2_Descrip by Alert_No and Seq_No, and False is returned if
    ''' none matches.
    ''' </summary>
    Private Function dg_AA2_Descrip_LocationGet(sender As Object, ByRef dAlrt As dispAA2Note, ByRef col As Integer) As Boolean
        Dim myReturn As Boolean = False

        dAlrt = New dispAA2Note
        ' -99 stays in col whenever no cell of an accepted column type was found.
        col = -99
        Try
            If Not sender Is Nothing Then
                Dim mydg As DataGrid

                mydg = CType(sender, DataGrid)
                If mydg.CurrentCell.IsValid Then
                    With mydg.CurrentCell
                        If .Column.GetType().ToString().EndsWith("DataGridTextColumn") OrElse _
                           .Column.GetType().ToString().EndsWith("DataGridCheckBoxColumn") OrElse
                           .Column.GetType().ToString().EndsWith("DataGridComboBoxColumn") Then

                            col = .Column.DisplayIndex
                            dAlrt = CType(.Item, dispAA2Note)
                            Dim fndIndx As Integer

                            fndIndx = disp_AA2_Descrip.FindIndex(dAlrt.Alert_No, dAlrt.Seq_No)
                            If fndIndx > -1 Then
                                dAlrt = disp_AA2_Descrip(fndIndx)
                                myReturn = True
                            Else
                                myReturn = False
                            End If
                        End If
                    End With
                End If
            End If

        Catch myExcept As Exception
            Put2LogFile("StudentInfo.dg_AA2_Descrip_LocationGet: Error(1) - " & myExcept.Message)
        End Try
        Return myReturn
    End Function

    ''' <summary>
    ''' This overload takes the edit-ending args and reads the edited row and column from them. It
    ''' returns True whenever args are given, even if no match is found in disp_AA2_Descrip; in that
    ''' case dAlrt stays the row's own item.
    ''' </summary>
    Private Function dg_AA2_Descrip_LocationGet(sender As DataGridCellEditEndingEventArgs, ByRef dAlrt As dispAA2Note, ByRef col As Integer) As Boolean
        Dim myReturn As Boolean = False

        dAlrt = New dispAA2Note
        col = -99
        Try
            If Not sender Is Nothing Then
                Dim match As Integer

                dAlrt = CType(sender.Row.Item, dispAA2Note)
                match = disp_AA2_Descrip.FindIndex(dAlrt.Alert_No, dAlrt.Seq_No)
                If match > -1 Then dAlrt = disp_AA2_Descrip(match)
                col = sender.Column.DisplayIndex
                myReturn = True
            End If
        Catch myExcept As Exception
            Put2LogFile("StudentInfo.dg_AA2_Descrip_LocationGet: Error(2) - " & myExcept.Message)
        End Try
        Return myReturn
    End Function

    Private Function dg_AA2_Descrip_LocationSet(ByRef dAlrt As dispAA2Note, col As Integer) As Boolean
        Dim myReturn As Boolean = True
        ' The static locErr flag makes nested calls return True at once, because the focus moves
        ' made here raise grid events that call back in.
        Static locErr As Boolean = False

        If locErr Then
            Return True
        End If
        Try
            Dim rwPosn As Integer

            locErr = True
            rwPosn = disp_AA2_Descrip.IndexOf(dAlrt)
            ' When the item is no longer in the list, focus leaves the grid forward.
            If rwPosn < 0 Then ' Apparently record was deleted.
                dg_AA2_Descrip.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
                Return True
            End If
            ' Columns out of range wrap between rows. With 3 columns, col -1 on row 2 becomes row
            ' 1, column 2; col 3 on row 2 becomes row 3, column 0. Past the first cell, focus
            ' moves to the previous control; past the last cell, edits are cleared and focus moves
            ' to the next control.
            If col < 0 Then
                If rwPosn = 0 Then
                    dg_AA2_Descrip.MoveFocus(New TraversalRequest(FocusNavigationDirection.Previous))
                    Return True
                Else
                    rwPosn -= 1
                    col = dg_AA2_Descrip.Columns.Count - 1
                End If
            ElseIf col >= dg_AA2_Descrip.Columns.Count Then
                If rwPosn + 1 >= disp_AA2_Descrip.Count Then
                    Generic.dg_ClearEdits(dg_AA2_Descrip)
                    dg_AA2_Descrip.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
                    Return True
                Else
                    rwPosn += 1
                    col = 0
                End If
            End If

            If col >= 0 AndAlso col < dg_AA2_Descrip.Columns.Count Then
                Generic.dg_ClearEdits(dg_AA2_Descrip)
                dg_SetCellFocus(dg_AA2_Descrip, rwPosn, col)
                If col = 222 Then
                    Dim dgcmb As DataGridCell

                    dgcmb = dg_GetCell(dg_AA2_Descrip, rwPosn, 2)
                    If dgcmb IsNot Nothing AndAlso dgcmb.Content IsNot Nothing Then
                        CType(dgcmb.Content, ComboBox).IsDropDownOpen = True
                    End If
                End If
                ' The notes box is loaded from the target row, and its Tag packs the keys as
                ' Alert_No * 1000 + Seq_No, so alert 4, sequence 7 gives 4007.
                txt_AA2Notes.Text = disp_AA2_Descrip(rwPosn).Notes
                txt_AA2Notes.Tag = disp_AA2_Descrip(rwPosn).Alert_No * 1000 +
                                   disp_AA2_Descrip(rwPosn).Seq_No
                ' The notes box is editable only when both permission checks pass, the note is
                ' open and it is not confidential.
                If OK2ChangeAA2s() AndAlso canChangeAA2s() AndAlso
                   disp_AA2_Descrip(rwPosn).isOpen _
                   AndAlso disp_AA2_Descrip(rwPosn).Confidential = False Then
                    txt_AA2Notes.IsReadOnly = False
                Else
                    txt_AA2Notes.IsReadOnly = True
                End If
            Else
                myReturn = False
            End If

        Catch myExcept As Exception
            Put2LogFile("StudentInfo.dg_AA2_Descrip_LocationSet: Error - " & myExcept.Message)
            myReturn = False
        Finally
            ' The Finally block clears the guard on every path, including the early Returns inside
            ' the Try.
            locErr = False
        End Try
        Return myReturn
    End Function


    Private Sub dg_AA2_Descrip_LostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) _
        Handles dg_AA2_Descrip.LostKeyboardFocus
        ' In some cases I do not believe current function is helpful. It results in a 
        ' datagrid cell losing the display of a ~form~ while the user is operating elsewhere on the page!!

        If ReferenceEquals(sender, dg_AA2_Descrip) AndAlso dg_AA2_Descrip.IsKeyboardFocusWithin = False Then
            Generic.dg_ClearEdits(dg_AA2_Descrip)
        End If
    End Sub

    Private Sub dg_AA2_Descrip_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) _
        Handles dg_AA2_Descrip.MouseDoubleClick
        Dim col As Integer
        Dim dAlert As New dispAA2Note
        Dim fndElmnt As Object
        Dim Today As String

        ' A double-click acts only when changes are allowed and the click point resolves to an
        ' element on a known note.
        If OK2ChangeAA2s() AndAlso canChangeAA2s() Then
            With CType(sender, DataGrid)
                fndElmnt = GetElementFromPoint(CType(sender, DataGrid), e.GetPosition(CType(sender, IInputElement)))
                If Not fndElmnt Is Nothing AndAlso dg_AA2_Descrip_LocationGet(sender, dAlert, col) AndAlso
                   canChangeAA2s() Then

                    Select Case col
                        ' Column 0 toggles confidentiality when canSetConfidential allows it, and
                        ' marks the click handled either way.
                        Case 0 ' Confidential
                            If canSetConfidential(dAlert, True) Then
                                updateConfidential(dAlert)
                            End If
                            e.Handled = True
                            Exit Sub
                        Case 1 ' Date
                            ' Column 1 stamps today's date as MM/dd/yy only if it differs. The
                            ' edit is then committed, and the cell is resolved again before focus
                            ' is restored.
                            Today = DateTime.Today.ToString("MM/dd/yy")
                            If Not dAlert.DateOfEntry = Today Then
                                dAlert.DateOfEntry = Today
                                dg_AA2_Descrip.CommitEdit()
                                If dg_AA2_Descrip_LocationGet(sender, dAlert, col) Then
                                    dg_AA2_Descrip_LocationSet(dAlert, col)
                                End If
                            End If
                        Case Else ' Notes, entered-by or default ... do nothing.
                            Exit Sub
                    End Select
                End If
            End With
        End If
    End Sub

    ''' <summary>
    ''' Valid input moves col one step back when the modifiers are exactly Shift, and one step
    ''' forward otherwise, so Ctrl+Shift counts as forward. LocationSet runs in every case, so
    ''' invalid input puts focus back on the same cell. The function returns True only when the
    ''' input is valid.
    ''' </summary>
    Private Function dg_AA2_Descrip_MoveIfValid(ByRef itm As dispAA2Note, ByRef col As Integer, _
                                                ByRef errMsg As String, ByVal kbdShft As Integer) As Boolean
        Dim myReturn As Boolean = False

        If dg_AA2_Descrip_Validate(itm, col, errMsg) Then
            If kbdShft = ModifierKeys.Shift Then
                col -= 1
            Else
                col += 1
            End If
            myReturn = True
        Else
            If errMsg.Length > 0 Then
                ShowMsg(errMsg, "Invalid Input")
                myReturn = False
            End If
        End If
        dg_AA2_Descrip_LocationSet(itm, col)
        Return myReturn
    End Function

    Private Sub dg_AA2_Descrip_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles dg_AA2_Descrip.PreviewKeyDown
        Dim col As Integer
        Dim dAlert As New dispAA2Note
        Dim rwPos As Integer

        ' Up and Down move to the same column of the neighbouring row, starting from the first
        ' selected index, and beep at the top or bottom row.
        If e.Key = Key.Up OrElse e.Key = Key.Down Then
            If dg_AA2_Descrip_LocationGet(sender, dAlert, col) Then
                rwPos = disp_AA2_Descrip.FirstSelectedIndex
                If rwPos >= 0 Then
                    Select Case e.Key
                        Case Key.Up
                            If rwPos = 0 Then
                                SoundBeep()
                                Exit Sub
                            Else
                                rwPos -= 1
                                dAlert = disp_AA2_Descrip(rwPos)
                            End If
                        Case Key.Down
                            If rwPos + 1 >= disp_AA2_Descrip.Count Then
                                SoundBeep()
                                Exit Sub
                            Else
                                rwPos += 1
                                dAlert = disp_AA2_Descrip(rwPos)
                            End If
                        Case Key.Right
                            col += 1
                            If col = disp_AA2_Descrip.Count Then
                                If rwPos + 1 >= disp_AA2_Descrip.Count Then
                                    SoundBeep()
                                    Exit Sub
                                Else
                                    rwPos += 1
                                    dAlert = disp_AA2_Descrip(rwPos)
                                    col = 0
                                End If
                            End If
                        Case Key.Left
                            If col <= 0 Then
                                If rwPos = 0 Then
                                    SoundBeep()
                                    Exit Sub
                                Else
                                    rwPos -= 1
                                    dAlert = disp_AA2_Descrip(rwPos)
                                    col = dg_AA2_Descrip.Columns.Count - 1
                                End If
                            Else
                                col -= 1
                            End If
                        Case Else
                            SoundBeep()
                            Exit Sub
                    End Select
                    e.Handled = True
                    dg_AA2_Descrip.CommitEdit() ' Data should have already been moved to backing store.
                    dg_AA2_Descrip_LocationSet(dAlert, col) ' Do this last, as it will move focus.
                End If
            End If

        ElseIf e.Key = Key.Delete OrElse e.Key = Key.Back OrElse e.Key = Key.X Then
            If OK2ChangeAA2s() AndAlso canChangeAA2s() Then
                If (e.Key <> Key.X OrElse e.KeyboardDevice.Modifiers = ModifierKeys.Control) AndAlso
                   canChangeAA2s() AndAlso dg_AA2_Descrip_LocationGet(sender, dAlert, col) Then

                    Dim delAA2 As AlertNote

                    ' Shift+Delete removes the note only when cmd_AA2Chg is not visible and the
                    ' item is in the list. The note is deleted from the stored alert and from the
                    ' display list, both are flagged as modified, and the notes and alert counts
                    ' are refreshed. The key is marked handled even when nothing is deleted.
                    If e.KeyboardDevice.Modifiers = ModifierKeys.Shift AndAlso e.Key = Key.Delete Then
                        If uiTrace Then Logit.LogMulti("StudentInfo.dg_AA2_Descrip_PreviewKeyDown: Attempt to delete alert record.")
                        If cmd_AA2Chg.Visibility <> Visibility.Visible AndAlso disp_AA2_Descrip.IndexOf(dAlert) >= 0 Then
                            delAA2 = Get_CurrentAlertNote()
                            Del_Cur_AA2Note(delAA2)
                            disp_AA2_Descrip.Remove(dAlert)
                            StudRecModified("Alertz") = True
                            Get_CurrentAlert.Modified("Notes") = True
                            updateAA2Notes()
                            Set_AlertCounts()
                        End If

                        e.Handled = True
                        Exit Sub
                    Else
                        Dim dtTxt As String
                        Dim txtPosn As Integer = 0

                        ' Other delete keys in the date column write the edited text straight into
                        ' DateOfEntry and place the caret at the position that
                        ' GenTools.MismatchLocation returns for the old and new text. In other
                        ' columns the key falls through to the grid's default handling.
                        If col = 1 Then ' Date of Entry column.
                            dtTxt = Get_Text_AfterDelete(e)
                            txtPosn = GenTools.MismatchLocation(dAlert.DateOfEntry, dtTxt)

                            dAlert.DateOfEntry = dtTxt
                            e.Handled = True
                            dg_SetCursorPosn(dg_AA2_Descrip, disp_AA2_Descrip.IndexOf(dAlert), col, txtPosn)
                            StudRecModified("Alertz") = True
                            Get_CurrentAlert.Modified("Notes") = True
                            Exit Sub
                        End If
                    End If
                End If
            End If
        ElseIf e.Key = Key.Tab OrElse e.Key = Key.Enter OrElse e.Key = Key.Return Then
            Dim errMsg As String = ""

            If dg_AA2_Descrip_LocationGet(sender, dAlert, col) Then
                If col = 2 Then ' Entered By column. Make sure initials are upper case.
                    Dim szInits As String = ""

                    dg_AA2_Descrip_ValidateInits(dAlert, szInits)
                ElseIf col = 1 AndAlso e.KeyboardDevice.Modifiers = 0 Then ' date column, no SHIFT or CTRL key.
                    updateAA2Notes(dAlert, 2)
                End If
                ' The result is not checked; MoveIfValid itself shows any error and moves focus.
                dg_AA2_Descrip_MoveIfValid(dAlert, col, errMsg, e.KeyboardDevice.Modifiers)
                e.Handled = True
                Exit Sub
            End If

        ElseIf Not (OK2ChangeAA2s() AndAlso canChangeAA2s()) Then
            e.Handled = True
        End If
    End Sub

    Private Sub dg_AA2_Descrip_PreviewKeyUp(sender As Object, e As KeyEventArgs) Handles dg_AA2_Descrip.PreviewKeyUp
        Dim col As Integer
        Dim dAlert As dispAA2Note

        ' Space in column 0 of an editable grid toggles confidentiality if allowed and beeps
        ' otherwise. It is handled on key-up so the grid's own key-down handling has already run.
        If OK2ChangeAA2s() AndAlso canChangeAA2s() AndAlso e.Key = Key.Space Then
            With CType(sender, DataGrid)
                If Not .CurrentColumn Is Nothing AndAlso .IsReadOnly = False Then
                    col = -1
                    dAlert = New dispAA2Note
                    If dg_AA2_Descrip_LocationGet(sender, dAlert, col) AndAlso col = 0 Then
                        If canSetConfidential(dAlert, True) Then
                            updateConfidential(dAlert)
                        Else
                            SoundBeep()
                        End If
                        e.Handled = True
                    End If
                End If
            End With
        End If
    End Sub


#End Region

End Class
