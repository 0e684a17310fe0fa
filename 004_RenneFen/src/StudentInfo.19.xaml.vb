Option Compare Text

Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.CntrlHelpers
Imports DorvaLor
Imports DorvaLor.Share_Rpts
Imports DorvaLor.Print_Utils

Partial Class StudentInfo
    Inherits System.Windows.Window



    '===================================================================================================
    '       PROCEDURE ADMINISTRATION EVENTS
    '===================================================================================================

    '============  DG_PROCS HELPER FUNCTIONS      ==================================================

    'Set focus to the desired cell if currently supported by the current list.
    Private Function dg_Procs_LocationSet(ByRef dProc As dispProcDtl, ByVal col As Integer) As Boolean
        Dim ndx As Integer
        Dim ok As Boolean = True
        Try
            'Locate the row for this item. If it is no longer present, move on to the next control.
            ndx = disp_ProcDtls.IndexOf(dProc)
            ' A row that has left the list, for example after re-sorting, passes focus to the next
            ' control and still counts as success.
            If ndx < 0 Then                                     '  If item is not in the list
                dg_Procs.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
                Return True                                     '     Don't do anything else.
            End If

            'Handle going beyond the ends of the current row
            If col < 0 Then                                     'If going to the left past the start of the row
                If ndx = 0 Then                                 '  If this is the first data row
                    dg_Procs.MoveFocus(New TraversalRequest(FocusNavigationDirection.Previous)) '    Set focus on the previous control on the tab sequence
                    Return True
                Else                                            '  Otherwise, 
                    ndx -= 1                                    '    Get the previous row
                    col = dg_Procs.Columns.Count - 1            '      and set focus on its last column
                End If

            ElseIf col >= dg_Procs.Columns.Count Then           'If going to the right past the end of the row
                If ndx + 1 >= disp_ProcDtls.Count Then          '  If there are no remaining rows to display
                    dg_Procs.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next)) '    Set focus to the next control on the tab sequence
                    Return True
                Else                                            '  Otherwise, 
                    ndx += 1                                    '    Get the next row
                    col = 0                                     '      and set focus on its first column
                End If
            End If

            'Set focus on the requested data cell.
            If (col >= 0) AndAlso (col < dg_Procs.Columns.Count) Then
                dg_SetCellFocus(dg_Procs, ndx, col)
            Else
                ' Reached only when the grid has no columns to land on.
                ok = False
            End If

        Catch ex As Exception
            Put2LogFile("StudentInfo.dg_Procs_LocationSet: Error - " & ex.Message)
            ok = False
        End Try
        Return ok
    End Function


    'Contents of the time and date cells may be set to the current time or date by double-clicking in
    '   the cell, but only if the user is authorized to make this change
    Private Sub dg_Procs_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles dg_Procs.MouseDoubleClick
        Dim col As Integer
        Dim dItem As New dispProcDtl

        If Not canChangeProcs() Then Return                 'Exit if no authority to modify this data

        Dim dg As DataGrid = CType(sender, DataGrid)        'Get the mouse click location
        ' Double-clicks that land on no element, such as empty grid space, are ignored.
        If GetElementFromPoint(dg, e.GetPosition(dg)) Is Nothing Then Exit Sub

        If Not dg_Procs_LocationGet(sender, dItem, col) Then Exit Sub 'Exit if not in the desired cell
        Dim dtVal As String

        Select Case col
            Case 0
                ' "HHmm" turns 14:05 into 1405, which FmtTime formats for the cell.
                dtVal = FmtTime(CInt(DateTime.Now.ToString("HHmm")))
                ' An unchanged value exits before CommitEdit, so nothing is marked as edited.
                If dItem.Time_of_Day = dtVal Then Exit Sub
                dItem.Time_of_Day = dtVal
            Case 1
                ' Uses the same M/dd/yy form that validation writes back, so a repeat double-click
                ' compares equal and exits.
                dtVal = DateTime.Today.ToString("M/dd/yy")
                If dItem.FromDate = dtVal Then Exit Sub
                dItem.FromDate = dtVal
            Case 2
                dtVal = DateTime.Today.ToString("M/dd/yy")
                If dItem.ToDate = dtVal Then Exit Sub
                dItem.ToDate = dtVal
            ' Only the time and date columns can be filled by double-click.
            Case Else : Exit Sub
        End Select

        dg_Procs.CommitEdit()                    'Set the value to the current time 

        ' After the commit, focus is put back on the edited cell.
        If canChangeProcs() Then
            If dg_Procs_LocationGet(sender, dItem, col) Then dg_Procs_LocationSet(dItem, col)
        End If
    End Sub


    'Handle dispersement of invalid procedure input.
    Private Function dg_Procs_MoveIfValid(ByRef itm As dispProcDtl, ByRef col As Integer, ByRef errMsg As String, kbdShft As Integer) As Boolean
        Dim retVal As Boolean = False

        If dg_Procs_Validate(itm, col, errMsg) Then     'Edited input valid, then move to an adjacent cell
            ' The value is the numeric ModifierKeys value, where Shift alone is 4. Shift+Ctrl
            ' gives 6, which moves right like no modifier.
            If kbdShft = 4 Then col -= 1 Else col += 1  'If SHIFT key pressed then move to the left otherwise to the right
            retVal = True
        Else                                            'Edited input invalid, generate alert if cell not skipped
            If errMsg.Length > 0 Then
                ShowMsg(errMsg, "Invalid Input")        'Display a message if any was returned by validation routine
                retVal = False
            End If
        End If
        ' Runs on both outcomes. After valid input, col has already been shifted, so focus moves
        ' on. After invalid input, focus returns to the same cell. An out-of-range col is wrapped
        ' to the adjacent row, or focus leaves the grid.
        dg_Procs_LocationSet(itm, col)
        Return retVal
    End Function


    '============  DG_PROCS EVENTS                ==================================================

    'Direct keyboard input that is not part of data entry goes here
    Private Sub dg_Procs_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles dg_Procs.PreviewKeyDown
        Dim col As Integer
        Dim dItem As New dispProcDtl

        If (e.Key = Key.Up) OrElse (e.Key = Key.Down) Then          'LOCATION MOVEMENT:

            'NOTE: Macintosh keyboards don't have Pg-Up/Pg-Down keys, and there is no guarantee that
            '   either the NumLock ON or Tenkeyless keyboard function keys will be recognized properly.

            If dg_Procs_LocationGet(sender, dItem, col) Then        'Get current location - exit if item no longer in list
                Dim ndx As Integer = disp_ProcDtls.FirstSelectedIndex
                ' With no selected row, the arrow key is left unhandled and the grid moves as
                ' usual.
                If ndx < 0 Then Exit Sub                            ' Exit if a selection appears to not be available.
                Select Case e.Key                                   'Otherwise, adjust the current row
                    Case Key.Up                                     '  Attempt to go Up
                        If ndx = 0 Then
                            ' At the top row the focus stays put and only a beep is given.
                            SoundBeep()                             '   If we are at the top of the list
                        Else
                            ndx -= 1                                '   Set to the previous row
                            dItem = disp_ProcDtls.Item(ndx)             'Set the current row object
                        End If
                    Case Key.Down                                   '   Attempt to go down
                        If ndx + 1 >= disp_ProcDtls.Count Then
                            SoundBeep()
                        Else
                            ndx += 1
                            dItem = disp_ProcDtls.Item(ndx)
                        End If
                    Case Key.Right                                  '  Attempt to go Right
                        col += 1                                    '   Set to the next column
                        If col = disp_ProcDtls.Count Then           '   If we are now at the end of this row,
                            If ndx + 1 >= disp_ProcDtls.Count Then
                                SoundBeep()                         '     We are also at the bottom of the list
                            Else
                                ndx += 1                            '     Set to the first column of the next row
                                dItem = disp_ProcDtls.Item(ndx)
                                col = 0
                            End If
                        End If
                    Case Key.Left                                   '  Attempt to go Left
                        If col <= 0 Then                            '   If we are at the left edge already
                            If ndx = 0 Then
                                SoundBeep()                         '     We are at the top of the list
                            Else
                                ndx -= 1                            '     Set to the last column of the previous row
                                dItem = disp_ProcDtls.Item(ndx)
                                col = dg_Procs.Columns.Count - 1
                            End If
                        Else                                        '   Otherwise, move to the adjacent entry
                            col -= 1
                        End If
                    Case Else                                       '  Otherwise another key was pressed - SOUND A WARNING!
                        SoundBeep()
                        Exit Select
                End Select

                'Set new location as requested
                e.Handled = True
                dg_Procs.CommitEdit()
                dg_Procs_LocationSet(dItem, col)
                Exit Sub
            End If
        End If

        '---------- Delete characters or Delete entire record of selected row -------------
        If (e.Key = Key.Back) OrElse (e.Key = Key.Delete) OrElse (e.Key = Key.X) Then
            ' X counts only with Ctrl alone; plain X or Ctrl+Shift+X falls through as ordinary
            ' input.
            If (e.Key = Key.X) AndAlso (e.KeyboardDevice.Modifiers <> ModifierKeys.Control) Then Exit Sub
            If canChangeProcs() AndAlso dg_Procs_LocationGet(sender, dItem, col) Then 'Exit if item not in list

                Dim procNdx As Integer
                Dim discProc As Procedure
                ' Only Shift+Delete exactly removes the record. Delete, Backspace and Ctrl+X edit
                ' the cell text instead.
                If (e.KeyboardDevice.Modifiers = ModifierKeys.Shift) AndAlso (e.Key = Key.Delete) Then 'DELETE CURRENT RECORD:
                    If uiTrace Then Logit.LogMulti("StudentInfo.dg_MedDose_PreviewKeyDown: " & "Attempt to delete procedure record.")
                    If (cmd_ProcChg.Visibility <> Visibility.Visible) AndAlso (NA_Globals.IsAdministrator = False) Then 'If not editable then skip this
                        ' A negative index means the row has no matching procedure in the
                        ' student's list, so nothing is removed.
                        procNdx = dItem.FindSourceIndex(cur_stud.Procs)                      'If present, then ...
                        If procNdx >= 0 Then
                            discProc = cur_stud.Procs.Item(procNdx)
                            Del_Cur_Proc(discProc)              'Put out a 'Put to discontinued' dialog.
                            Me("Procs") = True                 'Show changes up to this point
                        End If
                    End If
                    ' The key is marked handled even when nothing is removed, so Shift+Delete
                    ' never reaches the grid's own row deletion.
                    e.Handled = True
                    Exit Sub
                End If

                '------------ Time, From_Date, or To_Date selected for input -------------------
                Dim mismatchAt As Integer
                Dim sTxt As String
                mismatchAt = 0

                ' Columns past To Date are left to the grid's default key handling.
                If col <= 2 Then                                'TIME, FROM_DATE, TO_DATE:    'Otherwise take the needed steps
                    sTxt = Get_Text_AfterDelete(e)
                    Select Case col
                        Case 0
                            ' The position where old and new text first differ is used to put the
                            ' caret back at the edit point.
                            mismatchAt = GenTools.MismatchLocation(dItem.Time_of_Day, sTxt)
                            dItem.Time_of_Day = sTxt
                        Case 1
                            mismatchAt = GenTools.MismatchLocation(dItem.FromDate, sTxt)
                            dItem.FromDate = sTxt
                        Case 2
                            mismatchAt = GenTools.MismatchLocation(dItem.ToDate, sTxt)
                            dItem.ToDate = sTxt
                        Case Else : Exit Sub
                    End Select

                    'Post the updated content of the changed cell.
                    e.Handled = True
                    dg_SetCursorPosn(dg_Procs, disp_ProcDtls.IndexOf(dItem), col, mismatchAt)
                    Me("Procs") = True          'Show changes up to this point
                    Exit Sub
                End If
            End If
        End If

        ' Tab and Return never use the grid's own navigation; validation decides whether focus
        ' moves, and Shift moves left.
        If ((e.Key = Key.Tab) OrElse (e.Key = Key.Return)) AndAlso dg_Procs_LocationGet(sender, dItem, col) Then
            Const xitMsg As String = ""
            e.Handled = True                                'Original Browser target of keystroke is ignored
            dg_Procs_MoveIfValid(dItem, col, xitMsg, CInt(e.KeyboardDevice.Modifiers))
        End If
    End Sub


    'Provide input to the text-tools control and maintain the target cell contents
    Private Sub dg_Procs_PreviewTextInput(sender As Object, e As TextCompositionEventArgs) Handles dg_Procs.PreviewTextInput
        Dim col As Integer
        Dim dItem As New dispProcDtl
        Dim xitMsg As String = ""

        If dg_Procs.IsReadOnly OrElse (Not canChangeProcs()) Then Exit Sub  'If no access to change this info, then ignore this
        If dg_Procs_LocationGet(sender, dItem, col) Then                    'Make sure that we are in a recognized cell
            ' Only the time and date columns are typed through here; the frequency column keeps
            ' the grid's normal input.
            If col > 2 Then Exit Sub                                        'Exit if something unexpected here.
            Dim msg As String = ""
            Dim exCd As Integer = 0
            Dim posn As Integer = 0
            Select Case col
                Case 0      'TIME
                    exCd = Chk_KeyPress(e, "Time", msg)
                    ' A result of -1 leaves the keystroke unhandled, so the grid processes it
                    ' normally.
                    If exCd = -1 Then Exit Sub
                    posn = MismatchLocation(dItem.Time_of_Day, msg)
                    dItem.Time_of_Day = msg
                Case 1      'FROMDATE
                    exCd = Chk_KeyPress(e, "Date", msg)
                    If exCd = -1 Then Exit Sub
                    posn = MismatchLocation(dItem.FromDate, msg)
                    dItem.FromDate = msg
                Case 2      'TODATE:
                    exCd = Chk_KeyPress(e, "Date", msg)
                    If exCd = -1 Then Exit Sub
                    posn = MismatchLocation(dItem.ToDate, msg)
                    dItem.ToDate = msg
                Case Else : Exit Sub
            End Select
            e.Handled = True

            ' When MismatchLocation finds no difference (-1) but text exists, the caret goes to
            ' position 1. Otherwise it goes just past the first differing character: posn 3 puts
            ' it at 4.
            If posn = -1 And msg.Length > 0 Then posn = 0
            dg_SetCursorPosn(dg_Procs, disp_ProcDtls.IndexOf(dItem), col, posn + 1)
            ' A result of 1 validates the cell and moves right, as if Tab had been pressed without
            ' Shift.
            If exCd = 1 Then dg_Procs_MoveIfValid(dItem, col, xitMsg, 0)
        End If
    End Sub


    'Sorting for complex cell item display of the procedure administration datagrid is based on the
    '   underlying item values and not the (possibly multiple) display values. Call the Display Items
    '   list method to do this instead of triggering the default function of the control
    Private Sub dg_Procs_Sorting(sender As Object, e As DataGridSortingEventArgs) Handles dg_Procs.Sorting
        ' Sorting follows display position, so a moved column sorts by the field now in that
        ' position. Headers past position 3 are consumed without sorting.
        Select Case e.Column.DisplayIndex
            Case 0 : disp_ProcDtls.SortByField("TIME_OF_DAY", False)         'Time of Day
            Case 1 : disp_ProcDtls.SortByField("FROMDATE", False)             'From Date
            Case 2 : disp_ProcDtls.SortByField("TODATE", False)               'To Date
            Case 3 : disp_ProcDtls.SortByField("FREQUENCY", False)        'Frequency
        End Select
        ' Reassigning the source makes the grid show the re-sorted list; marking the event handled
        ' stops the grid's own column sort.
        dg_Procs.ItemsSource = disp_ProcDtls        'Associate with grid
        e.Handled = True                            'Mark the routed event as handled so it is not triggered.
    End Sub


    'Validate the edited cell of a procedure row and record the change in the current procedure.
    Public Function dg_Procs_Validate(ByRef itm As dispProcDtl, ByVal col As Integer, ByRef errMsg As String) As Boolean
        Dim bRetVal As Boolean = False
        Dim gTxt As String
        ' Validation shows its own alerts and leaves errMsg empty, so dg_Procs_MoveIfValid does
        ' not show a second message.
        errMsg = ""                                         'Don't issue a complaint - responding control will take care of this
        ' While the window is starting up or shutting down, or the program itself is changing
        ' cells, every edit is accepted without being recorded. This keeps programmatic changes
        ' from writing back or raising alerts.
        If StartUp_Shutdown OrElse prog_ctrl Then Return True

        Dim procItm As Procedure = Get_CurrentProcedure()   'Designated work area for the event called for. If command requires, changes
        Dim tstTm As Short, tstDat As Date                  'are made to the work area, validating the field in question, and then, they 
        Select Case col                                     'are put into the database
            Case 0                                          '   TIME_OF_DAY:
                gTxt = itm.Time_of_Day.Trim
                ' A blank time is stored as 0 and shown as an empty cell in the required color.
                If gTxt.Length = 0 Then
                    tstTm = 0
                ElseIf Date_Chk(gTxt, 2) Then
                    tstTm = CType(FmtTime(gTxt), Short)
                Else
                    SoundBeep()
                    gTxt = "Please enter a valid time in the input area."
                    ShowMsg(gTxt, "Invalid Time Entered")
                    With Get_CurrentProcedure()
                        ' Puts back the stored time, where a value below 1 means no time was set.
                        If .Time_Of_Day < 1 Then
                            itm.Time_of_Day = ""
                        Else
                            itm.Time_of_Day = FmtTime(.Time_Of_Day)
                        End If
                    End With
                    dg_Procs_LocationSet(itm, col)
                    Return False
                End If
                If tstTm < 1 Then
                    itm.Time_of_Day = "" : itm.Time_of_DayColor = brush_Required
                Else
                    itm.Time_of_Day = FmtTime(tstTm) : itm.Time_of_DayColor = brush_Window
                End If
                ' An unchanged value returns without stamping Changed_By or flagging the procedure
                ' list as changed.
                If procItm.Time_Of_Day = tstTm Then Return True
                ' A new procedure only needs its work area updated. An existing one goes through
                ' Upd_ProcsDisplay, and when that reports True, the source list entry is changed
                ' by index and focus follows the item to its position.
                If procItm.IsNew Then                           'If newly added, simply record the change
                    procItm.Time_Of_Day = tstTm
                Else                                            'Otherwise, more is involved
                    Dim proNdx As Integer = itm.FindSourceIndex(cur_stud.Procs)
                    If Upd_ProcsDisplay(procItm, NA_Globals.NursesInitials) Then
                        cur_stud.Procs(proNdx).Time_Of_Day = tstTm
                        itm.Time_of_Day = FmtTime(tstTm)
                        dg_SetCellFocus(dg_Procs, proNdx, col)
                    Else
                        procItm.Time_Of_Day = tstTm
                    End If
                End If
                AssureProcAdditions(procItm)
                bRetVal = True

            Case 1                                          '   From_Date:
                gTxt = itm.FromDate.Trim
                If Date_Chk(gTxt, 3, "M/dd/yyyy") Then
                    tstDat = CDate(gTxt) : itm.FromDateColor = brush_Window
                    ' Dates before 1/3/1900 count as blank, which lets the 1/1/1900 value used
                    ' here for an unset date display as an empty, required cell.
                    If tstDat < #1/3/1900# Then
                        gTxt = "" : itm.FromDateColor = brush_Required
                    Else
                        gTxt = tstDat.ToString("M/dd/yy")
                    End If
                    itm.FromDate = gTxt
                    If procItm.FromDate = tstDat Then Return True               'Proceed only if a transaction has been requested.
                    Dim procHsty As Date = #1/1/1900#, procLast As Date = #1/1/1900#
                    If procItm.GetAdminedRange(procHsty, procLast) Then
                        ' The start date may not be later than the first administration. If it was
                        ' first given on 9/10, then 9/12 is refused and 9/10 is accepted.
                        If procHsty < tstDat Then
                            SoundBeep()
                            gTxt = "The start date may not be after a procedure administration." & CrLf
                            gTxt &= "This procedure was first administered on " & procHsty.ToString("M/d/yy") & "."
                            ShowMsg(gTxt, "Date Change not Allowed")
                            ' Puts the stored start date back into the cell before returning focus
                            ' to it.
                            itm.FromDate = procItm.FromDate.ToString("M/dd/yy")
                            dg_Procs_LocationSet(itm, col)
                            Return False
                        End If
                    End If
                    Dim tstDat2 As Date
                    gTxt = itm.ToDate.Trim
                    If gTxt.Length > 0 AndAlso IsDate(gTxt) Then
                        tstDat2 = CDate(gTxt)
                    Else
                        tstDat2 = #1/1/1900#
                    End If
                    ' Only a non-blank from date is checked against the school-year start.
                    If (tstDat > #1/3/1900#) AndAlso (tstDat < Get_RecentStartDate()) Then
                        SoundBeep()
                        gTxt = "The from date may not be before the start of this school year." & CrLf
                        gTxt &= "Please change this to some date on or after the school start date."
                        ShowMsg(gTxt, "Prior School Year Date not Allowed")
                        dg_Procs_LocationSet(itm, col)
                        Return False
                    End If
                    ' A from date after the to date only raises a warning; the new from date is
                    ' still saved. The 1990 floor keeps blank 1/1/1900 dates out of the
                    ' comparison.
                    If (tstDat > #1/3/1990#) AndAlso (tstDat2 > #1/3/1990#) AndAlso (tstDat > tstDat2) Then
                        SoundBeep()
                        gTxt = "The to date is before the from date." & CrLf
                        gTxt &= "Please change this if it has been incorrectly entered."
                        ShowMsg(gTxt, "Verify Entered Dates")
                    End If
                Else
                    itm.FromDateColor = brush_Required
                    SoundBeep()
                    gTxt = "That is not a valid date." & CrLf
                    gTxt &= "Please enter a Valid 'From Date'."
                    ShowMsg(gTxt, "Invalid Date Entered")
                    dg_Procs_LocationSet(itm, col)
                    Return False
                End If
                procItm.FromDate = tstDat
                bRetVal = True

            Case 2                                          '   To_Date:
                gTxt = itm.ToDate.Trim
                If Date_Chk(gTxt, 3, "M/dd/yyyy") Then      'Convert to system form
                    ' "1/01/1900" is treated as an unset stop date: it is stored as 1/1/1900 and
                    ' shown as an empty cell.
                    If gTxt = "1/01/1900" Then
                        gTxt = "1/1/1900" : tstDat = #1/1/1900# : itm.ToDate = ""
                    Else
                        tstDat = CDate(gTxt) : itm.ToDate = tstDat.ToString("M/dd/yy")
                    End If
                    If procItm.ToDate = tstDat Then Return True             'Proceed only if a transaction has been requested.
                    ' A stop date in the past is accepted but shown in the error color.
                    If tstDat < Date.Today Then
                        itm.ToDateColor = brush_Error
                    End If

                    'Verify that the date is not before an administration
                    Dim procAdmin1 As Date = #1/1/1900#, procAdmin2 As Date = #1/1/1900#
                    If procItm.GetAdminedRange(procAdmin1, procAdmin2) Then
                        ' The stop date may not be earlier than the last administration. The
                        ' earlier value is put back and focus stays on the cell.
                        If procAdmin2 > tstDat Then
                            SoundBeep()
                            gTxt = "The stop date may not be before a procedure administration." & CrLf
                            gTxt &= "This procedure was last administered on " & procAdmin2.ToString("M/d/yy") & "."
                            ShowMsg(gTxt, "Date Change not Allowed")
                            itm.ToDate = procItm.ToDate.ToString("M/dd/yy")
                            dg_Procs_LocationSet(itm, col)
                            Return False
                        End If

                    End If

                    Dim tstDat2 As Date
                    gTxt = itm.FromDate.Trim
                    If gTxt.Length > 0 AndAlso IsDate(gTxt) Then
                        tstDat2 = CDate(gTxt)
                    Else
                        tstDat2 = #1/1/1900#
                    End If
                    ' Unlike the from-date check, a to date before the from date is refused here,
                    ' and the to date is cleared and marked required.
                    If (tstDat2 > #1/1/1990#) AndAlso (tstDat > #1/1/1990#) AndAlso (tstDat2 > tstDat) Then
                        SoundBeep()
                        gTxt = "The to date is before the from date." & CrLf
                        gTxt &= "Please change this if it has been incorrectly entered."
                        ShowMsg(gTxt, "Verify Entered Dates")
                        itm.ToDate = "" : itm.ToDateColor = brush_Required
                        dg_Procs_LocationSet(itm, col)
                        Return False
                    End If
                    If tstDat < Date.Today Then
                        itm.ToDateColor = brush_Error
                    Else
                        itm.ToDateColor = brush_Window
                    End If
                Else
                    SoundBeep()
                    gTxt = "That is not a valid date." & CrLf
                    gTxt &= "Please enter a Valid 'To Date'."
                    ShowMsg(gTxt, "Invalid Date Entered")
                    If procItm.ToDate < #1/3/1900# Then
                        itm.ToDate = ""
                    Else
                        itm.ToDate = procItm.ToDate.ToString("M/dd/yy")
                        If procItm.ToDate < Date.Today Then
                            itm.ToDateColor = brush_Error
                        Else
                            itm.ToDateColor = brush_Window
                        End If
                    End If
                    dg_Procs_LocationSet(itm, col)
                    Return False
                End If
                procItm.ToDate = tstDat
                bRetVal = True

            Case 3                                          '   Frequency:
                Dim frstCell As DataGridCell
                Dim cmbo As ComboBox
                Dim spclReorder As Boolean

                'Cell contents do not reflect the item frequency if grid is not refreshed.
                frstCell = dg_GetCell(dg_Procs, disp_ProcDtls.FirstSelectedIndex, col)
                ' If the frequency cell has not been generated yet, there is no combo box to read,
                ' so the cell counts as valid and nothing is changed.
                If frstCell Is Nothing OrElse frstCell.Content Is Nothing Then Return True
                cmbo = CType(frstCell.Content, ComboBox)

                'Check for new value of the Frequency, adjusting the current info item and work area.
                If cmbo.SelectedIndex = -1 Then
                    gTxt = ""
                Else
                    gTxt = CType(cmbo.SelectedItem, dispSimpleItem).Text.Trim
                End If
                itm.Frequency = gTxt
                If procItm.Frequency = gTxt Then Return True

                'See if the frequency change is significant enough to require the display to be rebuilt.
                SafeNativeMethods.Do_Events()
                ' Only a significant frequency change on an existing procedure takes the
                ' remove-and-re-add path through Upd_ProcsDisplay; other changes only update the
                ' work area.
                spclReorder = hasFreqChanged(procItm.Frequency, gTxt)
                If procItm.IsNew OrElse (Not spclReorder) Then
                    procItm.Frequency = gTxt
                Else                                                        'If a more significant change - remove and add back

                    Dim proNdx As Integer = itm.FindSourceIndex(cur_stud.Procs)
                    If Upd_ProcsDisplay(procItm, NA_Globals.NursesInitials) Then 'Make changes to current item in list and save location
                        cur_stud.Procs(proNdx).Frequency = gTxt                 'Make similar change to source item
                        itm.Frequency = gTxt                                    'Reflect changes in the displayed row
                        dg_SetCellFocus(dg_Procs, proNdx, col)                  'Set focus on this item
                    Else                                                        'If the display didn't change then adjust only this item
                        procItm.Frequency = gTxt
                    End If
                End If
                AssureProcAdditions(procItm)                        'Add needed items to administration log from other students
                bRetVal = True

            Case Else
                Return bRetVal
        End Select

        ' Reached only after a successful change in one of the four columns; every early return
        ' skips the stamp and the changed flag.
        procItm.Changed_By = NA_Globals.NursesInitials               'Indicate who is making the change
        Me("Procs") = True                                          'Indicate status change and exit
        Return bRetVal
    End Function


    '===================================================================================================
    '       DIABETES SCREENING AND INSULIN RECORDS
    '===================================================================================================

    '============== DG_ScrnHist EVENTS ==================================================================

    Private Sub dg_ScrnHist_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles dg_ScrnHist.GotFocus
        DisplayInfo.Text = "Select the screening that you want to review by clicking on its date."
        e.Handled = True
    End Sub


    'Gets the screening history cell currently in focus by column and row reference. Returns True if the
    '   cell is identified properly and False if not or if an exception occurs.
    Private Function dg_ScrnHist_LocationGet(sender As Object, ByRef dImm As dispScrnRec, ByRef col As Integer) As Boolean
        Dim retVal As Boolean = False
        ' col -99 marks that no text cell was found.
        dImm = New dispScrnRec : col = -99
        Try
            If sender IsNot Nothing Then
                Dim dg As DataGrid = CType(sender, DataGrid)
                If dg.CurrentCell.IsValid Then
                    Dim dgInfo As DataGridCellInfo = dg.CurrentCell
                    ' Only text columns count; any other column type returns False.
                    If dgInfo.Column.GetType().ToString.EndsWith("DataGridTextColumn") Then
                        col = dgInfo.Column.DisplayIndex
                        dImm = CType(dgInfo.Item, dispScrnRec)
                        retVal = True
                    End If
                End If
            End If
        Catch ex As Exception
            Put2LogFile("StudentInfo.dg_ScrnHist_LocationGet: Error - " & ex.Message)
        End Try
        Return retVal
    End Function


    '============== DG_SPINAL EVENTS ==================================================================
    ' The record check screen is represented as a checked list of checkboxes. Since it is
    ' a list within a list and has no homogenous checkbox column, we need to catch different
    ' events to maintain order.
    'A checkbox change is handled in these steps.
    '   PREVIEW BUTTON DOWN: Set focus to that cell from whatever was selected
    '   PREVIEW BUTTON UP:   Toggle check and then update underlying screen status
    '   PREVIEW KEYPRESS:    Support SPACE key press action on the focused cell
    '


    'Gets the cell currently in focus by column and row reference. Returns True if the cell is identified
    '   properly and False if not or if an exception occurs.
    Private Function dg_Spinal_LocationGet(sender As Object, ByRef dSpnl As dispSpinal, ByRef col As Integer) As Boolean
        Dim retVal As Boolean = False
        Dim dgInfo As DataGridCellInfo
        dSpnl = New dispSpinal : col = -99
        Try
            If sender Is Nothing Then Return False
            dgInfo = CType(sender, DataGrid).CurrentCell    'Returns a valid cell even if not currently selected
            ' Only checkbox columns count; the label column and other types return False.
            If dgInfo.Column.GetType().ToString.EndsWith("DataGridCheckBoxColumn") Then
                col = dgInfo.Column.DisplayIndex
                dSpnl = CType(dgInfo.Item, dispSpinal)
                retVal = True
            End If
        Catch ex As Exception
            Put2LogFile("StudentInfo.dg_Spinal_LocationGet: Error - " & ex.Message)
            retVal = False
        End Try
        Return retVal
    End Function


    'When the Space Bar is pressed on the selected item, change the selected cell's check status 
    'and update the underlying screening information.
    Private Sub dg_Spinal_PreviewKeyUp(sender As Object, e As KeyEventArgs) Handles dg_Spinal.PreviewKeyUp
        Dim row As Integer, col As Integer
        Dim dspnItem As New dispSpinal

        Dim dg As DataGrid = CType(sender, DataGrid)    'Exit if no cell focused or grid is read-only
        If dg.CurrentColumn Is Nothing OrElse dg.IsReadOnly Then Exit Sub

        If dg_Spinal_LocationGet(sender, dspnItem, col) Then     'Exit if no recognized cell is selected
            ' Column 1 is the right side and column 2 the left side; no other column toggles.
            If (col <> 1) AndAlso (col <> 2) Then Exit Sub      'Exit if cell cannot be changed

            'Capture keystrokes that affect the spinal view data
            If e.Key = Key.Space Then
                If col = 1 Then dspnItem.CheckedRight = Not dspnItem.CheckedRight Else dspnItem.CheckedLeft = Not dspnItem.CheckedLeft
                ' The grid is refreshed before the row index is read, so the checkbox shows the
                ' new state.
                dg_Refresh(dg_Spinal)

                'Changes are reflected in the selected screening object
                row = disp_Spinals.Get_Index(dspnItem.Text)
                With Get_CurrentScreening()
                    ' For a screening that is not spinal, the checkbox still flips on screen, but
                    ' nothing is stored and the key is consumed.
                    If .Screening_Type <> "Spinal" Then
                        e.Handled = True
                        Exit Sub
                    End If
                    ' ExtraInfo holds two characters per spinal row: position row*2 is the right
                    ' side and row*2+1 is the left side, each "Y" or "N". For row 3, that is
                    ' positions 6 and 7.
                    .ExtraInfo = RepChar(.ExtraInfo, row * 2, CChar(If(dspnItem.CheckedRight, "Y", "N")))
                    .ExtraInfo = RepChar(.ExtraInfo, row * 2 + 1, CChar(If(dspnItem.CheckedLeft, "Y", "N")))
                End With

                'Place the cell cursor on the selected item
                dg_SetCellFocus(dg_Spinal, row, col)
                Me("Screenz") = True
                e.Handled = True
            End If

        End If
    End Sub


    'Place the clicked cell in focus
    Private Sub dg_Spinal_PreviewMouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) Handles dg_Spinal.PreviewMouseLeftButtonDown
        Dim col As Integer
        Dim dspItem As New dispSpinal
        Try
            If dg_Spinal_LocationGet(sender, dspItem, col) Then 'Get where the mouse has been clicked, if within a checkbox
                ' Column 0 holds the label text, so focus is not moved for it.
                If col = 0 Then Exit Sub                        'If the first column was clicked then no change needed
                dg_SetCellFocus(dg_Spinal, disp_Spinals.Get_Index(dspItem.Text), col)
            End If
        Catch ex As Exception
        End Try
    End Sub


    'Turn a clicked checkbox item on or off and mark the screening report as changed, provided that
    '   the clicked item is not a Button or a Scroll Bar thumb
    Private Sub dg_Spinal_PreviewMouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles dg_Spinal.PreviewMouseLeftButtonUp
        Dim col As Integer
        Dim row As Integer
        Dim src As String

        'Exit if control is not focused or is displayed read-only
        Dim dg As DataGrid = CType(sender, DataGrid)
        If dg.CurrentColumn Is Nothing OrElse dg.IsReadOnly Then Exit Sub

        'Ignore events if anything but a checkbox is clicked.
        src = e.OriginalSource.GetType.ToString
        ' Clicks on buttons or a scroll-bar thumb are ignored, so scrolling never toggles a check.
        If src.Contains("Button") OrElse src.EndsWith("Thumb") Then Exit Sub

        Dim dsItm As New dispSpinal
        If dg_Spinal_LocationGet(sender, dsItm, col) Then
            If col = 1 Then dsItm.CheckedRight = Not dsItm.CheckedRight
            If col = 2 Then dsItm.CheckedLeft = Not dsItm.CheckedLeft
            ' Only columns 1 and 2 were toggled above; any other column exits here without
            ' storing.
            If col > 2 Then Exit Sub

            dg_Refresh(dg_Spinal)

            'Changes are reflected in the selected screening object
            row = disp_Spinals.Get_Index(dsItm.Text)
            With Get_CurrentScreening()
                ' For a screening that is not spinal, the display change is kept but not stored,
                ' and no changed flag is set.
                If .Screening_Type <> "Spinal" Then Exit Sub
                .ExtraInfo = RepChar(.ExtraInfo, row * 2, CChar(If(dsItm.CheckedRight, "Y", "N")))
                .ExtraInfo = RepChar(.ExtraInfo, row * 2 + 1, CChar(If(dsItm.CheckedLeft, "Y", "N")))
            End With

            'Place the cell cursor on the selected item
            dg_SetCellFocus(dg_Spinal, row, col)
            Me("Screenz") = True

        End If
    End Sub


    '============== STUDENT INFO GOT FOCUS EVENTS ======================================================

    '----------------- DEMOGRAPHICS EXPANDER AND CONTENTS --------------------------------------------

    'Tooltips don't work on read only items. GotFocus events do. So we get around this with a direct display
    '   routine under the title bar

    Private Sub Exp_Gender_GotFocus(sender As Object, e As RoutedEventArgs) Handles exp_Gender.GotFocus
        DisplayInfo.Text = "Displays or hides gender selection options."
    End Sub

    '------------- PROCESS HISTORY ----------------------------------------------------------------------

    Private Sub Exp_MedCounts_GotFocus(sender As Object, e As RoutedEventArgs) Handles exp_MedCounts.GotFocus
        DisplayInfo.Text = "Displays or hides information about meds relating to how they were brought into the clinic."
    End Sub


End Class
