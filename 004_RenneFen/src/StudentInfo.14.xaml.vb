' Handles mouse and keyboard editing in two grids of the StudentInfo window: the alert notes grid
' dg_AA2_Descrip and the IHP detail grid dg_IHPs. Each event first finds the current row item and
' column through a LocationGet helper. Keystrokes in date columns are filtered by Chk_KeyPress and
' written straight into the row item. Completion keys then go through Validate or MoveIfValid, and
' focus is placed with LocationSet or dg_SetCursorPosn. The shared flags StartUp_Shutdown and
' prog_ctrl stop handlers and validation from acting, and static inEvent locals block re-entry.
' Option Compare Text makes the = and <> string comparisons below case-insensitive.
Option Compare Text

Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.CntrlHelpers
Imports DorvaLor.Share_Rpts
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Partial Public Class StudentInfo
    Inherits System.Windows.Window


#Region "Local Variable declarations"

    ' ====================================
    '     LOCAL VARIABLE DECLATATIONS
    ' ====================================


#End Region

#Region "AA2 Notes Event procedures"

    ' ======================================
    '     AA2 NOTES EVENT PROCEDURES
    ' ======================================

    ' --------------- dg_AA2_Descrip ---------------

    Private Sub dg_AA2_Descrip_PreviewMouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) Handles dg_AA2_Descrip.PreviewMouseLeftButtonDown
        ' Hit-tests the click point. Unless the result casts to dispAA2Note, Exit Try leaves the
        ' handler without acting, and any exception is swallowed, so a failed hit-test never
        ' interrupts the click.
        Try
            Dim newRow As New dispAA2Note
            Dim MyDataGrid As DataGrid = CType(sender, DataGrid)
            Dim MousePosn As Point = e.GetPosition(MyDataGrid)
            Dim uie As Object = GetElementFromPoint(MyDataGrid, MousePosn)

            If uie IsNot Nothing Then
                newRow = TryCast(uie, dispAA2Note)
                If newRow Is Nothing Then Exit Try ' Not in a cell

                ' Only the x offset is checked against the first column's actual width. A click
                ' whose x is smaller than that width is treated as landing in column 0 (the
                ' confidential column), and focus is moved to that cell of the row.
                If dg_AA2_Descrip.Columns(0).ActualWidth > MousePosn.X Then
                    dg_AA2_Descrip_LocationSet(newRow, 0)
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    Private Sub dg_AA2_Descrip_PreviewMouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles dg_AA2_Descrip.PreviewMouseLeftButtonUp
        'Use this to get focus but confidential checkbox is not checked 
        'Else it does not seems to be working for both
        If OK2ChangeAA2s() AndAlso canChangeAA2s() Then
            If canChangeAA2s() Then
                Dim MyDataGrid As DataGrid = CType(sender, DataGrid)
                If MyDataGrid.CurrentColumn Is Nothing OrElse MyDataGrid.IsReadOnly Then Return
                ' colName first holds the full WPF type name of the clicked visual. In the Border
                ' case it is later overwritten with the cell's displayed content, so it does
                ' double duty.
                Dim colName As String = e.OriginalSource.GetType().ToString()
                Dim col As Integer = -1
                Dim isCkedOrBtn As Boolean = False
                Dim dAA2 As New dispAA2Note

                ' Clicks on buttons, resize thumbs and Path shapes are ignored completely, so
                ' those parts of the grid keep their default behaviour.
                If Not colName.Contains("Button") AndAlso Not colName.EndsWith("Thumb") AndAlso
                                           Not colName.EndsWith("Path") Then
                    ' For a Border, the code walks from its child to the templated parent
                    ' ContentControl and takes that control's Content text. isCkedOrBtn is set so
                    ' the column 0 confidential toggle further down is skipped for this click.
                    If colName.EndsWith("Border") Then
                        isCkedOrBtn = True ' Changed to avoid Save/Undo Conflict

                        Dim e_dec As Decorator = TryCast(e.OriginalSource, Decorator)
                        If e_dec IsNot Nothing Then
                            If e_dec.Child IsNot Nothing Then
                                Dim f_elem As FrameworkElement = TryCast(e_dec.Child, FrameworkElement)
                                If f_elem IsNot Nothing Then
                                    If f_elem.TemplatedParent IsNot Nothing Then
                                        Dim e_tbk As ContentControl = TryCast(f_elem.TemplatedParent, ContentControl)
                                        If e_tbk IsNot Nothing Then
                                            If e_tbk.Content IsNot Nothing Then
                                                colName = e_tbk.Content.ToString
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    ElseIf colName.EndsWith("TextBlock") Then
                        ' A TextBlock click in column 2 copies the shown text into NurseInitials
                        ' and saves it through Set_Note_Inits. The method then always exits, so
                        ' TextBlock clicks never reach the timing and confidential logic below.
                        If dg_AA2_Descrip_LocationGet(sender, dAA2, col) Then
                            If col = 2 Then
                                Dim e_tbx As TextBlock = TryCast(e.OriginalSource, TextBlock)
                                If e_tbx Is Nothing Then Exit Sub

                                colName = e_tbx.Text.Trim
                                dAA2.NurseInitials = colName
                                Set_Note_Inits(dAA2)
                            End If
                        End If
                        Exit Sub
                    End If
                    If dg_AA2_Descrip_LocationGet(sender, dAA2, col) Then
                        ' When hasMinTimeElapsed reports that its interval has not yet passed,
                        ' canSetConfidential is called with False and the click is consumed. The
                        ' existing comment calls this undoing the last checkbox change.
                        If Not hasMinTimeElapsed(10000000L) Then
                            canSetConfidential(dAA2, False)                ' undo the last checkbox change
                            e.Handled = True
                            Exit Sub
                        End If
                        ' Column 0 toggle: updateConfidential runs only when canSetConfidential
                        ' allows the change. Otherwise mouse capture is released and a beep
                        ' sounds. e.Handled is set in both cases, so the checkbox never flips on
                        ' its own.
                        If col = 0 AndAlso Not isCkedOrBtn Then
                            If canSetConfidential(dAA2, True) Then
                                updateConfidential(dAA2)

                            Else
                                Mouse.Capture(Nothing)
                                SoundBeep()
                            End If
                            e.Handled = True
                        ElseIf col = 1 AndAlso Not isCkedOrBtn Then ' Handled on preview text input
                        ElseIf col = 2 Then
                            If isCkedOrBtn Then
                                ' If the Border walk found no content, colName still holds the
                                ' type name ending in ".Border". In that case the initials are
                                ' left unchanged rather than set to a type name.
                                If Not colName.EndsWith(".Border") Then
                                    dAA2.NurseInitials = colName
                                    Set_Note_Inits(dAA2)
                                End If
                            End If
                        End If
                    End If
                    MyDataGrid = Nothing
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Text typed into the Date of Entry column (column 1) is never inserted by the grid itself.
    ''' Chk_KeyPress builds the resulting text, that text is stored in itm.DateOfEntry, and the
    ''' keystroke is marked handled.
    ''' </summary>
    Private Sub dg_AA2_Descrip_PreviewTextInput(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles dg_AA2_Descrip.PreviewTextInput

        If Not dg_AA2_Descrip.IsReadOnly AndAlso OK2ChangeAA2s() AndAlso canChangeAA2s() Then
            Dim itm As New dispAA2Note
            Dim col As Integer
            If dg_AA2_Descrip_LocationGet(sender, itm, col) Then
                If col = 1 Then
                    Dim keyTxt As String = ""
                    Dim errMsg As String = ""
                    Dim retVal As Integer = 0
                    Dim newCursPosn As Integer = 0

                    ' Enforces some basic rules as to what characters are allowed to be entered per this column
                    retVal = Chk_KeyPress(e, "Date", keyTxt)
                    If retVal <> -1 Then                               ' key entered was not "bad"
                        ' The caret goes one past the index returned by MismatchLocation, which
                        ' compares the old and new text. Worked case: a result of -1 with
                        ' non-empty text becomes 0, so the caret lands at position 1.
                        newCursPosn = MismatchLocation(itm.DateOfEntry, keyTxt)
                        itm.DateOfEntry = keyTxt
                        e.Handled = True
                        If retVal = 1 Then
                            ' A Chk_KeyPress result of 1 triggers validation and a move to the
                            ' next cell. The 0 passed for modifiers means "not Shift", so the move
                            ' goes forward.
                            dg_AA2_Descrip_MoveIfValid(itm, col, errMsg, 0)
                        Else
                            If newCursPosn = -1 And keyTxt.Length > 0 Then newCursPosn = 0
                            dg_SetCursorPosn(dg_AA2_Descrip, disp_AA2_Descrip.IndexOf(itm), col, newCursPosn + 1)

                        End If
                    Else
                        ' user pressed an undefined/unwanted key
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Returns True without checking anything during startup/shutdown or a program-controlled
    ''' update. Column 0, column 3 and any unknown column return False without saving. Column 2 and
    ''' a changed column 1 date fall through to the save steps, while an unchanged date returns True
    ''' without saving. On an invalid date the caller must still restore the row, as the NOTES say.
    ''' </summary>
    Function dg_AA2_Descrip_Validate(ByRef itm As dispAA2Note, ByVal col As Integer, ByRef errMsg As String) As Boolean
        ' PURPOSE: Validates the current dispAA2Note row -
        '
        ' NOTES:   (1) If a row is returned in a validation failure then it is the
        '              calling routine's responsibility to handle restoring the record (row)
        '              to a valid state before returning to the Data Grid -

        Dim bLowHighDbl As Boolean = False
        Dim tmpStr As String
        Dim tmpDate As Date

        errMsg = ""
        If StartUp_Shutdown Then Return True
        If prog_ctrl Then Return True                       ' we are already inside a program control update (disabling this one)
        Dim a2 As AlertNote = Get_CurrentAlertNote()
        Select Case col

            Case 0  ' Denotes if note is Confidential/private
                Return bLowHighDbl
            Case 1  ' Date Of Entry
                tmpStr = itm.DateOfEntry.Trim
                If Date_Chk(tmpStr, GenTools.chkDate.MDY4, "M/dd/yyyy") Then
                    tmpDate = CDate(tmpStr)
                    ' Dates before 1/3/1900 blank the displayed text, yet a2.DateOfEntry still
                    ' receives the parsed date. Because of the strict > test below, such a date
                    ' never widens the alert's range. Exactly 1/3/1900 is kept as text but also
                    ' does not widen it.
                    If tmpDate < #1/3/1900# Then
                        tmpStr = ""                                 ' invalid date
                    Else
                        tmpStr = tmpDate.ToString("MM/dd/yy")       ' sets to standard MM/dd/yy format
                    End If
                    itm.DateOfEntry = tmpStr
                    ' An unchanged date returns True early, so no modified flags are set and
                    ' nothing is saved for it.
                    If a2.DateOfEntry <> tmpDate Then
                        a2.DateOfEntry = tmpDate
                        If tmpDate > #1/3/1900# Then
                            With Get_CurrentAlert()
                                ' Widens the parent alert's range to take in the note. A start
                                ' date later than the entry is moved back to it. An end date is
                                ' moved forward only when it is after 1/3/1900 and earlier than
                                ' the entry.
                                If .StartDate > tmpDate Then
                                    .StartDate = tmpDate
                                ElseIf .EndDate < tmpDate AndAlso .EndDate > #1/3/1900# Then
                                    .EndDate = tmpDate
                                End If
                            End With
                        End If
                    Else
                        Return True
                    End If
                    bLowHighDbl = True
                Else
                    ' Invalid date entered
                    SoundBeep()
                    tmpStr = "That is not a valid date." & CRLF
                    tmpStr &= "Please enter a Valid 'Date of Entry'."
                    ShowMsg(tmpStr, "Invalid Date Entered")
                    ' Before returning False, focus goes back to the failing cell so the user can
                    ' correct it.
                    dg_AA2_Descrip_LocationSet(itm, col)
                    Return False
                End If
            Case 2  ' Nurse's Initials
                bLowHighDbl = True
            Case 3  ' Comment/Note Description
                ' Even though this could have been handled in the "PreviewTextInput" event-handler we will handle it here
                Return bLowHighDbl

            Case Else
                Return bLowHighDbl
        End Select

        ' Marks the window's "Alertz" flag and the current alert's "Notes" as modified.
        ' AssureAA2Additions then runs before updateAA2Notes saves the changed column.
        Me("Alertz") = True
        Get_CurrentAlert().Modified("Notes") = True

        AssureAA2Additions()
        updateAA2Notes(itm, col)
        Return bLowHighDbl
    End Function

    ''' <summary>
    ''' Reads the nurse initials from the ComboBox in column 2 of the row's cell. If the cell or its
    ''' content is not present, it returns True and changes nothing. When there is no selection, the
    ''' initials are set to an empty string. It always returns True.
    ''' </summary>
    Function dg_AA2_Descrip_ValidateInits(ByRef itm As dispAA2Note, ByRef errMsg As String) As Boolean
        Dim currText As String

        With dg_AA2_Descrip
            Dim c As DataGridCell = dg_GetCell(dg_AA2_Descrip, disp_AA2_Descrip.FindIndex(itm.Alert_No, itm.Seq_No), 2)
            If c Is Nothing OrElse c.Content Is Nothing Then Return True

            Dim x As ComboBox = CType(c.Content, ComboBox)
            If x.SelectedIndex = -1 Then
                currText = ""
            Else
                currText = x.Get_cbo_SelectedText().Trim
            End If
            itm.NurseInitials = currText
        End With
        Set_Note_Inits(itm)
        updateAA2Notes(itm, 2)
        Return True
    End Function

#End Region

#Region "IHP Detail Event procedures"
    '**** IHP DETAIL EVENT PROCEDURES *****
    ' *** STARTS HERE ***

    Private Sub dg_IHPs_CellEditEnding(sender As Object, e As DataGridCellEditEndingEventArgs) Handles dg_IHPs.CellEditEnding
        ' This Static local keeps its value between calls. It makes a nested CellEditEnding return
        ' at once while this one is still running, and Finally clears it even when an exception
        ' occurs.
        Static inEvent As Boolean = False                    ' used to track and prevent multiple IHP_CellEdit event occurrences
        If inEvent Then Return

        If StartUp_Shutdown Then Return
        If prog_ctrl Then Return

        Try

            inEvent = True
            Dim dIHP As New dispIHPDtl
            Dim iCol As Integer
            If dg_IHPs_LocationGet(e, dIHP, iCol) Then
                Dim err_msg As String = ""
                ' Only a failure that carries a message cancels the edit and refocuses the cell. A
                ' failure with an empty message lets the edit end normally.
                If Not dg_IHPs_Validate(dIHP, iCol, err_msg) Then
                    If err_msg.Length > 0 Then
                        ShowMsg(err_msg, "Invalid IHP Entry")
                        e.Cancel = True                                                 ' Less "GLITCHY" to cancel then undo
                        dg_IHPs_LocationSet(dIHP, iCol)
                    End If
                End If
            End If
        Catch ex As Exception
            Put2LogFile("StudentInfo.dg_IHPs_CellEditEnding: Error - " & ex.Message)
        Finally
            inEvent = False
        End Try
    End Sub

    ''' <summary>
    ''' Works from the grid's CurrentCell. Only text and combo box columns yield a location. For any
    ''' other column type, or an invalid current cell, it returns False with col = -99 and a new
    ''' empty dispIHPDtl. col is the column's DisplayIndex, so reordering columns changes these
    ''' numbers.
    ''' </summary>
    Private Function dg_IHPs_LocationGet(sender As Object, ByRef dIHP As dispIHPDtl, ByRef col As Integer) As Boolean
        dg_IHPs_LocationGet = False
        dIHP = New dispIHPDtl
        col = -99
        Try
            If sender IsNot Nothing Then
                Dim MyDataGrid As DataGrid = CType(sender, DataGrid)
                If MyDataGrid.CurrentCell.IsValid Then
                    Dim currCell As DataGridCellInfo = MyDataGrid.CurrentCell
                    If currCell.Column.GetType().ToString().EndsWith("DataGridTextColumn") Then
                        col = currCell.Column.DisplayIndex
                        dIHP = CType(currCell.Item, dispIHPDtl)
                        dg_IHPs_LocationGet = True
                    ElseIf currCell.Column.GetType().ToString().EndsWith("DataGridComboBoxColumn") Then
                        col = currCell.Column.DisplayIndex
                        dIHP = CType(currCell.Item, dispIHPDtl)
                        dg_IHPs_LocationGet = True
                    End If
                    currCell = Nothing
                End If
                MyDataGrid = Nothing
            End If
        Catch ex As Exception
            Put2LogFile("StudentInfo.dg_IHPs_LocationGet: Error(1) - " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' This overload takes the row item and column straight from the edit-ending arguments, for any
    ''' column type. The ByRef outputs are reset first, so a failure still leaves col = -99.
    ''' </summary>
    Private Function dg_IHPs_LocationGet(sender As DataGridCellEditEndingEventArgs, ByRef dIHP As dispIHPDtl,
                                         ByRef col As Integer) As Boolean
        dg_IHPs_LocationGet = False
        dIHP = New dispIHPDtl
        col = -99
        Try
            If sender IsNot Nothing Then
                dIHP = CType(sender.Row.Item, dispIHPDtl)
                col = sender.Column.DisplayIndex
                dg_IHPs_LocationGet = True
            End If
        Catch ex As Exception
            Put2LogFile("StudentInfo.dg_MedDose_LocationGet: Error(2) - " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Column values one step out of range wrap around. Worked case with 3 columns: col 3 on row 2
    ''' becomes col 0 on row 3, and col -1 on row 2 becomes col 2 on row 1. Past the first or last
    ''' row, or for an item not in the list, keyboard focus leaves the grid instead. It returns
    ''' False only when no columns exist or an exception is logged.
    ''' </summary>
    Private Function dg_IHPs_LocationSet(ByRef dIHP As dispIHPDtl, ByVal col As Integer) As Boolean
        dg_IHPs_LocationSet = True
        Try
            Dim locL As Integer
            locL = disp_IHPDtls.IndexOf(dIHP)
            If locL < 0 Then
                dg_IHPs.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
                Return True
            End If
            If col < 0 Then
                If locL = 0 Then
                    dg_IHPs.MoveFocus(New TraversalRequest(FocusNavigationDirection.Previous))
                    Return True
                End If
                locL -= 1
                col = dg_IHPs.Columns.Count - 1
            ElseIf col >= dg_IHPs.Columns.Count Then
                If locL + 1 >= disp_IHPDtls.Count() Then
                    dg_IHPs.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
                    Return True
                End If
                locL += 1
                col = 0
            End If
            If col >= 0 AndAlso col < dg_IHPs.Columns.Count Then
                dg_SetCellFocus(dg_IHPs, locL, col)
            Else
                dg_IHPs_LocationSet = False
            End If
        Catch ex As Exception
            Put2LogFile("StudentInfo.dg_IHPs_LocationSet: Error - " & ex.Message)
            dg_IHPs_LocationSet = False
        End Try
    End Function

    Private Sub dg_IHPs_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles dg_IHPs.MouseDoubleClick
        Dim itm As New dispIHPDtl
        Dim col As Integer
        If dg_IHPs.IsReadOnly OrElse Not OK2ChangeIHPs() Then Return

        Dim MyDataGrid As DataGrid = CType(sender, DataGrid)
        Dim MousePosn As Point = e.GetPosition(MyDataGrid)
        Dim uie As Object = GetElementFromPoint(MyDataGrid, MousePosn)

        If uie Is Nothing Then Exit Sub
        If dg_IHPs_LocationGet(sender, itm, col) Then
            Select Case col
                Case 0  ' From Date

                    ' A double-click on a From or To date cell fills in today's date as M/dd/yy.
                    ' If the cell already shows today's date, nothing happens.
                    Dim chkDate As String = Date.Today.ToString("M/dd/yy")
                    If itm.FromDate = chkDate Then
                        Exit Sub
                    Else
                        itm.FromDate = chkDate
                    End If
                Case 1  ' To Date
                    Dim chkDate As String = Date.Today.ToString("M/dd/yy")
                    If itm.ToDate = chkDate Then
                        Exit Sub
                    Else
                        itm.ToDate = chkDate
                    End If
                Case Else
                    Exit Sub
            End Select
            ' Commits the edit, then reads the current cell again so focus comes back to the same
            ' row and column.
            dg_IHPs.CommitEdit()
            e.Handled = True
            If dg_IHPs_LocationGet(sender, itm, col) Then
                dg_IHPs_LocationSet(itm, col)
            End If
        End If
    End Sub

    ''' <summary>
    ''' The shift test is equality with ModifierKeys.Shift, so only Shift by itself moves left; any
    ''' other combination moves right. On failure col is left unchanged, and LocationSet runs in
    ''' every case, so focus returns to the same cell. Because col is ByRef, the caller sees the new
    ''' column.
    ''' </summary>
    Private Function dg_IHPs_MoveIfValid(ByRef itm As dispIHPDtl, ByRef col As Integer, ByRef errMsg As String,
                                         ByVal kbdShft As Integer) As Boolean
        dg_IHPs_MoveIfValid = False
        If dg_IHPs_Validate(itm, col, errMsg) Then
            ' Valid info is in column
            If kbdShft = ModifierKeys.Shift Then
                col -= 1                      ' move to the previous column to the left 
            Else
                col += 1                      ' move to the next column over
            End If
            dg_IHPs_MoveIfValid = True
        ElseIf errMsg.Length > 0 Then
            ShowMsg(errMsg, "Invalid Input")
            dg_IHPs_MoveIfValid = False
        End If
        dg_IHPs_LocationSet(itm, col)
    End Function

    Private Sub dg_IHPs_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles dg_IHPs.PreviewKeyDown
        Dim col As Integer
        Dim itm As New dispIHPDtl

        If e.Key = Key.Up OrElse e.Key = Key.Down Then
            If dg_IHPs_LocationGet(sender, itm, col) Then
                ' change rows but stay on same column
                Dim idx As Integer = disp_IHPDtls.FirstSelectedIndex 'row
                If idx >= 0 Then
                    Select Case e.Key
                        Case Key.Up
                            ' Pressing Up on the first row or Down on the last row beeps and exits
                            ' before e.Handled is set.
                            If idx = 0 Then
                                SoundBeep()
                                Exit Sub
                            End If
                            idx -= 1
                            itm = disp_IHPDtls(idx)
                        Case Key.Down
                            If idx + 1 >= disp_IHPDtls.Count() Then
                                SoundBeep()
                                Exit Sub
                            End If
                            idx += 1
                            itm = disp_IHPDtls(idx)
                        Case Key.Right
                            col += 1
                            If col = disp_IHPDtls.Count() Then
                                '  Last column was reached most likely do to a resize of the datagrid
                                If idx + 1 >= disp_IHPDtls.Count() Then
                                    SoundBeep()
                                    Exit Sub
                                End If
                                idx += 1
                                itm = disp_IHPDtls(idx)
                                col = 0
                            End If

                        Case Key.Left       ' Left
                            If col <= 0 Then
                                If idx = 0 Then
                                    SoundBeep()
                                    Exit Sub
                                End If
                                idx -= 1
                                itm = disp_IHPDtls(idx)
                                col = dg_IHPs.Columns.Count - 1
                            Else
                                col -= 1
                            End If

                        Case Else
                            SoundBeep()
                            Exit Sub
                    End Select
                    e.Handled = True
                    ' Commits any pending edit before moving, so the value typed in the old cell
                    ' is kept with its row.
                    dg_IHPs.CommitEdit()
                    dg_IHPs_LocationSet(itm, col)
                End If
            End If
        ElseIf e.Key = Key.Back OrElse e.Key = Key.Delete OrElse e.Key = Key.X Then
            ' Back and Delete are always handled here. X counts only as Ctrl+X, with Control as
            ' the only modifier.
            If e.Key <> Key.X OrElse e.KeyboardDevice.Modifiers = ModifierKeys.Control Then
                ' handle changes to text here.

                If OK2ChangeIHPs() Then
                    If dg_IHPs_LocationGet(sender, itm, col) Then

                        ' Shift+Delete is taken as a request to delete the whole IHP record. The
                        ' key is consumed so the grid does not also act on it.
                        If e.KeyboardDevice.Modifiers = ModifierKeys.Shift AndAlso e.Key = Key.Delete Then
                            If uiTrace Then Logit.LogMulti("StudentInfo.dg_IHPs_PreviewKeyDown: Attempt to delete IHP record.")
                            ' Prevent key input into the datagrid and assume
                            '   assume IHP record wants to be deleted - Handled
                            Delete_IHP(False)
                            e.Handled = True
                        Else
                            Dim moveVal As String
                            Dim mm_idx As Integer = 0
                            ' Only the two date columns get custom deletion. Get_Text_AfterDelete
                            ' gives the text left after the key, and the caret is placed at the
                            ' first index where old and new text differ. Other columns are left to
                            ' the grid.
                            If col <= 1 Then
                                moveVal = Get_Text_AfterDelete(e)

                                Select Case col
                                    Case 0     'From Date
                                        mm_idx = MismatchLocation(itm.FromDate, moveVal)
                                        itm.FromDate = moveVal
                                    Case 1    'To Date
                                        mm_idx = MismatchLocation(itm.ToDate, moveVal)
                                        itm.ToDate = moveVal

                                    Case Else
                                        Exit Sub
                                End Select
                                e.Handled = True
                                dg_SetCursorPosn(dg_IHPs, disp_IHPDtls.IndexOf(itm), col, mm_idx)
                            End If
                        End If
                    End If
                End If
            End If
        ElseIf e.Key = Key.Tab OrElse e.Key = Key.Return Then
            ' NOTE: 'Tab' and 'Enter/Return' has a similar functionality  
            Dim errMsg As String = ""
            ' Tab and Return are always consumed once a location is found, so the grid's own
            ' navigation never runs. The current modifiers pass through so that Shift moves
            ' backwards.
            If dg_IHPs_LocationGet(sender, itm, col) Then
                e.Handled = True
                dg_IHPs_MoveIfValid(itm, col, errMsg, e.KeyboardDevice.Modifiers)
            End If
        End If
    End Sub

    Private Sub dg_IHPs_PreviewTextInput(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles dg_IHPs.PreviewTextInput
        ' Also a Static guard. A Return or Exit Sub inside the Try still runs Finally, which
        ' clears it. The read-only and OK2ChangeIHPs checks come before the flag is set.
        Static inEvent As Boolean                    ' used to track and prevent multiple IHP_PreviewKeyPress event occurrences
        If inEvent Then Return
        If dg_IHPs.IsReadOnly OrElse Not OK2ChangeIHPs() Then Return

        Try
            inEvent = True
            Dim itm As New dispIHPDtl
            Dim col As Integer
            If Not dg_IHPs_LocationGet(sender, itm, col) Then Return
            ' Only the From Date (0) and To Date (1) columns are filtered here. Typing in other
            ' columns goes to the grid unchanged.
            If col > 1 Then Exit Sub

            Dim keyTxt As String = ""
            Dim errMsg As String = ""
            Dim retVal As Integer = 0
            Dim newCursPosn As Integer = 0

            Select Case col
                Case 0  ' From Date
                    retVal = Chk_KeyPress(e, "Date", keyTxt)
                    ' A Chk_KeyPress result of -1 marks a rejected key. The handler exits before
                    ' the row text or the caret is touched.
                    If retVal = -1 Then Exit Sub

                    newCursPosn = MismatchLocation(itm.FromDate, keyTxt)
                    itm.FromDate = keyTxt
                Case 1  ' To Date
                    retVal = Chk_KeyPress(e, "Date", keyTxt)
                    If retVal = -1 Then Exit Sub

                    newCursPosn = MismatchLocation(itm.ToDate, keyTxt)
                    itm.ToDate = keyTxt
                Case Else
                    Exit Sub
            End Select
            e.Handled = True
            ' Worked case: a mismatch result of -1 with non-empty text becomes 0, and the caret
            ' goes to position 1. A Chk_KeyPress result of 1 then validates the date and moves to
            ' the next cell.
            If newCursPosn = -1 And keyTxt.Length > 0 Then newCursPosn = 0
            dg_SetCursorPosn(dg_IHPs, disp_IHPDtls.IndexOf(itm), col, newCursPosn + 1)
            If retVal = 1 Then dg_IHPs_MoveIfValid(itm, col, errMsg, 0)

        Catch ex As Exception
        Finally
            inEvent = False
        End Try

    End Sub

#End Region

End Class
