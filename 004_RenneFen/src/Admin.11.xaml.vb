' Handles editing of the immunization definitions grid (dg_ImmReqs) on the Admin window, along
' with the report-selection and group-action option controls. Every grid event goes through the
' same three helpers: dg_ImmReqs_LocationGet turns an event into the row item and column,
' dg_ImmReqs_Validate checks that cell and writes the change into ProjStuf.Immunz_All, and
' dg_ImmReqs_LocationSet moves the current cell and restarts editing. Editing is accepted only
' while cmd_MoveUp is visible, and names can be changed only on rows numbered 999 or less; higher
' numbers are treated as system assigned. The check boxes and option buttons update the sqlItem
' selected in lv_FldsList, choose which reports are listed, and relabel cmd_DoIt, while the
' GotFocus handlers put help text in DisplayInfo. Option Compare Text makes = and <> on strings
' case-insensitive throughout this file.
Option Compare Text

Imports System.IO
Imports System.Collections.ObjectModel

Imports NAV4_DBAcc.CntrlHelpers
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.TableAccessFNs

Imports DorvaLor
Imports DorvaLor.Share_Rpts
Imports DorvaLor.Reports_Tbl
Imports DorvaLor.Share_Rpts.SharedProcs

Imports ProjStuf

Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Controls

Partial Public Class Admin
    Inherits System.Windows.Window

    ''' <summary>
    ''' Called by datagrid when current cell changes is due to any reason, including mouse selection.
    ''' </summary>
    Private Sub datagrid_CurrentCellChanged(sender As Object, e As System.EventArgs) Handles dg_ImmReqs.CurrentCellChanged
        ' The Static flag keeps its value between calls and guards against re-entry: LocationSet
        ' and BeginEdit below change the current cell, which raises this event again, and that
        ' nested call must do nothing.
        Static Bsy As Boolean = False
        Dim col As Integer
        If Bsy Then Return
        Try
            ' A Return inside this Try still runs the Finally block, so Bsy is cleared on every
            ' exit path.
            Bsy = True
            Dim dg As DataGrid = CType(sender, DataGrid)
            If dg.CurrentColumn Is Nothing Then
                Return
            End If
            Dim redo_edit As Boolean = False
            If dg.Name = "dg_ImmReqs" Then
                Dim imm_Item As New dispImmReq
                If dg_ImmReqs_LocationGet(sender, imm_Item, col) Then
                    ' The grid may only enter edit mode while cmd_MoveUp is visible.
                    redo_edit = (cmd_MoveUp.Visibility = System.Windows.Visibility.Visible)
                    If col = 0 Then
                        If redo_edit Then
                            ' Only user-numbered rows (below 1000) get an editable name column;
                            ' for system-assigned rows the column is made read-only and the
                            ' message below says so.
                            redo_edit = (imm_Item.Immunization_Number < 1000)
                        End If
                        dg_ImmReqs.Columns(0).IsReadOnly = Not redo_edit
                        If redo_edit Then
                            DisplayInfo.Text = "Add or Edit the immunization name. " & _
                               "<Shift><Delete> attempts to remove this vaccine."
                        Else
                            DisplayInfo.Text = "The immunization name is not editable."
                        End If
                    End If
                Else
                    redo_edit = False
                End If
                ' Runs for this grid whether or not the location was found, so the clicked row
                ' becomes the single selected item and the cursor is placed in the name column.
                dg_ImmReqs_LocationSet(imm_Item, 0)
            End If
            If redo_edit Then dg.BeginEdit()
            dg = Nothing
        Catch ex As Exception
        Finally
            Bsy = False
        End Try
    End Sub

    Private Sub dg_ImmReqs_CellEditEnding(ByVal sender As Object, ByVal e As System.Windows.Controls.DataGridCellEditEndingEventArgs) Handles dg_ImmReqs.CellEditEnding
        ' Same re-entry guard as in CurrentCellChanged, because LocationSet below changes the
        ' current cell while the edit is still ending.
        Static Bsy As Boolean
        Dim col As Integer
        If Bsy Then Return
        Try
            Bsy = True
            ' Outside edit mode a finished edit is committed without validation.
            If cmd_MoveUp.Visibility <> Visibility.Visible Then
                Return
            End If
            Dim use_Row As New dispImmReq
            ' Uses the overload that reads the row from the edit-ending arguments, not from
            ' CurrentCell.
            If Not dg_ImmReqs_LocationGet(e, use_Row, col) Then
                Return
            End If
            Dim errMsg As String = ""
            ' A failed validation that leaves errMsg empty still lets the edit commit. Only a
            ' failure that comes with a message cancels the edit and returns the cursor to the
            ' same cell so the entry can be corrected.
            If Not dg_ImmReqs_Validate(use_Row, col, errMsg) AndAlso errMsg.Length > 0 Then
                ShowMsg(errMsg, "Invalid Date Entry")
                e.Cancel = True
                dg_ImmReqs_LocationSet(use_Row, col)
            End If
        Catch ex As Exception
            Put2LogFile("Admin.dg_ImmReqs_CellEditEnding: Error - " & ex.Message)
        Finally
            Bsy = False
        End Try
    End Sub

    ''' <summary>
    ''' Finds the displayed datagrid regarding immunizations.
    ''' </summary>
    Private Function dg_ImmReqs_LocationGet(sender As Object, ByRef dImm As dispImmReq, ByRef col As Integer) As Boolean
        ' Returns False with col = -99 and a fresh empty item when the cell cannot be resolved.
        ' Callers check the Boolean result before they use either ByRef value.
        Dim ret_val As Boolean = False
        dImm = New dispImmReq
        col = -99
        Try
            If Not (sender Is Nothing) Then
                Dim cell As DataGridCellInfo = CType(sender, DataGrid).CurrentCell
                ' Only text columns count; check-box or template columns make the function return
                ' False. col is the DisplayIndex, the on-screen position, which LocationSet later
                ' uses as an index into Columns.
                If cell.Column.GetType.ToString.EndsWith("DataGridTextColumn") Then
                    col = cell.Column.DisplayIndex
                    ' If the current item is not a dispImmReq, the cast throws, the error is
                    ' logged, and False is returned.
                    dImm = CType(cell.Item, dispImmReq)
                    ret_val = True
                End If
                cell = Nothing
            End If
        Catch ex As Exception
            Put2LogFile("StudentInfo.dg_ImmReqs_LocationGet: Error - " & ex.Message)
        End Try
        Return ret_val
    End Function
    ''' <summary>
    ''' Overload used while an edit is ending. It takes the row being committed from the event
    ''' arguments and does not filter by column type.
    ''' </summary>
    Private Function dg_ImmReqs_LocationGet(sender As DataGridCellEditEndingEventArgs, ByRef dImm As dispImmReq, ByRef col As Integer) As Boolean
        Dim ret_val As Boolean = False
        dImm = New dispImmReq
        col = -99
        Try
            If Not (sender Is Nothing) Then
                dImm = CType(sender.Row.Item, dispImmReq)
                col = sender.Column.DisplayIndex
                ret_val = True
            End If
        Catch ex As Exception
            Put2LogFile("StudentInfo.dg_ImmReqs_LocationGet: Error - " & ex.Message)
        End Try
        Return ret_val
    End Function

    ''' <summary>
    ''' Sets focus in DataGrid and starts editing requested cell.
    ''' </summary>
    Private Function dg_ImmReqs_LocationSet(ByRef dImm As dispImmReq, Optional col As Integer = 0) As Boolean
        ' A col past the last column means the cursor ran off the end of a row: the next row is
        ' used, or keyboard focus leaves the grid when there is no next row or the item is not in
        ' disp_ImmReqs. A negative col returns False without moving anything.
        Dim ret_val As Boolean = True
        Try
            If col < 0 Then Return False
            If col >= dg_ImmReqs.Columns.Count Then
                ' Moving focus to the next control is the way the cursor leaves the grid after the
                ' last row.
                Dim row As Integer = disp_ImmReqs.IndexOf(dImm)
                If row > -1 Then
                    If row + 1 >= disp_ImmReqs.Count Then
                        dg_ImmReqs.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
                        Return True
                    Else
                        dImm = disp_ImmReqs(row + 1)
                        If col = 0 AndAlso dImm.Immunization_Number > 1000 Then
                            col = 1
                        End If
                    End If
                Else
                    dg_ImmReqs.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
                    Return True
                End If
            End If
            If col >= 0 AndAlso col < dg_ImmReqs.Columns.Count Then
                ' Clears every IsSelected flag and marks only the target row, so exactly one row
                ' shows as selected.
                disp_ImmReqs.deSelectAll()
                dImm.IsSelected = True
                ' Setting ItemsSource to Nothing and back makes the grid rebind to disp_ImmReqs
                ' and show the changed selection flags before the current cell is set.
                dg_ImmReqs.ItemsSource = Nothing
                dg_ImmReqs.ItemsSource = disp_ImmReqs
                dg_ImmReqs.Focus()
                Dim cell As New DataGridCellInfo(dImm, dg_ImmReqs.Columns(col))
                ' Setting CurrentCell raises CurrentCellChanged again. When this is called from
                ' that handler, its Bsy guard makes the nested call do nothing.
                dg_ImmReqs.CurrentCell = cell
                dg_ImmReqs.ScrollIntoView(dImm)
                dg_ImmReqs.BeginEdit()
            Else
                Return False
            End If
        Catch ex As Exception
            Put2LogFile("StudentInfo.dg_ImmReqs_LocationSet: Error - " & ex.Message)
            ret_val = False
        End Try
        Return ret_val
    End Function

    ''' <summary>
    ''' Validates the cell and, if it is valid, steps col one column left for Shift and one column
    ''' right otherwise; for example, col 0 with Tab becomes 1. On failure col is left unchanged, so
    ''' the cursor goes back to the same cell. The Shift test needs Shift alone: Shift+Ctrl counts
    ''' as a forward move.
    ''' </summary>
    Private Function dg_ImmReqs_MoveIfValid(ByRef itm As dispImmReq, ByRef col As Integer, _
                                            ByRef errMsg As String, kbdShft As Integer) As Boolean
        Dim ret_val As Boolean = False
        If dg_ImmReqs_Validate(itm, col, errMsg) Then
            If kbdShft = ModifierKeys.Shift Then
                col -= 1
            Else
                col += 1
            End If
            ret_val = True
        Else
            If errMsg.Length > 0 Then
                ShowMsg(errMsg, "Invalid Input")
                ret_val = False
            End If
        End If
        ' Called on both outcomes, so the grid is always left in edit mode on the chosen cell.
        dg_ImmReqs_LocationSet(itm, col)
        Return ret_val
    End Function

    Private Sub dg_ImmReqs_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles dg_ImmReqs.PreviewKeyDown
        Dim row, col As Integer
        Dim dith As New dispImmReq
        Dim max_row As Integer
        Dim editg_Text As String

        ' Up/Down moves to the previous or next row and keeps the current column. The row is found
        ' by matching the item's Text in disp_ImmReqs, and a beep sounds at the first or last row.
        If e.Key = Key.Up OrElse e.Key = Key.Down Then
            If dg_ImmReqs_LocationGet(sender, dith, col) Then
                row = disp_ImmReqs.Get_Index(dith.Text)
                If row >= 0 Then
                    Select Case e.Key
                        Case Key.Up
                            If row = 0 Then
                                SoundBeep()
                                Return
                            Else
                                row -= 1
                            End If
                            dith = disp_ImmReqs(row)
                        Case Key.Down
                            If row + 1 >= disp_ImmReqs.Count Then
                                SoundBeep()
                                Return
                            Else
                                row += 1
                            End If
                            dith = disp_ImmReqs(row)
                        Case Key.Right
                            col += 1
                            If col = 3 Then
                                col += 1
                            ElseIf col = disp_ImmReqs.Count Then
                                If row + 1 >= disp_ImmReqs.Count Then
                                    SoundBeep()
                                    Return
                                Else
                                    row += 1
                                End If
                                dith = disp_ImmReqs(row)
                            End If
                        Case Key.Left
                            col = 0
                        Case Else
                            SoundBeep()
                            Return
                    End Select
                    ' Places the cursor on the new row and restarts editing there, in place of the
                    ' grid's own arrow-key navigation.
                    dg_ImmReqs_LocationSet(dith, col)
                End If
                Return
            End If
        End If

        If e.Key = Key.Back OrElse e.Key = Key.Delete OrElse e.Key = Key.X Then
            ' X is treated as a delete key only as Ctrl+X with no other modifier; any other X
            ' keystroke goes through as normal typing.
            If e.Key = Key.X AndAlso e.KeyboardDevice.Modifiers <> ModifierKeys.Control Then
                Return
            End If
            If cmd_MoveUp.Visibility <> Visibility.Visible Then
                Return
            End If
            If Not dg_ImmReqs_LocationGet(sender, dith, col) Then
                Return
            End If
            ' Deleting a row or editing text by key is handled here only for user-numbered rows.
            If dith.Immunization_Number <= 999 Then
                ' Shift+Delete asks to remove the whole definition. An empty row or the "[New
                ' Imm.]" placeholder row is not deleted.
                If e.KeyboardDevice.Modifiers = ModifierKeys.Shift AndAlso _
                   e.Key = Key.Delete Then
                    If dith.Text.Length <> 0 AndAlso _
                       dith.Text <> "[New Imm.]" Then
                        If uiTrace Then Logit.LogMulti("Admin.dg_ImmReqs_PreviewKeyDown: " & _
                                      "Attempt to delete immunization record.")
                        e.Handled = True
                        ' Saves the row's position before deleting so the cursor can go to the row
                        ' that moves into that slot. For example, deleting index 4 of 5 rows
                        ' leaves Count = 4, so max_row is clamped to 3, the new last row.
                        max_row = disp_ImmReqs.IndexOf(dith)
                        If Delete_Imm(dith) Then
                            If max_row >= disp_ImmReqs.Count Then
                                max_row = disp_ImmReqs.Count - 1
                            End If
                            If max_row >= 0 Then
                                dith = disp_ImmReqs(max_row)
                                dg_ImmReqs_LocationSet(dith) ' Moves focus to name entry for new row
                            End If
                            Return
                        End If
                    End If
                Else
                    ' Plain Backspace/Delete/Ctrl+X: Get_Text_AfterDelete works out what the text
                    ' will be after the key. That text is written straight into the item, and the
                    ' key is marked handled so the grid does not apply the deletion a second time.
                    editg_Text = Get_Text_AfterDelete(e)
                    If col = 0 AndAlso dith.Immunization_Number < 1000 Then
                        ' In column that is editable and is not system assigned.

                        Dim sender_tb As TextBox = TryCast(e.OriginalSource, System.Windows.Controls.TextBox)
                        If Not IsNothing(sender_tb) Then
                            ' Puts the caret at the end of the shortened text in the edit box.
                            sender_tb.SelectionStart = editg_Text.Length
                        End If

                        dith.Text = editg_Text
                        e.Handled = True
                        Return
                    End If
                End If
            End If
        ElseIf e.Key = Key.Tab OrElse e.Key = Key.Return Then
            Dim errMsg As String = ""
            If dg_ImmReqs_LocationGet(sender, dith, col) Then
                ' Tab/Return on user-numbered rows is taken over so that the cell is validated
                ' before the cursor moves. On system-assigned rows the grid's default navigation
                ' runs.
                If dith.Immunization_Number <= 999 Then
                    e.Handled = True
                    ' The modifier flags are passed as an Integer; only a value equal to Shift
                    ' alone reverses the direction.
                    Call dg_ImmReqs_MoveIfValid(dith, col, errMsg, e.KeyboardDevice.Modifiers)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Checks the current cell when keyboard focus is about to leave the grid. It only shows a
    ''' message; the focus change is not stopped.
    ''' </summary>
    Private Sub dg_ImmReqs_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles dg_ImmReqs.PreviewLostKeyboardFocus
        Dim col As Integer
        Dim use_Row As New dispImmReq
        If Not dg_ImmReqs_LocationGet(sender, use_Row, col) Then
            Return
        End If
        Dim errMsg As String = ""
        If Not dg_ImmReqs_Validate(use_Row, col, errMsg) AndAlso errMsg.Trim.Length <> 0 Then
            ShowMsg(errMsg, "Error in Immunization List")
        End If
    End Sub
    Private Sub dg_ImmReqs_PreviewTextInput(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles dg_ImmReqs.PreviewTextInput
        Dim itm As New dispImmReq
        Dim col As Integer
        If Not dg_ImmReqs_LocationGet(sender, itm, col) Then
            Return
        End If
        ' Typing is refused with a beep outside edit mode, and in the name column of
        ' system-assigned rows.
        If cmd_MoveUp.Visibility <> Visibility.Visible OrElse _
           (col = 0 AndAlso itm.Immunization_Number > 999) Then
            SoundBeep()                 ' Editing not allowed for system assigned values.
            Return
        End If
        Dim errMsg As String = ""
        ' Only the name column is checked key by key. Typed input in other columns goes to the
        ' grid unchanged.
        If col = 0 Then
            ' In column that is editable and is not system assigned.
            Dim sender_tb As TextBox = TryCast(e.OriginalSource, TextBox)  ' Set reference to calling textbox
            If Not IsNothing(sender_tb) Then KeypressValidate_Text(sender_tb, e)  ' Check for "allowable" key presses.
            ' Chk_KeyPress returns -1 for a rejected key. Any other result copies the edit box
            ' text into the row item and marks the input handled.
            If Chk_KeyPress(e, "Text", errMsg) <> -1 Then
                ' Keypress was valid. Move that character into element.
                itm.Text = sender_tb.Text
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only rows numbered 999 or less are checked, and only their name column (col 0) can pass. Any
    ''' other column, or a higher-numbered row, returns False with errMsg left empty, so callers
    ''' show no message. Blank, unchanged and placeholder names return True without changes.
    ''' </summary>
    Function dg_ImmReqs_Validate(ByRef itm As dispImmReq, col As Integer, ByRef errMsg As String) As Boolean
        Dim ret_val As Boolean = False
        errMsg = ""
        Dim do_addMore As Boolean = False
        If itm.Immunization_Number <= 999 Then
            Dim Imms As New NAV4_DBAcc.St_Immun
            ' A negative index or one past the end means the row has no stored definition yet, so
            ' a non-blank name here creates a new one.
            Dim indx As Integer = ProjStuf.Immunz_All.Find_Index(itm.Immunization_Number)
            Dim use_Name As String
            If col = 0 Then
                use_Name = itm.Text.Trim
                ' Option Compare Text makes this match case-insensitive; the placeholder row is
                ' accepted without being stored.
                If use_Name = "[New Imm.]" Then
                    Return True
                End If
                If indx < 0 OrElse indx > (Immunz_All.Count - 1) Then
                    If use_Name.Length = 0 Then
                        ' Blank entry means no more entries.
                        Return True
                    End If
                    Imms.Immuniz_Name = use_Name
                    ' The new definition takes the next free key, and that number is written back
                    ' to the row. Presentation_Order goes after the existing entries; for example,
                    ' with 12 definitions the new one gets order 13.
                    Imms.Immuniz_Code = Immunz_All.Get_Next_Key
                    itm.Immunization_Number = Imms.Immuniz_Code
                    Imms.Presentation_Order = CShort(ProjStuf.Immunz_All.Count + 1)
                    ProjStuf.Immunz_All.Add(Imms)
                    ' Records that a definition was added, so a fresh blank row is appended once
                    ' validation finishes.
                    do_addMore = True
                Else
                    ' Editing an existing Vaccine definition.
                    Imms = ProjStuf.Immunz_All.Item(indx)
                    ' Blanking an existing name first puts the old name back in the row and asks
                    ' Delete_Imm to remove the definition. If the deletion does not happen, the
                    ' user is told to enter text, and False is returned with errMsg empty, so
                    ' callers show no second message.
                    If use_Name.Length = 0 Then
                        itm.Text = Imms.Immuniz_Name
                        If Delete_Imm(itm) Then
                            Return True
                        End If
                        use_Name = "You may not blank out the text of an Immunization." & CRLF
                        use_Name &= "Please enter some text (like 'Unused', for example)."
                        ShowMsg(use_Name, "Blank Input Not Allowed")
                        Imms.Required = False
                        Return False
                    End If
                    ' A case-sensitive invariant comparison, unlike the file's = operator, so a
                    ' change in letter case alone counts as an edit and is stored.
                    If String.Compare(Imms.Immuniz_Name, use_Name, StringComparison.InvariantCulture) = 0 Then
                        ' No change in Vaccine name.
                        Return True
                    End If
                End If
                ' A negative required count is clamped to 0 in the row and stored as a Series of
                ' 0.
                If itm.Num_Required < 0 Then
                    itm.Num_Required = 0
                    Imms.Series = 0
                Else
                    Imms.Series = CShort(itm.Num_Required)
                End If
                Imms.Immuniz_Name = use_Name
                ret_val = True
            End If

            If ret_val Then
                ' Validation was successful. Store changed data
                If do_addMore Then AddBlankImmRec()
            End If
            Return ret_val
        End If
    End Function

    Private Sub Chk_MinimalData_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles chk_MinimalData.GotFocus
        DisplayInfo.Text = "Put a check in this box if you only want records that have data."
    End Sub

    ''' <summary>
    ''' Checking means report will be restricted to choices which have been selected.
    ''' </summary>
    Private Sub chk_ReportOnSelected_Checked(sender As Object, e As System.Windows.RoutedEventArgs) Handles chk_ReportOnSelected.Checked, chk_ReportOnSelected.Unchecked
        Dim selRec As New dispAuxRec
        Dim selitm As New sqlItem(-1)
        ' prog_ctrl is checked so that changes made by code to this check box do not rewrite the
        ' selection.
        If prog_ctrl Then Return
        ' Get_SelectionData fills the selected lv_FldsList row and its sqlItem. When nothing is
        ' selected, the change is ignored.
        If Get_SelectionData(selRec, selitm) Then
            selitm.Restrict = chk_ReportOnSelected.IsChecked.Value
            ' Rebuilds the row's Column2 summary from the changed sqlItem; Items.Refresh redraws
            ' the list so the new text shows.
            selRec.Column2 = Build_SelDisplay(selitm)
            lv_FldsList.Items.Refresh()
            lv_FldsList.ScrollIntoView(selRec)
        Else
            Return
        End If
    End Sub

    Private Sub chk_ReportOnSelected_GotFocus(eventSender As Object, eventArgs As EventArgs) Handles chk_ReportOnSelected.GotFocus
        DisplayInfo.Text = "Checking this box will restrict the report to just those items selected from the list."
    End Sub

    Private Sub chk_ReverseSel_Checked(sender As Object, e As System.Windows.RoutedEventArgs) Handles chk_ReverseSel.Checked, chk_ReverseSel.Unchecked
        Dim selRec As New dispAuxRec
        Dim selitm As New sqlItem(-1)
        If prog_ctrl Then Return
        If Get_SelectionData(selRec, selitm) Then
            ' Same flow as chk_ReportOnSelected_Checked, but sets the Reverse flag of the selected
            ' item.
            selitm.Reverse = chk_ReverseSel.IsChecked.Value
            selRec.Column2 = Build_SelDisplay(selitm)
            lv_FldsList.Items.Refresh()
            lv_FldsList.ScrollIntoView(selRec)
        Else
            Return
        End If
    End Sub
    Private Sub chk_ReverseSel_GotFocus(eventSender As Object, eventArgs As EventArgs) Handles chk_ReverseSel.GotFocus
        DisplayInfo.Text = "Put a check in this box if you want the opposite of your selection."
    End Sub

    Private Sub chk_StudList_GotFocus(sender As Object, e As System.EventArgs) Handles chk_StudList.GotFocus
        DisplayInfo.Text = "Put a check in this box if you want to select " & _
                            "specific students on the 'Group Changes' tab."
    End Sub

    ''' <summary>
    ''' The txt_StudMove box can be edited only while chk_ExportSave is checked; unchecking it makes
    ''' the box read-only again.
    ''' </summary>
    Private Sub chk_ExportSave_Checked(sender As Object, e As System.EventArgs) Handles chk_ExportSave.Checked
        txt_StudMove.IsReadOnly = False
    End Sub
    Private Sub chk_ExportSave_GotFocus(sender As Object, e As System.EventArgs) Handles chk_ExportSave.GotFocus
        DisplayInfo.Text = "Allows saving exported data to an encrypted file on your computer."
    End Sub

    Private Sub chk_ExportSave_Unchecked(sender As Object, e As System.EventArgs) Handles chk_ExportSave.Unchecked
        txt_StudMove.IsReadOnly = True
    End Sub

    Private Sub opt_RptFor_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
        Handles opt_RptFor_5.GotFocus, opt_RptFor_4.GotFocus, opt_RptFor_3.GotFocus, opt_RptFor_2.GotFocus, _
                opt_RptFor_1.GotFocus, opt_RptFor_0.GotFocus
        DisplayInfo.Text = "Select the type of report that you want to create."
    End Sub

    ' The report type chosen: lists its reports and shows the choices that go with it (screening
    ' type, letter type, assessment dates). opt_RptFor_6 lists the reports of every type.
    Private Sub opt_RptFor_Checked(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
        Handles opt_RptFor_0.Checked, opt_RptFor_1.Checked, opt_RptFor_2.Checked, opt_RptFor_3.Checked, _
                opt_RptFor_4.Checked, opt_RptFor_5.Checked, opt_RptFor_6.Checked
        Dim Index As Integer
        Dim eventSender2 As RadioButton = Nothing
        ' ResolveControlIndex gives the position of the sender within its group of option buttons,
        ' or -1 when it cannot be resolved.
        Index = ResolveControlIndex(eventSender, eventSender2)
        If Index = -1 Then Exit Sub
        ' Index 5 shows the screening-type list, index 3 the letter-type list and letter group,
        ' and index 4 the assessment date picker. Every other choice hides all of them.
        cbo_ScreeningType.Visibility = If(Index = 5, Visibility.Visible, Visibility.Collapsed)
        cbo_FormLtrTypes.Visibility = If(Index = 3, Visibility.Visible, Visibility.Collapsed)
        dp_ImmAssess.Visibility = If(Index = 4, Visibility.Visible, Visibility.Collapsed)
        gb_FormLetter.Visibility = If(Index = 3, Visibility.Visible, Visibility.Collapsed)
        Call SetNodeExpansion(Index)
        If Index = 3 OrElse Index = 5 Then
            ' The letter or screening type picks the list.
            cbo_ScreeningType_SelectionChanged(eventSender, New SelectionChangedEventArgs(Primitives.Selector.SelectionChangedEvent, New List(Of Object), New List(Of Object)))
            Exit Sub
        End If
        ' The array order matches the option indexes 0 to 5, so types(Index) is the report type of
        ' the chosen button. Index 6 takes all six types into one combined list.
        Dim types() As INAReport.INARptType = {INAReport.INARptType.naStudent, INAReport.INARptType.naClinicVisit,
            INAReport.INARptType.naAdministrative, INAReport.INARptType.naFormLetter, INAReport.INARptType.naImmunization,
            INAReport.INARptType.naScreening}
        Dim RptList As New Collection(Of String)
        For t As Integer = 0 To types.Length - 1
            If t = Index OrElse Index = 6 Then
                For Each r As String In Open_IRpts.Get_RptList(types(t))
                    RptList.Add(r)
                Next
            End If
        Next
        LoadReportsLB(sortCol(RptList, ">"))
    End Sub

    Private Sub opt_FldYesNo_Checked(sender As Object, e As System.Windows.RoutedEventArgs) Handles opt_FldYes.Checked, opt_FldNo.Checked
        Dim selRec As New dispAuxRec
        Dim selitm As New sqlItem(-1)
        Dim selStr As String
        If Get_SelectionData(selRec, selitm) Then
            ' When neither button is checked the selection defaults to "No".
            If opt_FldYes.IsChecked.GetValueOrDefault Then
                selStr = "Yes"
            ElseIf opt_FldNo.IsChecked.GetValueOrDefault Then
                selStr = "No"
            Else
                selStr = "No"
            End If
            selitm.DataSelected = selStr
            selRec.Column2 = Build_SelDisplay(selitm)
            lv_FldsList.Items.Refresh()
            lv_FldsList.ScrollIntoView(selRec)
            Set_RptStepNo(1)    ' Set it back to Execute step
        Else
            Return
        End If
    End Sub

    Private Sub opt_Acts_Checked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
        Handles opt_Acts_4.Checked, opt_Acts_3.Checked, opt_Acts_2.Checked, opt_Acts_1.Checked, opt_Acts_0.Checked
        Dim Index As Integer
        Dim eventSender2 As RadioButton = Nothing
        Index = ResolveControlIndex(eventSender, eventSender2)
        If Index = -1 Then Exit Sub
        ' Each action relabels cmd_DoIt. The underscore before "Doit" keeps D as its access key.
        Select Case Index
            Case 0
                cmd_DoIt.Content = "_Doit (Assign)"
            Case 1
                cmd_DoIt.Content = "_Doit (Screen)"
            Case 2
                cmd_DoIt.Content = "_Doit (Immunize)"
            Case 3
                cmd_DoIt.Content = "_Doit (Export)"
            Case 4
                Dim OpenForms As New Collection(Of String)
                OpenForms.Add("Admin")
                OpenForms.Add("AdminCP")
                OpenForms.Add("StartUp")
                OpenForms.Add("ProgBar")
                OpenForms.Add("nncloc")
                OpenForms.Add("Error_Disp")
                ' Choosing Archive (index 4) is checked against this list of form names. When
                ' Chk4OpenForms returns True, a message explains why and the choice is switched to
                ' Export, which raises this handler again with index 3.
                If Chk4OpenForms(OpenForms) Then
                    ShowMsg("You must close all Student Information and Visit forms" & CRLF & _
                        "before you will be allowed to delete " & _
                              "the selected students." & CRLF & CRLF & _
                              "Program will not execute until all such forms are closed.", _
                              "Process must run Stand-Alone")
                    opt_Acts_3.IsChecked = True
                Else
                    cmd_DoIt.Content = "_Doit (Archive)"
                End If
        End Select
    End Sub

    Private Sub opt_Acts_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) _
        Handles opt_Acts_4.GotFocus, opt_Acts_3.GotFocus, opt_Acts_2.GotFocus, opt_Acts_1.GotFocus, opt_Acts_0.GotFocus
        Dim Index As Integer
        Dim eventSender2 As RadioButton = Nothing
        Index = ResolveControlIndex(eventSender, eventSender2)
        If Index = -1 Then Exit Sub
        ' Shows a help line in DisplayInfo for the action option that received focus, chosen by
        ' the same index as in opt_Acts_Checked.
        Select Case Index
            Case 0
                DisplayInfo.Text = "Allows assigning certain values to students' records."
            Case 1
                DisplayInfo.Text = "Allows performing a group screening for the selected students."
            Case 2
                DisplayInfo.Text = "Allows performing a group immunization for the selected students."
            Case 3
                DisplayInfo.Text = "Allows creating an export file containing the selected students."
            Case 4
                DisplayInfo.Text = "Allows creating an export file, and then deleting, the selected students."
        End Select
    End Sub

End Class
