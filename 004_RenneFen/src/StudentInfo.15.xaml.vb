' Validates edits in the IHP grid and drives keyboard, mouse and focus movement in the
' immunization grid (dg_Imms). IHP start and stop dates are checked against each other and against
' the current school year, then written onto the IHP returned by Get_CurrentIHP; the approver
' combo is handled the same way. Immunization handlers first call dg_Imms_LocationGet to find the
' row's dispImm and a column number equal to the grid DisplayIndex minus 3. They may then validate
' through dg_Imms_Validate and finish with dg_Imms_LocationSet, which moves focus and wraps across
' rows. The shared prog_ctrl flag is raised while code moves focus itself, so the validation and
' focus handlers here return early instead of re-validating. Option Compare Text makes every
' string "=" here case-insensitive, including the "1/01/1900" test and the combo name checks.
Option Compare Text
Option Explicit On

Imports System.Windows
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports DorvaLor

Partial Public Class StudentInfo
    Inherits Window


    ''' <summary>
    ''' Validates one edited IHP cell chosen by col: 0 is the start date, 1 the stop date and 2 the
    ''' approver combo. Returns True when the value is acceptable, including when it equals what is
    ''' already saved. Returns False when the edit is rejected, after showing a message, or when col
    ''' is outside 0 to 2. errMsg is only cleared here; problems are reported through message boxes
    ''' instead.
    ''' </summary>
    Public Function dg_IHPs_Validate(ByRef itm As dispIHPDtl, ByVal col As Integer, ByRef errMsg As String) As Boolean
        dg_IHPs_Validate = False
        Dim ihpUpdt As Boolean = False
        errMsg = ""
        ' During startup/shutdown or while code is moving focus itself, every edit is accepted
        ' unchecked.
        If StartUp_Shutdown Then
            Return True
        ElseIf prog_ctrl Then
            Return True
        End If
        Dim tmp As String
        Dim datTmp As Date
        ' Accepted values are assigned onto this IHP; the grid row itm only holds the display text
        ' and colors.
        Dim ihpSvd As IHP = Get_CurrentIHP()
        Select Case col
            Case 0  '--------- start validation
                tmp = itm.FromDate.Trim
                ' Share_Rpts.Date_Chk decides whether the trimmed text counts as a date; only then
                ' is it parsed with CDate.
                If Share_Rpts.Date_Chk(tmp, 3, "M/dd/yyyy") Then
                    datTmp = CDate(tmp)
                    ' A date before 1/3/1900 is shown as an empty, required-colored cell. datTmp
                    ' still holds the early date and is what gets saved below.
                    If datTmp < #1/3/1900# Then
                        tmp = ""
                        itm.FromDateColor = brush_Required
                    Else
                        ' The display is normalized to M/dd/yy. For example, day 5 of a month in
                        ' year 2025 is shown with day "05" and year "25".
                        tmp = datTmp.ToString("M/dd/yy")
                        itm.FromDateColor = brush_Window
                    End If
                    itm.FromDate = tmp
                    ' An unchanged start date returns True without setting Changed_By or the
                    ' "IHPz" flag.
                    If ihpSvd.FromDate = datTmp Then Return True
                    Dim ToDateStr As String = itm.ToDate.Trim
                    Dim ToDate As Date
                    ' An empty or unreadable stop date becomes 1/1/1900, which fails the 1/3/1990 test below, so
                    ' the order check is skipped.
                    If ToDateStr.Length > 0 AndAlso IsDate(ToDateStr) Then
                        ToDate = CDate(ToDateStr)
                    Else
                        ToDate = #1/1/1900#
                    End If
                    '-----  We do not want to allow user to select a new start date ...
                    '-----  ... that comes before the start of this school year.
                    If (datTmp > #1/3/1900#) AndAlso (datTmp < SharedFns.Get_RecentStartDate()) Then
                        SharedFns.SoundBeep()
                        tmp = "The 'Start' date may not be before the start of this school year." & CRLF
                        tmp += "Please change this to some date on or after the school start date."
                        SharedFns.ShowMsg(tmp, "Prior School Year Date not Allowed")
                        dg_IHPs_LocationSet(itm, col)
                        Return False
                    End If
                    '-----  OK, We have a start date, a stop date, but they are reversed.
                    '-----  We do not want to allow user to have a start date before stop
                    If (datTmp > #1/3/1990#) AndAlso (ToDate > #1/3/1990#) AndAlso (datTmp > ToDate) Then
                        SharedFns.SoundBeep()
                        tmp = "The 'Stop' date is before the 'Start' date." & CRLF
                        tmp += "Please change this if it has been incorrectly entered."
                        SharedFns.ShowMsg(tmp, "Verify Entered Dates")
                    End If
                Else
                    itm.FromDateColor = brush_Required
                    tmp = "That is not a valid date." & CRLF
                    tmp += "Please enter a valid 'Start' date."
                    SharedFns.ShowMsg(tmp, "Invalid Date Entered")
                    dg_IHPs_LocationSet(itm, col)
                    Return False
                End If
                ihpSvd.FromDate = datTmp
                ihpSvd.IsNew = False
                ihpUpdt = True
            Case 1  '--------- stop validation
                ' Stop date: the text "1/01/1900" acts as "no stop date". It clears the cell and
                ' is stored as 1/1/1900.
                tmp = itm.ToDate.Trim
                If Share_Rpts.Date_Chk(tmp, 3, "M/dd/yyyy") Then
                    If tmp = "1/01/1900" Then
                        tmp = "1/1/1900"
                        itm.ToDate = ""
                    Else
                        datTmp = CDate(tmp)
                        tmp = datTmp.ToString("M/dd/yy")
                        itm.ToDate = tmp
                    End If
                    ' Parsing tmp again rather than the cell text means the sentinel case yields
                    ' 1/1/1900 even though the cell was cleared.
                    datTmp = CDate(tmp)
                    If ihpSvd.ToDate = datTmp Then Return True
                    Dim dat2 As Date
                    ' The start date is read from the row's display text, not from ihpSvd. Blank
                    ' or unparsable text becomes 1/1/1900, which keeps the order check below from
                    ' firing.
                    Dim tmpStr As String = itm.FromDate.Trim
                    If tmpStr.Length > 0 Then
                        If IsDate(tmpStr) Then
                            dat2 = CDate(tmpStr)
                        Else
                            dat2 = #1/1/1900#
                        End If
                    Else
                        dat2 = #1/1/1900#
                    End If
                    '-----  OK, We have a start date, a stop date, but they are reversed.
                    '-----  We do not want to allow user to have a start date before stop
                    If (dat2 > #1/1/1990#) AndAlso (datTmp > #1/1/1990#) AndAlso (dat2 > datTmp) Then
                        SharedFns.SoundBeep()
                        tmp = "The 'Stop' date is before the 'Start' date." & CRLF
                        tmp += "Please change this if it has been incorrectly entered."
                        SharedFns.ShowMsg(tmp, "Verify Entered Dates")
                        itm.ToDate = String.Empty
                        itm.ToDateColor = brush_Required
                        dg_IHPs_LocationSet(itm, col)
                        Return False
                    Else
                        '-----  We do not want to allow user to select a new end date ...
                        '-----  ... that comes after the end of this school year.
                        If datTmp > #1/3/1990# Then
                            ' The school year is taken as 364 days from Get_RecentStartDate. A
                            ' stop date 364 days after that start is accepted; one 365 days after
                            ' is refused. The message names the day 364 days after the start as
                            ' the limit.
                            If datTmp > SharedFns.Get_RecentStartDate().AddDays(364) Then
                                SharedFns.SoundBeep()
                                tmp = "The 'Stop' date is after the end of this school year." & CRLF
                                tmp = tmp & "Please change this to be before " & SharedFns.Get_RecentStartDate().AddDays(364).ToString("M/d/yy") & "."
                                SharedFns.ShowMsg(tmp, "Invalid Date Entered")
                                itm.ToDate = String.Empty
                                itm.ToDateColor = brush_Required
                                dg_IHPs_LocationSet(itm, col)
                                Return False
                            End If
                        End If
                    End If
                    ' An accepted stop date earlier than today gets the error brush, and today or
                    ' later gets the normal brush. Both are still saved.
                    If datTmp < Today Then
                        itm.ToDateColor = brush_Error
                    Else
                        itm.ToDateColor = brush_Window
                    End If
                Else
                    SharedFns.SoundBeep()
                    tmp = "That is not a valid date." & CRLF
                    tmp += "Please enter a Valid 'Stop' date."
                    SharedFns.ShowMsg(tmp, "Invalid Date Entered")
                    ' After a rejected entry, the cell shows the saved stop date again, or blank
                    ' when the saved value is before 1/3/1900. It is recolored by the same today
                    ' rule.
                    If ihpSvd.ToDate < #1/3/1900# Then
                        itm.ToDate = String.Empty
                    Else
                        itm.ToDate = ihpSvd.ToDate.ToString("M/dd/yy")
                        '-----
                        If ihpSvd.ToDate < Today Then
                            itm.ToDateColor = brush_Error
                        Else
                            itm.ToDateColor = brush_Window
                        End If
                    End If
                    dg_IHPs_LocationSet(itm, col)
                    Return False
                End If
                ihpSvd.ToDate = datTmp
                ihpSvd.IsNew = False
                ihpUpdt = True
            Case 2  '------- Created_by validation -- used to be called Staffer, now Approved by
                ' The approver value is read from the ComboBox inside the grid cell of the first
                ' selected row, not from itm. A missing cell or content is treated as valid with
                ' no change.
                Dim tmpCell As DataGridCell = CntrlHelpers.dg_GetCell(dg_IHPs, disp_IHPDtls.FirstSelectedIndex, col)
                If tmpCell Is Nothing OrElse tmpCell.Content Is Nothing Then Return True
                Dim cmbCell As ComboBox = CType(tmpCell.Content, ComboBox)

                Dim newVal As String
                If cmbCell.SelectedIndex = -1 Then
                    newVal = ""
                Else
                    Dim selItm = CType(cmbCell.SelectedItem, dispSimpleItem)
                    newVal = selItm.Text.Trim
                End If
                ' The trimmed item text is reduced with GenTools.GetLeadingText on "-" before
                ' comparing. No selection compares as an empty string.
                newVal = GenTools.GetLeadingText(newVal, "-"c)
                If ihpSvd.Created_By = newVal Then Return True
                ' Pending UI messages are pumped before the new approver is stored.
                SafeNativeMethods.Do_Events()

                ihpSvd.Created_By = newVal
                ihpSvd.IsNew = False
                ihpUpdt = True
        End Select
        ' Reached only when no branch returned early. Even for a column outside 0 to 2 it stamps
        ' Changed_By and sets the "IHPz" entry through the class's default indexer, though it then
        ' returns False.
        ihpSvd.Changed_By = NA_Globals.NursesInitials
        Me("IHPz") = True
        Return ihpUpdt
    End Function

    ''' <summary>
    ''' Locates the immunization cell that the grid (sender) currently has, but only when it is a
    ''' text or combo column. Returns False with col = -99 and an empty dispImm otherwise, including
    ''' when an exception is logged.
    ''' </summary>
    Private Function dg_Imms_LocationGet(ByVal sender As Object, ByRef dImm As dispImm, ByRef col As Integer) As Boolean
        dg_Imms_LocationGet = False
        dImm = New dispImm
        col = -99
        Try
            If sender Is Nothing Then Return False
            Dim dg As DataGrid = CType(sender, DataGrid)
            If dg.CurrentCell.IsValid Then
                Dim currCell As DataGridCellInfo = dg.CurrentCell
                If currCell.Column.GetType.ToString.EndsWith("DataGridTextColumn") OrElse
                    currCell.Column.GetType.ToString.EndsWith("DataGridComboBoxColumn") Then
                    ' The first three display columns map to -3, -2 and -1. For example,
                    ' DisplayIndex 0 becomes -3 (DeferralDate), 2 becomes -1 (ExemptionDate) and 4
                    ' becomes 1 (ImmDate_1).
                    col = currCell.Column.DisplayIndex - 3
                    dImm = TryCast(currCell.Item, dispImm)
                    ' A row item that is not a dispImm still returns True, with a blank item in
                    ' place of the row.
                    If dImm Is Nothing Then dImm = New dispImm
                    Return True
                End If
            End If
        Catch ex As Exception
            Share_Rpts.Put2LogFile("StudentInfo.dg_Imms_LocationGet: Error - " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Same mapping, taken from a cell-edit-ending event. It returns True only when the edited
    ''' row's item is a dispImm; otherwise col stays -99.
    ''' </summary>
    Private Function dg_Imms_LocationGet(ByVal sender As DataGridCellEditEndingEventArgs, ByRef dImm As dispImm, ByRef col As Integer) As Boolean
        dg_Imms_LocationGet = False
        dImm = New dispImm
        col = -99
        Try
            If sender Is Nothing Then Return False
            dImm = TryCast(sender.Row.Item, dispImm)
            If dImm Is Nothing Then
                dImm = New dispImm
            Else
                col = (sender.Column.DisplayIndex - 3)
                Return True
            End If
        Catch ex As Exception
            Share_Rpts.Put2LogFile("StudentInfo.dg_Imms_LocationGet: Error - " & ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' Puts focus on the cell for dImm's row and column col (display column col + 3), wrapping to
    ''' the neighbouring row or out of the grid at the edges. Returns False when a call is already
    ''' in progress, when col is still out of range after wrapping, or on an exception.
    ''' </summary>
    Private Function dg_Imms_LocationSet(ByRef dImm As dispImm, ByVal col As Integer) As Boolean
        Dim svOK As Boolean = True
        Dim prvPgmCtrl As Boolean = prog_ctrl
        ' busy persists across calls. A nested call made while focus is being moved, for example
        ' from dg_Imms_PreviewLostKeyboardFocus, returns False at once.
        Static busy As Boolean = False

        '-----
        If busy Then
            Return False
        End If
        Try
            busy = True
            ' The row is found through the item's ImmType. An unknown type moves focus on to the
            ' next control instead of into the grid.
            Dim i As Integer = disp_Imms.Get_Index(dImm.ImmType) '------ turns 1003 into 3 -- an index
            If i < 0 Then
                dg_Imms.MoveFocus(New Input.TraversalRequest(Input.FocusNavigationDirection.Next))
                Return True
            ElseIf (col < 0) AndAlso (chk_Exempts.IsChecked <> True) OrElse
                  (col < -3) Then
                If i = 0 Then
                    dg_Imms.MoveFocus(New Input.TraversalRequest(Input.FocusNavigationDirection.Previous))
                    Return True
                Else
                    i -= 1
                    col = dg_Imms.Columns.Count - 4
                End If
            ElseIf (col + 3) >= dg_Imms.Columns.Count Then
                If (i + 1) >= disp_Imms.Count Then
                    dg_Imms.MoveFocus(New Input.TraversalRequest(Input.FocusNavigationDirection.Next))
                    Return True
                End If
                i += 1
                If chk_Exempts.IsChecked Then
                    col = -3
                Else
                    col = 1
                End If
            End If
            If (col + 3 >= 0) AndAlso (col + 3 < dg_Imms.Columns.Count) Then
                ' prog_ctrl is raised while focusing so that the validation and focus handlers
                ' triggered by the move return early. Finally restores the caller's value rather
                ' than forcing False.
                prog_ctrl = True
                CntrlHelpers.dg_SetCellFocus(dg_Imms, i, col + 3) '+3 due to columns added to Imms datagrid that aren't part of disp_imms
                SetImmsNotes(i)
            Else
                svOK = False
            End If
        Catch ex As Exception
            Share_Rpts.Put2LogFile("StudentInfo.dg_Imms_LocationSet: Error - " & ex.Message)
            svOK = False
        Finally
            prog_ctrl = prvPgmCtrl
            busy = False
        End Try
        Return svOK
    End Function

    ''' <summary>
    ''' Double-clicking an editable date cell fills it with today's date, commits the edit and moves
    ''' focus on. Any other column is ignored.
    ''' </summary>
    Private Sub dg_Imms_MouseDoubleClick(ByVal sender As Object, ByVal e As Input.MouseButtonEventArgs) Handles dg_Imms.MouseDoubleClick
        If dg_Imms.IsReadOnly Then Return

        Dim dg As DataGrid = CType(sender, DataGrid)
        ' Only a click that lands on an element in the grid counts.
        Dim element = CntrlHelpers.GetElementFromPoint(dg, e.GetPosition(dg))
        Dim itm As New dispImm
        Dim col As Integer
        If element Is Nothing OrElse Not dg_Imms_LocationGet(sender, itm, col) Then Return
        Dim dt As String = Date.Today.ToString("M/dd/yyyy")
        Select Case col
            Case -3
                itm.DeferralDate = dt
            Case -1
                itm.ExemptionDate = dt
            Case 1
                itm.ImmDate_1 = dt
            Case 2
                itm.ImmDate_2 = dt
            Case 3
                itm.ImmDate_3 = dt
            Case 4
                itm.ImmDate_4 = dt
            Case 5
                itm.ImmDate_5 = dt
            Case 6
                itm.ImmDate_6 = dt
            Case 7
                itm.ImmDate_7 = dt
            Case 8
                itm.ImmDate_8 = dt
            Case 9
                itm.ImmDate_9 = dt
            Case 10
                itm.ImmDate_10 = dt
            Case 11
                itm.ImmDate_11 = dt
            Case 12
                itm.ImmDate_12 = dt
            Case 13
                itm.ImmDate_13 = dt
            Case 14
                itm.ImmDate_14 = dt
            Case 15
                itm.ImmDate_15 = dt
            Case 16
                itm.ImmDate_16 = dt
            Case 17
                itm.ImmDate_17 = dt
            Case 18
                itm.ImmDate_18 = dt
            Case Else
                Return
        End Select
        dg_Imms.CommitEdit()
        ' Focus normally advances one column, and a resulting 0 becomes 1. For example, -1
        ' (exemption) goes to 1, and 3 goes to 4. A row whose ImmCode is 1004 keeps focus on the
        ' same cell when col is above 0.
        If (itm.ImmCode <> 1004) OrElse (col <= 0) Then
            col += 1
            If col = 0 Then col = 1
        End If
        dg_Imms_LocationSet(itm, col)
        ' Marking the event handled stops the grid's own double-click handling after focus was
        ' set.
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Validates the current cell through dg_Imms_Validate, then moves one column on. kbdShft = 4
    ''' is ModifierKeys.Shift, which moves backward. Any other modifier value, such as Shift+Control
    ''' (6), moves forward. Stepping onto 0 skips to -1 or 1.
    ''' </summary>
    Private Function dg_Imms_MoveIfValid(ByRef itm As dispImm, ByRef col As Integer, ByRef errMsg As String, ByVal kbdShft As Integer) As Boolean
        dg_Imms_MoveIfValid = False
        Dim chgPrvExAvail As Boolean = False
        '-------
        If dg_Imms_Validate(itm, col, errMsg) Then
            If kbdShft = 4 Then col -= 1 Else col += 1
            If col = 0 Then col = If(kbdShft = 4, -1, 1)
            chgPrvExAvail = True
        ElseIf errMsg.Length > 0 Then
            SharedFns.ShowMsg(errMsg, "Invalid Input")
            chgPrvExAvail = False
        Else
            ' An invalid value without a message returns False without moving focus.
            Return False
        End If
        dg_Imms_LocationSet(itm, col)
        Return chgPrvExAvail
    End Function

    ''' <summary>
    ''' Handles arrow navigation, Back/Delete/Ctrl+X editing, Tab/Enter validation and
    ''' Shift+Insert/Ctrl+V pasting for the immunization grid. It sets e.Handled only where it has
    ''' done the work itself.
    ''' </summary>
    Private Sub dg_Imms_PreviewKeyDown(ByVal sender As Object, ByVal e As Input.KeyEventArgs) Handles dg_Imms.PreviewKeyDown
        Dim dspImm As New dispImm
        Dim col As Integer

        If (e.Key = Input.Key.Up) OrElse (e.Key = Input.Key.Down) OrElse
           (e.Key = Input.Key.Left) OrElse (e.Key = Input.Key.Right) Then
            If dg_Imms_LocationGet(sender, dspImm, col) = False Then Return
            ' The row number comes from the item's position in disp_Imms. An item not found there
            ' leaves the key to the grid.
            Dim row As Integer = disp_Imms.IndexOf(dspImm)
            If row < 0 Then Return
            Select Case e.Key
                Case Input.Key.Up
                    If row = 0 Then SharedFns.SoundBeep() : Return
                    row -= 1
                    dspImm = disp_Imms(row)
                Case Input.Key.Down
                    If (row + 1) >= disp_Imms.Count Then SharedFns.SoundBeep() : Return
                    row += 1
                    dspImm = disp_Imms(row)
                Case Input.Key.Right
                    ' Right moves cells only when CntrlHelpers.isAtEdge reports the edge for
                    ' argument 1. Otherwise the arrow stays with the cell editor.
                    If Not CntrlHelpers.isAtEdge(e, 1) Then Return
                    col += 1
                    If col = 0 Then
                        col = 1
                    ElseIf (col + 3) >= dg_Imms.Columns.Count Then
                        If (row + 1) >= disp_Imms.Count Then SharedFns.SoundBeep() : Return
                        row += 1
                        dspImm = disp_Imms(row)
                        If chk_Exempts.IsChecked Then col = -3 Else col = 1
                    End If
                Case Input.Key.Left
                    If Not CntrlHelpers.isAtEdge(e, 0) Then Return
                    ' The first column is -3 with exemptions shown, or anything up to 0 without
                    ' them. Left from there wraps to the last column of the previous row
                    ' (Columns.Count - 4).
                    If ((chk_Exempts.IsChecked = True) AndAlso (col = -3)) OrElse
                       ((chk_Exempts.IsChecked = False) AndAlso (col <= 0)) Then
                        If row = 0 Then SharedFns.SoundBeep() : Return
                        row -= 1
                        dspImm = disp_Imms(row)
                        col = (dg_Imms.Columns.Count - 4)
                    Else
                        col -= 1
                    End If
                Case Else
                    SharedFns.SoundBeep()
                    Return
            End Select
            e.Handled = True
            ' The current edit is committed before focus moves, so the typed value reaches the row
            ' item first.
            dg_Imms.CommitEdit()
            dg_Imms_LocationSet(dspImm, col)
        ElseIf (e.Key = Input.Key.Back) OrElse (e.Key = Input.Key.Delete) OrElse (e.Key = Input.Key.X) Then
            If dg_Imms.IsReadOnly Then Return

            If e.Key = Input.Key.X Then
                If e.KeyboardDevice.Modifiers <> Input.ModifierKeys.Control Then Return
                If dg_Imms_LocationGet(sender, dspImm, col) Then
                    Dim cpyTxt As String = ""
                    Select Case col
                        Case -3
                            cpyTxt = dspImm.DeferralDate
                        Case -1
                            cpyTxt = dspImm.ExemptionDate
                        Case Else
                            If (col >= 1) AndAlso (col <= 18) Then
                                cpyTxt = dspImm.dateGet(col)
                            Else
                                cpyTxt = ""
                            End If
                    End Select
                    '-----
                    If cpyTxt.Length > 0 Then
                        Clipboard.Clear()
                        Clipboard.SetText(cpyTxt)
                    End If
                End If
            End If
            '-----
            If dg_Imms_LocationGet(sender, dspImm, col) Then
                ' Columns -2 and 0 are not handled here, so the key falls through to the grid.
                If (col = -2) OrElse (col = 0) Then
                    Return
                End If
                Dim currPos As Integer = 0
                ' The text after the deletion comes from CntrlHelpers.Get_Text_AfterDelete. The
                ' first position where the old and new texts differ becomes the caret position
                ' after the field is updated.
                Dim newDate As String = CntrlHelpers.Get_Text_AfterDelete(e)
                Select Case col
                    Case -3
                        currPos = GenTools.MismatchLocation(dspImm.DeferralDate, newDate)
                        dspImm.DeferralDate = newDate
                    Case -1
                        currPos = GenTools.MismatchLocation(dspImm.ExemptionDate, newDate)
                        dspImm.ExemptionDate = newDate
                    Case 1
                        currPos = GenTools.MismatchLocation(dspImm.ImmDate_1, newDate)
                        dspImm.ImmDate_1 = newDate
                    Case 2
                        currPos = GenTools.MismatchLocation(dspImm.ImmDate_2, newDate)
                        dspImm.ImmDate_2 = newDate
                    Case 3
                        currPos = GenTools.MismatchLocation(dspImm.ImmDate_3, newDate)
                        dspImm.ImmDate_3 = newDate
                    Case 4
                        currPos = GenTools.MismatchLocation(dspImm.ImmDate_4, newDate)
                        dspImm.ImmDate_4 = newDate
                    Case 5
                        currPos = GenTools.MismatchLocation(dspImm.ImmDate_5, newDate)
                        dspImm.ImmDate_5 = newDate
                    Case 6
                        currPos = GenTools.MismatchLocation(dspImm.ImmDate_6, newDate)
                        dspImm.ImmDate_6 = newDate
                    Case 7
                        currPos = GenTools.MismatchLocation(dspImm.ImmDate_7, newDate)
                        dspImm.ImmDate_7 = newDate
                    Case 8
                        currPos = GenTools.MismatchLocation(dspImm.ImmDate_8, newDate)
                        dspImm.ImmDate_8 = newDate
                    Case 9
                        currPos = GenTools.MismatchLocation(dspImm.ImmDate_9, newDate)
                        dspImm.ImmDate_9 = newDate
                    Case 10
                        currPos = GenTools.MismatchLocation(dspImm.ImmDate_10, newDate)
                        dspImm.ImmDate_10 = newDate
                    Case 11
                        currPos = GenTools.MismatchLocation(dspImm.ImmDate_11, newDate)
                        dspImm.ImmDate_11 = newDate
                    Case 12
                        currPos = GenTools.MismatchLocation(dspImm.ImmDate_12, newDate)
                        dspImm.ImmDate_12 = newDate
                    Case 13
                        currPos = GenTools.MismatchLocation(dspImm.ImmDate_13, newDate)
                        dspImm.ImmDate_13 = newDate
                    Case 14
                        currPos = GenTools.MismatchLocation(dspImm.ImmDate_14, newDate)
                        dspImm.ImmDate_14 = newDate
                    Case 15
                        currPos = GenTools.MismatchLocation(dspImm.ImmDate_15, newDate)
                        dspImm.ImmDate_15 = newDate
                    Case 16
                        currPos = GenTools.MismatchLocation(dspImm.ImmDate_16, newDate)
                        dspImm.ImmDate_16 = newDate
                    Case 17
                        currPos = GenTools.MismatchLocation(dspImm.ImmDate_17, newDate)
                        dspImm.ImmDate_17 = newDate
                    Case 18
                        currPos = GenTools.MismatchLocation(dspImm.ImmDate_18, newDate)
                        dspImm.ImmDate_18 = newDate
                    Case Else
                        Return
                End Select
                ' The deletion is applied to the item directly, so the event is handled. The caret
                ' is then placed at currPos in display column col + 3.
                e.Handled = True
                Dim row As Integer = disp_Imms.IndexOf(dspImm)
                CntrlHelpers.dg_SetCursorPosn(dg_Imms, row, col + 3, currPos)
            End If
        ElseIf (e.Key = Input.Key.Tab) OrElse (e.Key = Input.Key.Enter) Then
            Dim errMsg As String = ""
            ' Tab or Enter is swallowed only when the cell validates and focus was moved. The
            ' modifier flags are passed as an integer so that Shift reverses direction.
            If dg_Imms_LocationGet(sender, dspImm, col) AndAlso dg_Imms_MoveIfValid(dspImm, col, errMsg, CInt(e.KeyboardDevice.Modifiers)) Then
                e.Handled = True
            End If
        ElseIf ((e.Key = Input.Key.Insert) AndAlso (e.KeyboardDevice.Modifiers = Input.ModifierKeys.Shift)) OrElse
               ((e.Key = Input.Key.V) AndAlso (e.KeyboardDevice.Modifiers = Input.ModifierKeys.Control)) Then
            If dg_Imms.IsReadOnly Then Return
            If Clipboard.ContainsText Then
                Dim txt As String = Clipboard.GetText()
                If (txt.Trim.Length > 0) AndAlso
                        dg_Imms_LocationGet(sender, dspImm, col) Then
                    Select Case col
                        Case -3
                            dspImm.DeferralDate = txt
                        Case -1
                            dspImm.ExemptionDate = txt
                        Case Else
                            If (col < 1) OrElse (col > 18) Then Return
                            dspImm.dateSet(col, txt)
                    End Select
                    e.Handled = True
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Before focus leaves the immunization grid, validates the cell being left. Depending on where
    ''' focus is going, it may redirect or cancel the move. Marking this preview event handled keeps
    ''' keyboard focus from changing.
    ''' </summary>
    Private Sub dg_Imms_PreviewLostKeyboardFocus(ByVal sender As Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles dg_Imms.PreviewLostKeyboardFocus
        Dim identity As Integer = 0
        Const Unset_identity As Integer = 0
        Const DGridCellColumn_identity As Integer = 1
        Const DGridCellContents_identity As Integer = 2
        Const DGridCellTextbox_NoName_identity As Integer = 3
        Const DGridCellTextbox_identity As Integer = 4
        Const CulumnsIDs_identity As Integer = 5
        Const DGridCellCombo_identity As Integer = 6
        Const what_is_SwitchingTo As Integer = 7

        Dim currImm As dispImm = New dispImm
        Dim currImm1 As dispImm = New dispImm
        Dim txt As TextBox = New TextBox
        Dim combo As ComboBox = New ComboBox
        ' The static flag blocks re-entry while this handler's own focus changes raise the event
        ' again.
        Static dg_Imms_SwitchingFocus As Boolean

        If dg_Imms_SwitchingFocus OrElse StartUp_Shutdown OrElse prog_ctrl Then
            Return
        End If
        Try
            dg_Imms_SwitchingFocus = True
            ' Focus moving into or out of a combo drop-down item is ignored, so opening a list
            ' does not trigger validation.
            If e.NewFocus.GetType.ToString.EndsWith("ComboBoxItem") OrElse
               e.OldFocus.GetType.ToString.EndsWith("ComboBoxItem") Then
                Return
            End If
            currImm = New dispImm
            Dim currRow As Integer = 1
            Dim currCol As Integer = 1
            '---------------------------
            Dim cell As DataGridCell = TryCast(e.NewFocus, DataGridCell)
            If cell IsNot Nothing Then
                With cell
                    currImm1 = TryCast(.DataContext, dispImm)
                    If currImm1 Is Nothing Then
                        identity = DGridCellColumn_identity
                    Else
                        identity = DGridCellContents_identity
                        Dim currColum As String = .Column.GetType.ToString
                        If currColum.EndsWith("DataGridTextColumn") Then
                            currCol = CType(.Column, DataGridTextColumn).DisplayIndex
                        ElseIf currColum.EndsWith("DataGridComboBoxColumn") Then
                            currCol = CType(.Column, DataGridComboBoxColumn).DisplayIndex
                        Else
                            currCol = 1
                        End If
                    End If
                End With
            Else
                txt = TryCast(e.NewFocus, TextBox)
                If txt IsNot Nothing Then
                    If txt.Name.Trim.Length = 0 Then
                        identity = DGridCellTextbox_NoName_identity
                    Else
                        identity = DGridCellTextbox_identity
                    End If
                Else
                    combo = TryCast(e.NewFocus, ComboBox)
                    If combo IsNot Nothing Then
                        ' These five named combos get their own code, which lets focus go to them
                        ' unchanged. Any other combo is treated as a grid cell combo.
                        If (combo.Name = "cbo_Students") OrElse (combo.Name = "cbo_TBInduration") OrElse
                           (combo.Name = "cbo_PrintList") OrElse (combo.Name = "cbo_Grade_0") OrElse
                           (combo.Name = "cbo_Teacher_0") Then
                            identity = CulumnsIDs_identity
                        Else
                            identity = DGridCellCombo_identity
                        End If
                    Else
                        identity = what_is_SwitchingTo
                    End If
                End If
            End If
            '--------
            If dg_Imms_LocationGet(sender, currImm, currRow) Then
                Dim tmpErr As String = ""
                If dg_Imms_Validate(currImm, currRow, tmpErr) Then
                    Select Case identity
                        Case Unset_identity
                            currRow += 0
                        Case DGridCellColumn_identity
                            ' A target cell without a dispImm, or an unnamed combo, keeps focus on
                            ' the current cell. The original focus change is cancelled unless
                            ' dg_Imms_LocationSet returns False.
                            If Not dg_Imms_LocationSet(currImm, currRow) Then Return '------------ DataGridCellColumn
                            e.Handled = True
                        Case DGridCellContents_identity
                            ' A target cell in the grid is focused through dg_Imms_LocationSet
                            ' using its own row and column (currCol - 3), so the wrapping rules
                            ' apply. The original change is cancelled.
                            If Not dg_Imms_LocationSet(currImm1, currCol - 3) Then Return '------------ DataGridCellContents
                            e.Handled = True
                        Case DGridCellTextbox_NoName_identity
                            ' An unnamed TextBox, such as a cell's editing box, gets
                            ' FldValidation.GotFocusTasks while focus proceeds.
                            FldValidation.GotFocusTasks(txt) '------------ DataGridCellTextbox_NoName
                        Case DGridCellTextbox_identity
                            currRow += 0 '------------ DataGridCellTextbox
                        Case CulumnsIDs_identity
                            currRow += 0 '------------ CulumnsIDs
                        Case DGridCellCombo_identity
                            If Not dg_Imms_LocationSet(currImm, currRow) Then Return '------------ DataGridCellCombo
                            e.Handled = True
                        Case what_is_SwitchingTo
                            currRow += 0 '------------ What_is_SwitchingTo
                    End Select
                ElseIf tmpErr.Length > 0 Then
                    SharedFns.ShowMsg(tmpErr, "Invalid Date Entry")
                    dg_Imms_LocationSet(currImm, currRow)
                End If
            End If
        Catch ex As Exception
            Share_Rpts.Put2LogFile("StudentInfo.dg_Imms_PreviewLostKeyboardFocus: Error - " & ex.Message)
        Finally
            ' The re-entry flag is always cleared, including after early Returns and logged
            ' exceptions.
            dg_Imms_SwitchingFocus = False
        End Try
    End Sub


End Class
