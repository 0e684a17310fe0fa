' Handles editing of the medication dose grid: it intercepts cell edit endings, key presses, typed
' text, double clicks and column sorts, writes changes straight into the bound dispMedDose row
' item, and moves focus one cell at a time. Each handler finds the row item and display column
' with one of two LocationGet overloads, checks the entry with the dose validator, and then calls
' LocationSet to focus the target cell, wrapping across rows or out of the grid. The shared
' prog_ctrl flag makes the validation handlers skip focus changes made by code, and static
' inProgress flags stop re-entry. Option Compare Text makes the = string comparisons here
' case-insensitive.
Option Compare Text

Imports NAV4_DBAcc.ProjStuf
Imports NAV4_DBAcc.PageFns
Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.CntrlHelpers
Imports DorvaLor.Share_Rpts
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Partial Public Class StudentInfo
  Inherits Window

#Region "Variables"


#End Region

#Region "Med Tab"

  'Programmed to edit only - adds are generated programmatically
  Private Sub dg_MedDose_CellEditEnding(sender As Object, e As DataGridCellEditEndingEventArgs) Handles dg_MedDoses.CellEditEnding
    Const procName As String = "StudentInfo.dg_MedDose_CellEditEnding"
    ' Static, so it persists across calls and blocks re-entry when ShowMsg or refocusing raises
    ' another CellEditEnding while this one is still running.
    Static inProgress As Boolean = False
    Dim col As Integer

    If inProgress = True Then Return
    If StartUp_Shutdown = True Then Return
    If prog_ctrl = True Then Return

    ' The Finally block sets prog_ctrl to False whatever its value was on entry, and also clears
    ' inProgress.
    Try '(to ensure flag gets reset)
      inProgress = True
      Dim dsply As New dispMedDose
      If dg_MedDose_LocationGet(e, dsply, col) Then
        Dim errMsg As String = ""
        If dg_MedDose_Validate(dsply, col, errMsg) = False Then
          ' Only a non-empty errMsg shows the message, cancels the edit and puts focus back on the
          ' same cell. A failed validation with an empty message lets the edit commit.
          If errMsg.Length > 0 Then ShowMsg(errMsg, "Invalid Medication Entry") : e.Cancel = True : dg_MedDose_LocationSet(dsply, col)
        End If
      End If
    Catch ex As Exception
      Put2LogFile(procName & ": Error - " & ex.Message)
    Finally
      prog_ctrl = False
      inProgress = False
    End Try

  End Sub
  ''' <summary>
  ''' Reads the grid's current cell and accepts only text and combo box columns, matched by
  ''' type-name suffix. Outputs are reset to a new item and col -99 first, so a caller that gets
  ''' False sees that sentinel. Errors such as a failed cast are logged and return False.
  ''' </summary>
  Private Function dg_MedDose_LocationGet(sender As Object, ByRef dDose As dispMedDose, ByRef col As Integer) As Boolean
    Const procName As String = "StudentInfo.dg_MedDose_LocationGet"
    Dim rv As Boolean = False

    dDose = New dispMedDose : col = -99 'reset
    Try
      If sender IsNot Nothing Then 'sender is the datagrid
        Dim dg As DataGrid = CType(sender, DataGrid)
        If dg.CurrentCell.IsValid Then
          Dim ci As DataGridCellInfo = dg.CurrentCell
          If ci.Column.GetType.ToString.EndsWith("DataGridTextColumn") = True Then
            col = ci.Column.DisplayIndex
            dDose = CType(ci.Item, dispMedDose)
            rv = True
          ElseIf ci.Column.GetType.ToString.EndsWith("DataGridComboBoxColumn") = True Then
            col = ci.Column.DisplayIndex
            dDose = CType(ci.Item, dispMedDose)
            rv = True
          End If
          ci = Nothing
        End If
        dg = Nothing
      End If
    Catch ex As Exception
      Put2LogFile(procName & ": Error(1) - " & ex.Message)
    End Try
    Return rv

  End Function
  ''' <summary>
  ''' This overload is chosen when the edit-ending event args are passed. It uses the row being
  ''' edited rather than the grid's current cell and accepts any column type.
  ''' </summary>
  Private Function dg_MedDose_LocationGet(sender As DataGridCellEditEndingEventArgs, ByRef dDos As dispMedDose, ByRef col As Integer) As Boolean
    Const procName As String = "StudentInfo.dg_MedDose_LocationGet"
    Dim rv As Boolean = False

    dDos = New dispMedDose : col = -99 'reset
    Try
      If sender IsNot Nothing Then
        dDos = CType(sender.Row.Item, dispMedDose)
        col = sender.Column.DisplayIndex : rv = True
      End If
    Catch ex As Exception
      Put2LogFile(procName & ": Error(2) - " & ex.Message)
    End Try
    Return rv

  End Function
  ''' <summary>
  ''' Focuses the cell at the item's index and column, wrapping out-of-range columns. For example,
  ''' col -1 on row 3 becomes row 2, last column, while col -1 on row 0 moves focus to the previous
  ''' control. A col at or past Columns.Count becomes column 0 of the next row, or goes to
  ''' exp_MedCounts after the last row. prog_ctrl is held True meanwhile, so validation handlers
  ''' ignore these focus changes.
  ''' </summary>
  Private Function dg_MedDose_LocationSet(ByRef dDos As dispMedDose, col As Integer) As Boolean
    Const procName As String = "StudentInfo.dg_MedDose_LocationSet"
    Dim b As Boolean = True
    Dim rIdx As Integer

    Dim pctl_flag As Boolean = prog_ctrl
    Try
      prog_ctrl = True : rIdx = disp_MedDoses.IndexOf(dDos)
      ' If the item is not in the list, focus just moves on and the call still reports success.
      If rIdx < 0 Then : dg_MedDoses.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next)) : Return True : End If 'should never happen

      If col < 0 Then
        If rIdx = 0 Then : dg_MedDoses.MoveFocus(New TraversalRequest(FocusNavigationDirection.Previous)) : Return True : End If 'move back one control
        rIdx -= 1 : col = dg_MedDoses.Columns.Count - 1
      ElseIf col >= dg_MedDoses.Columns.Count Then
        Try
          ' Returning from inside the Try still runs the outer Finally, so prog_ctrl is restored.
          If rIdx + 1 >= disp_MedDoses.Count Then exp_MedCounts.Focus() : Return True
          rIdx += 1 : col = 0
        Catch ex As Exception
          Put2LogFile(procName & ": Error(2) - " & ex.Message)
        End Try
      End If
      If col >= 0 AndAlso col < dg_MedDoses.Columns.Count Then
        dg_SetCellFocus(dg_MedDoses, rIdx, col)
        ' String.Contains is ordinal, so this test is case-sensitive despite Option Compare Text.
        If disp_MedDoses.Item(rIdx).Dosage.Contains("Sliding") Then cmd_MedSSChg.Visibility = Visibility.Visible Else cmd_MedSSChg.Visibility = Visibility.Collapsed
      Else
        b = False
      End If
    Catch ex As Exception
      Put2LogFile(procName & ": Error - " & ex.Message)
      b = False
    Finally
      prog_ctrl = pctl_flag 'restore it
    End Try
    Return b

  End Function

  'allows user to set Start/End Dates to today by double clicking the cell
  Private Sub dg_MedDose_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles dg_MedDoses.MouseDoubleClick
    If canChangeMeds() = False Then Return

    Dim dg As DataGrid = TryCast(sender, DataGrid) 'Only happens if student selected
    If dg Is Nothing Then SoundBeep() : Return

    ' Clicks that hit no element are ignored.
    Dim hitEl As Object = GetElementFromPoint(dg, e.GetPosition(dg))
    If hitEl Is Nothing Then Return

    Dim dDose As New dispMedDose, col As Integer
    If dg_MedDose_LocationGet(sender, dDose, col) Then

      Dim nwDate As String
      ' Column 2 takes the clock time as an HHmm integer (14:05 gives 1405) formatted by FmtTime.
      ' Columns 3 and 4 take today as M/dd/yy. An unchanged value returns early with no commit or
      ' refocus.
      Select Case col
        Case 2
          nwDate = FmtTime(CInt(Date.Now.ToString("HHmm")))
          If dDose.AdminTime = nwDate Then Return
          dDose.AdminTime = nwDate
        Case 3
          nwDate = Date.Today.ToString("M/dd/yy")
          If dDose.StartDate = nwDate Then Return
          dDose.StartDate = nwDate
        Case 4
          nwDate = Date.Today.ToString("M/dd/yy")
          If dDose.EndDate = nwDate Then Return
          dDose.EndDate = nwDate
        Case Else
          Return
      End Select
      dg_MedDoses.CommitEdit()
      e.Handled = True 'prevent any further messing with the cell
      ' The current cell is read again after the commit before focus is restored to it.
      If dg_MedDose_LocationGet(sender, dDose, col) Then dg_MedDose_LocationSet(dDose, col)
    End If
  End Sub
  ''' <summary>
  ''' On a valid entry the column steps back when the modifiers are exactly Shift, otherwise
  ''' forward. Stepping back from column 1 gives 0, which becomes -1, so LocationSet wraps to the
  ''' previous row's last column and column 0 is skipped. An invalid entry leaves col unchanged, so
  ''' focus returns to the same cell; a message is shown only if one was produced.
  ''' </summary>
  Private Function dg_MedDose_MoveIfValid(ByRef itm As dispMedDose, ByRef col As Integer, ByRef errMsg As String, kbdShft As Integer) As Boolean
    Dim b As Boolean

    If dg_MedDose_Validate(itm, col, errMsg) = True Then
      If kbdShft = ModifierKeys.Shift Then
        col -= 1 : If col = 0 Then col = -1
      Else
        col += 1 : If col = 0 Then col = 1
      End If
      b = True
    ElseIf errMsg.Length > 0 Then
      ShowMsg(errMsg, "Invalid Input")
      b = False
    End If

    dg_MedDose_LocationSet(itm, col)
    Return b

  End Function
  Private Sub dg_MedDose_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles dg_MedDoses.PreviewKeyDown
    'used for handling delete or change of a bit of "text"
    Dim col As Integer, itm As New dispMedDose

    If e.Key = Key.Up OrElse e.Key = Key.Down Then 'Only achieved by keyboard
      If dg_MedDose_LocationGet(sender, itm, col) = False Then Return
      ' Up and Down keep the same column, move one row from the first selected index, and beep at
      ' either end of the list.
      Dim curRec As Integer = disp_MedDoses.FirstSelectedIndex
      If curRec < 0 Then Return
      Select Case e.Key
        Case Key.Up
          If curRec = 0 Then SoundBeep() : Return
          curRec -= 1 : itm = disp_MedDoses.Item(curRec)
        Case Key.Down
          If curRec + 1 >= disp_MedDoses.Count Then SoundBeep() : Return
          curRec += 1 : itm = disp_MedDoses.Item(curRec)
      End Select
      e.Handled = True
      dg_MedDoses.CommitEdit()
      dg_MedDose_LocationSet(itm, col)
    ElseIf e.Key = Key.Back OrElse e.Key = Key.Delete OrElse e.Key = Key.X Then
      ' X only acts when the modifiers are exactly Control, as a cut.
      If e.Key = Key.X AndAlso e.KeyboardDevice.Modifiers <> ModifierKeys.Control Then Return
      If canChangeMeds() = False Then Return
      If dg_MedDose_LocationGet(sender, itm, col) = False Then Return

      ' Shift+Delete removes the dose from the current medication, found by its source index in
      ' med.Doses. This happens only while cmd_MedChg is hidden and the user is not an
      ' administrator; the key is consumed either way.
      If e.KeyboardDevice.Modifiers = ModifierKeys.Shift AndAlso e.Key = Key.Delete Then
        If uiTrace = True Then Logit.LogMulti("StudentInfo.dg_MedDose_PreviewKeyDown: Attempt to delete dosage record.")
        If cmd_MedChg.Visibility <> Visibility.Visible AndAlso NA_Globals.IsAdministrator = False Then
          Dim med As MedGeneral = Get_CurrentMedication()
          Del_Cur_Rec(med, itm.FindSourceIndex(med.Doses), 0)
          Me("Medz") = True
        End If
        e.Handled = True
      Else
        If col = 1 Then Return 'frequency can never be changed by user - never displayed in cell
        If col > 4 Then Return 'remaining cols are comboboxes
        ' The new cell text is computed from the key and written to the item. MismatchLocation's
        ' first differing position is then used to put the caret back after the cell refreshes.
        Dim str As String = Get_Text_AfterDelete(e)
        Dim loc As Integer
        Select Case col
          Case 2 'Time Admin'd
            loc = MismatchLocation(itm.AdminTime, str)
            itm.AdminTime = str
          Case 3
            loc = MismatchLocation(itm.StartDate, str)
            itm.StartDate = str
          Case 4
            loc = MismatchLocation(itm.EndDate, str)
            itm.EndDate = str
          Case 0 'amount
            loc = MismatchLocation(itm.DoseAmt, str)
            itm.DoseAmt = str
          Case Else
            Return
        End Select
        dg_SetCursorPosn(dg_MedDoses, disp_MedDoses.IndexOf(itm), col, loc)
        Me("Medz") = True
        e.Handled = True
      End If
    ElseIf e.Key = Key.Tab OrElse e.Key = Key.Return Then
      Dim errMsg As String = ""
      If dg_MedDose_LocationGet(sender, itm, col) Then
        ' Tab and Return are always consumed here, so the grid's own navigation never runs on
        ' them.
        e.Handled = True
        dg_MedDose_MoveIfValid(itm, col, errMsg, e.KeyboardDevice.Modifiers)
      End If
    ElseIf canChangeMeds() = False Then
      e.Handled = True
    End If
  End Sub
  Private Sub dg_MedDose_PreviewTextInput(sender As Object, e As TextCompositionEventArgs) Handles dg_MedDoses.PreviewTextInput
    If dg_MedDoses.IsReadOnly = True Then Return
    If canChangeMeds() = False Then Return

    'Used for trapping text typed into the meds datagrid
    Dim col As Integer
    Dim itm As New dispMedDose

    If dg_MedDose_LocationGet(sender, itm, col) = False Then Return

    Select Case col
      ' Frequency gets no special handling, so its input passes through untouched.
      Case 1 'frequency
      Case Else
        Dim newChars As String = ""
        Dim chrsInvalid As String = "" 'just what user typed that wasn't allowed
        Dim chkMode As Integer 'setup to ensure mode can be changed in the middle
        Dim newLoc As Integer 'new location for the cursor in the datagrid cell
        Select Case col
          Case Is = 0 'dosage
            chkMode = Chk_KeyPress(e, "Real", newChars)
            ' A result of -1 exits without setting e.Handled, so the keystroke reaches the grid
            ' unchanged.
            If chkMode = -1 Then Exit Sub
            newLoc = MismatchLocation(itm.DoseAmt, newChars)
            itm.DoseAmt = newChars
          Case Is = 2 'Time given is set
            chkMode = Chk_KeyPress(e, "Time", newChars)
            If chkMode = -1 Then Exit Sub
            newLoc = MismatchLocation(itm.AdminTime, newChars)
            itm.AdminTime = newChars
          Case Is = 3 'Start date
            chkMode = Chk_KeyPress(e, "Date", newChars)
            If chkMode = -1 Then Exit Sub
            newLoc = MismatchLocation(itm.StartDate, newChars)
            itm.StartDate = newChars
          Case Is = 4 'End date
            chkMode = Chk_KeyPress(e, "Date", newChars)
            If chkMode = -1 Then Exit Sub
            newLoc = MismatchLocation(itm.EndDate, newChars)
            itm.EndDate = newChars
          Case Else
            Exit Sub
        End Select
        e.Handled = True
        ' MismatchLocation returns -1 when it finds no difference. For non-empty text the caret
        ' then goes after the first character; otherwise it goes one past the mismatch, just after
        ' the typed character.
        If newLoc = -1 And newChars.Length > 0 Then newLoc = 0 'Start dates must start from the beginning
        dg_SetCursorPosn(dg_MedDoses, disp_MedDoses.IndexOf(itm), col, newLoc + 1) 'restore focus and position
        ' A Chk_KeyPress result of 1 runs validation and advances to the next cell without any
        ' Shift reversal.
        If chkMode = 1 Then
          Dim tstStr As String = ""
          dg_MedDose_MoveIfValid(itm, col, tstStr, ModifierKeys.None)
        End If
    End Select
  End Sub
  ''' <summary>
  ''' Maps the display index to a field name and sorts the list itself. ItemsSource is reassigned
  ''' and the event handled, so the grid's own sort does not run; indexes outside 0 to 6 only
  ''' rebind.
  ''' </summary>
  Private Sub dg_MedDose_Sorting(sender As Object, e As DataGridSortingEventArgs) Handles dg_MedDoses.Sorting
    Select Case e.Column.DisplayIndex
      Case 0 : disp_MedDoses.SortByField("DOSEAMT", False)
      Case 1 : disp_MedDoses.SortByField("DOSETEXT", False)
      Case 2 : disp_MedDoses.SortByField("ADMINTIME", False)
      Case 3 : disp_MedDoses.SortByField("STARTDATE", False)
      Case 4 : disp_MedDoses.SortByField("ENDDATE", False)
      Case 5 : disp_MedDoses.SortByField("FREQUENCY", False)
      Case 6 : disp_MedDoses.SortByField("ROUTE", False)
    End Select

    dg_MedDoses.ItemsSource = disp_MedDoses
    e.Handled = True
  End Sub
  ''' <summary>
  ''' Returns True when skipped (re-entry, startup or shutdown, or prog_ctrl set), when the location
  ''' can't be read, or when validation passes. It returns False only after refocusing on an error
  ''' message, or on an exception. Unlike CellEditEnding, it shows no message and leaves prog_ctrl
  ''' alone.
  ''' </summary>
  Private Function dg_MedDose_Validate(sender As Object) As Boolean
    Const procName As String = "StudentInfo.dg_MedDoses_Validate"
    Static inProgress As Boolean = False
    Dim col As Integer

    If inProgress = True Then Return True
    If StartUp_Shutdown = True Then Return True
    If prog_ctrl = True Then Return True

    Try '(to ensure flag gets reset)
      inProgress = True : Dim dsply As New dispMedDose
      If dg_MedDose_LocationGet(sender, dsply, col) Then
        Dim errMsg As String = ""
        If dg_MedDose_Validate(dsply, col, errMsg) = True Then Return True
        If errMsg.Length > 0 Then
          dg_MedDose_LocationSet(dsply, col) : Return False
        End If
      End If
    Catch ex As Exception
      Put2LogFile(procName & ": Error - " & ex.Message) : Return False
    Finally
      inProgress = False
    End Try
    Return True

  End Function

#End Region

End Class
