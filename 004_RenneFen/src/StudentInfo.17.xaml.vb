' Validates and applies edits made in two medication grids on the student window: the dose grid,
' whose accepted values are written into the current MedDose, and the tracking grid, whose rows
' map to entries in the current medication's Tracking list. Edits arrive through cell-edit-ending,
' double-click or keyboard-move paths. Each path finds the edited row item and column, validates
' it, and then either records the change or restores the display and puts focus back on the
' offending cell. Accepted changes set currMed.Modified and the window's Medz flag. Static
' re-entrancy guards stop nested validations. Option Compare Text makes every string comparison
' here case-insensitive, including the "Sliding" checks.
Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports DorvaLor
Imports RenneFen.ProjStuf
Imports System.Windows.Input

Partial Public Class StudentInfo
    Inherits Window


    ''' <summary>
    ''' Returns True when the edit needs no action: the value is unchanged, the cell is unavailable,
    ''' or the window is in startup or programmatic control. Returns False after rejecting input,
    ''' having restored the display and refocused the cell through dg_MedDose_LocationSet. Otherwise
    ''' returns medUpd. For a new dose (IsNew) the value is written straight into the MedDose. For
    ''' an existing dose doChg is set, and the change is passed to Cre8NewRegimen instead. errMsg is
    ''' cleared on entry, and the shown paths report problems with ShowMsg rather than through
    ''' errMsg.
    ''' </summary>
    Public Function dg_MedDose_Validate(ByRef itm As dispMedDose,
                                        col As Integer,
                                        ByRef errMsg As String) As Boolean
        ' Static, so the flag persists between calls; a nested call made while this one is still
        ' running returns True at once instead of validating again.
        Static medBx_Validating As Boolean
        Dim doChg As Boolean = False
        Dim medUpd As Boolean = False
        Dim Rtn4U As Boolean
        Dim NewVal As String
        Dim frq_Changed As Boolean
        ' Only the call that set the guard clears it in Finally, so the early returns before the
        ' guard is taken leave an outer call's guard in place.
        Dim ownsGuard As Boolean = False

        Try
            errMsg = ""

            ' Edits made while the form is starting, shutting down or being driven by code are
            ' accepted without validation.
            If StartUp_Shutdown Then Return True
            If prog_ctrl Then Return True

            If medBx_Validating Then Return True
            medBx_Validating = True
            ownsGuard = True

            Dim currMed As MedGeneral = Get_CurrentMedication()

            Select Case col
                Case 0
                    ' Dose amount column; with no student key (below 1) the amount is accepted
                    ' unchecked.
                    If currMed.Student_Key < 1 Then
                        Return True
                    Else
                        NewVal = itm.DoseAmt.Trim()
                        Dim Amt As Decimal
                        ' Accepts 0 to 9999. An empty entry passes the check and is then treated
                        ' as 0.
                        If FldValidation.Chk_Real_Range(NewVal, 0, 9999, True) Then
                            If NewVal.Length = 0 Then NewVal = "0"

                            Amt = CDec(NewVal)
                            ' A non-positive amount is marked required on an existing dose. On a
                            ' new dose it keeps the normal colour if a Dosage already exists, and
                            ' is blanked otherwise.
                            If Amt <= 0 Then
                                Dim currDose As MedDose = Get_CurrentMedDose()
                                If Not currDose.IsNew Then
                                    itm.DoseAmtColor = brush_Required
                                ElseIf currDose.Dosage.Length > 0 Then
                                    itm.DoseAmtColor = brush_Window
                                Else
                                    itm.DoseAmt = ""
                                    itm.DoseAmtColor = brush_Window
                                End If
                            Else
                                itm.DoseAmtColor = brush_Window
                                itm.DoseAmt = FmtNumber(CDbl(Amt), True)
                            End If
                            ' The comparison is against itm.Dosage, not the amount alone; an
                            ' unchanged Dosage ends the call with True.
                            NewVal = itm.Dosage
                            If Get_CurrentMedDose().Dosage = NewVal Then Return True

                            With Get_CurrentMedDose()
                                If .IsNew Then
                                    .Dosage = NewVal
                                    AssureMedAdditions(currMed)
                                    medUpd = True
                                Else
                                    doChg = True
                                End If
                            End With
                        Else
                            ' On a failed range check, the displayed amount is rebuilt from the
                            ' stored Dosage. The "0" prefix keeps the string non-empty, so an
                            ' empty stored Dosage still yields an amount of 0, which gets the
                            ' required colour.
                            NewVal = "0" & Get_CurrentMedDose().Dosage.Trim()
                            Amt = first_num(NewVal)

                            itm.DoseAmt = FmtNumber(CDbl(Amt), True)
                            If Amt <= 0 Then
                                itm.DoseAmtColor = brush_Required
                            Else
                                itm.DoseAmtColor = brush_Window
                            End If
                            dg_MedDose_LocationSet(itm, 0)
                            Return False
                        End If
                    End If

                Case 1
                    ' Dosage text column; the selected text is read from the cell's ComboBox. If
                    ' the cell or its content is not available, the edit is accepted without
                    ' change.
                    Dim dgCell As DataGridCell = dg_GetCell(dg_MedDoses, disp_MedDoses.FirstSelectedIndex(), col)
                    If dgCell Is Nothing OrElse dgCell.Content Is Nothing Then Return True

                    Dim txtCntrl As ComboBox = dgCell.Content
                    If txtCntrl.SelectedIndex = -1 Then
                        NewVal = ""
                    Else
                        NewVal = CType(txtCntrl.SelectedItem, dispSimpleItem).Text.Trim()
                    End If

                    Dim workFile As MedDose = Get_CurrentMedDose()

                    itm.DoseText = NewVal
                    itm.DoseTextColor = brush_Window

                    NewVal = itm.Dosage
                    If workFile.Dosage = NewVal Then Return True

                    If workFile.IsNew Then
                        workFile.Dosage = NewVal
                        AssureMedAdditions(currMed)

                        ' A new "Sliding" dose copies the first sliding scale from another dose of
                        ' the same medication that already has a saved scale (Seq_No above 0). The
                        ' copy gets a fresh sequence number and Ref_Seq_No = 100 * DoseTime_No +
                        ' Seq_No; for example, DoseTime_No 2 and Seq_No 3 give 203. Only the first
                        ' match is copied.
                        If NewVal = "Sliding" Then
                            For k As Integer = 0 To currMed.Doses.Count() - 1
                                With currMed.Doses(k)
                                    If .Dosage = "Sliding" AndAlso
                                                        .Dose_No <> workFile.Dose_No AndAlso
                                                        .SlideScale.Count() > 0 AndAlso
                                                        .SlideScale(0).Seq_No > 0 Then
                                        workFile.SlideScale.Clear()
                                        workFile.SlideScale.Add(SlidingScales.Copy(.SlideScale(0)))
                                        workFile.SlideScale(0).Seq_No = Get_Next_SlidingScale_SeqNo(.Student_Key, cur_stud.Medz)
                                        workFile.SlideScale(0).Ref_Seq_No = 100 * workFile.DoseTime_No + workFile.Seq_No
                                        Exit For
                                    End If
                                End With
                            Next
                        End If
                        medUpd = True
                    Else
                        doChg = True
                    End If

                ' Administration time column; an empty entry becomes 0, meaning no time.
                Case 2
                    Dim workFile As MedDose = Get_CurrentMedDose()
                    Dim TimeVal As Short
                    NewVal = itm.AdminTime

                    If NewVal.Length = 0 Then
                        TimeVal = 0
                    Else
                        Rtn4U = Date_Chk(NewVal, Share_Rpts.Enum_Date_Time_Type.tm_wAMPM)

                        If Rtn4U Then
                            TimeVal = FmtTime(NewVal)
                        Else
                            ' An invalid time restores the previously stored time (blank if below
                            ' 1) and rejects the edit.
                            SoundBeep()
                            ShowMsg("Please enter a valid time in the input area.", "Invalid Time Entered")
                            If workFile.Time_Of_Day < 1 Then
                                itm.AdminTime = ""
                            Else
                                itm.AdminTime = FmtTime(workFile.Time_Of_Day)
                            End If
                            dg_MedDose_LocationSet(itm, col)
                            Return False
                        End If
                    End If

                    ' Times below 1 are shown blank, so 0 and "no time" look the same in the grid.
                    If TimeVal < 1 Then
                        itm.AdminTime = ""
                    Else
                        itm.AdminTime = FmtTime(CInt(TimeVal))
                    End If
                    If workFile.Time_Of_Day = TimeVal Then Return True

                    If workFile.IsNew Then
                        workFile.Time_Of_Day = TimeVal
                        medUpd = True
                    Else
                        doChg = True
                        ' For an existing dose, the time reaches Cre8NewRegimen as the numeric
                        ' TimeVal string, not the formatted display text.
                        NewVal = TimeVal.ToString()
                    End If

                ' Start date column; a day-of-week entry is accepted by Date_Chk.
                Case 3
                    Dim startDt As Date
                    Dim workFile As MedDose = Get_CurrentMedDose()

                    NewVal = itm.StartDate.Trim()
                    Rtn4U = Date_Chk(NewVal, Share_Rpts.Enum_Date_Time_Type.dt_wDOW, "M/dd/yyyy")        'Allow day of week as starting date.

                    If Rtn4U Then
                        startDt = CDate(NewVal)

                        ' Dates before 1/3/1900 count as unset: they are displayed blank with the
                        ' required colour, and 1/1/1900 is the sentinel used for "no date".
                        If startDt < #1/3/1900# Then
                            NewVal = ""
                            itm.StartDateColor = brush_Required
                        Else
                            NewVal = startDt.ToString("M/dd/yy")
                            itm.StartDateColor = brush_Window
                        End If
                        itm.StartDate = NewVal

                        If workFile.StartDate = startDt Then Return True

                        Dim frstd As Date = #1/1/1900#
                        Dim lastd As Date = #1/1/1900#

                        ' Once doses have been administered, the start date cannot move past the
                        ' first administration. With a first administration on 3/5, a new start of
                        ' 3/6 is rejected while 3/5 is accepted.
                        If workFile.GetAdminedRange(frstd, lastd) Then
                            If frstd < startDt Then
                                SoundBeep()
                                NewVal = "The start date may not be after a medication administration." & CRLF
                                NewVal &= "This medication was first administered on " & frstd.ToString("M/d/yy") & "."
                                ShowMsg(NewVal, "Date Change not Allowed")
                                If workFile.StartDate < #1/3/1900# Then
                                    itm.StartDate = ""
                                Else
                                    itm.StartDate = workFile.StartDate.ToString("M/dd/yy")
                                End If
                                dg_MedDose_LocationSet(itm, col)
                                Return False
                            End If
                        End If
                        ' A start date that is already set and is more than one month before today
                        ' is locked. For example, on 5/15 any stored start before 4/15 cannot be
                        ' edited.
                        If workFile.StartDate > #1/3/1900# Then
                            If workFile.StartDate < Date.Today.AddMonths(-1) Then
                                SoundBeep()
                                NewVal = "That med has been entered for over 1 month, so may not be changed."
                                ShowMsg(NewVal, "Date Change not Allowed")
                                If workFile.StartDate < #1/3/1900# Then
                                    itm.StartDate = ""
                                Else
                                    itm.StartDate = workFile.StartDate.ToString("M/dd/yy")
                                End If
                                dg_MedDose_LocationSet(itm, col)
                                Return False
                            End If
                        End If

                        ' The start/stop cross-check only warns and does not reject. Its threshold
                        ' is 1/3/1990, so dates before that skip the comparison. Stop text that
                        ' CDate cannot parse throws, and the Catch logs it.
                        Dim stpText As String = itm.EndDate().Trim()
                        Dim stpDt As Date
                        If stpText.Length > 0 Then
                            stpDt = CDate(stpText)
                        Else
                            stpDt = #1/1/1900#
                        End If
                        If (startDt > #1/3/1990#) AndAlso
                                (stpDt > #1/3/1990#) AndAlso
                                    (startDt > stpDt) Then
                            SoundBeep()
                            ShowMsg("The stop date is before the start date." & CRLF & "Please change this if it has been incorrectly entered.", "Verify Entered Dates")
                        End If
                    Else
                        SoundBeep()
                        ShowMsg("That is not a valid date." & CRLF & "Please enter a Valid Start Date.", "Invalid Date Entered")
                        dg_MedDose_LocationSet(itm, col)
                        Return False
                    End If

                    ' Start and stop dates are written directly even for existing doses, so,
                    ' unlike the other columns, they never go through Cre8NewRegimen.
                    workFile.StartDate = startDt
                    medUpd = True

                ' Stop date column, parsed and displayed the same way as the start date.
                Case 4
                    Dim stopDt As Date
                    Dim workFile As MedDose = Get_CurrentMedDose()

                    NewVal = itm.EndDate().Trim()
                    Rtn4U = Date_Chk(NewVal, Share_Rpts.Enum_Date_Time_Type.dt_wDOW, "M/dd/yyyy")
                    If Rtn4U Then
                        stopDt = CDate(NewVal)

                        If stopDt < #1/3/1900# Then
                            NewVal = ""
                            itm.EndDateColor = brush_Required
                        Else
                            NewVal = stopDt.ToString("M/dd/yy")
                            itm.EndDateColor = brush_Window
                        End If
                        itm.EndDate = NewVal

                        If workFile.EndDate = stopDt Then Return True

                        Dim frstd As Date = #1/1/1900#
                        Dim lastd As Date = #1/1/1900#
                        If workFile.GetAdminedRange(frstd, lastd) Then
                            ' The stop date cannot fall before the last administration. With the
                            ' last dose on 6/10, a stop of 6/9 is rejected and the stored stop is
                            ' redisplayed.
                            If lastd > stopDt Then
                                SoundBeep()
                                NewVal = "The stop date may not be before a medication administration." & CRLF
                                NewVal &= "This medication was last administered on " & lastd.ToString("M/d/yy") & "."
                                ShowMsg(NewVal, "Date Change not Allowed")
                                If workFile.EndDate < #1/3/1900# Then
                                    itm.EndDate = ""
                                Else
                                    itm.EndDate = workFile.EndDate.ToString("M/dd/yy")
                                End If
                                dg_MedDose_LocationSet(itm, col)
                                Return False
                            End If
                        End If

                        Dim strtText As String = itm.StartDate().Trim()
                        Dim strtDt As Date
                        If strtText.Length > 0 Then
                            strtDt = CDate(strtText)
                        Else
                            strtDt = #1/1/1900#
                        End If
                        If (stopDt > #1/3/1990#) AndAlso
                            (strtDt > #1/3/1990#) AndAlso
                                (strtDt > stopDt) Then
                            SoundBeep()
                            ShowMsg("The stop date is before the start date." & CRLF & "Please change this if it has been incorrectly entered.", "Verify Entered Dates")
                        End If
                    Else
                        SoundBeep()
                        ShowMsg("That is not a valid date." & CRLF & "Please enter a Valid Stop Date.", "Invalid Date Entered")
                        dg_MedDose_LocationSet(itm, col)
                        Return False
                    End If

                    workFile.EndDate = stopDt
                    medUpd = True

                ' Frequency column. hasFreqChanged decides whether the new frequency counts as a
                ' real change; for an existing dose, only such a change goes to Cre8NewRegimen,
                ' and any other change is written directly.
                Case 5
                    Dim workFile As MedDose = Get_CurrentMedDose()
                    Dim dgCell As DataGridCell = dg_GetCell(dg_MedDoses, disp_MedDoses.FirstSelectedIndex(), col)
                    If dgCell Is Nothing OrElse dgCell.Content Is Nothing Then Return True

                    Dim txtCntrl As ComboBox = dgCell.Content
                    If txtCntrl.SelectedIndex = -1 Then
                        NewVal = ""
                    Else
                        NewVal = CType(txtCntrl.SelectedItem, dispSimpleItem).Text.Trim()
                    End If

                    If Not workFile.Frequency = NewVal Then
                        SafeNativeMethods.Do_Events()
                        frq_Changed = hasFreqChanged(workFile.Frequency, NewVal)
                        itm.Frequency = NewVal
                        If workFile.IsNew OrElse Not frq_Changed Then
                            workFile.Frequency = NewVal
                            medUpd = True
                        Else
                            doChg = True
                        End If
                    Else
                        Return True
                    End If

                ' Route column; on an existing dose any different route goes to Cre8NewRegimen.
                Case 6
                    Dim workFile As MedDose = Get_CurrentMedDose()
                    Dim dgCell As DataGridCell = dg_GetCell(dg_MedDoses, disp_MedDoses.FirstSelectedIndex(), col)
                    If dgCell Is Nothing OrElse dgCell.Content Is Nothing Then Return True

                    Dim txtCntrl As ComboBox = dgCell.Content
                    If txtCntrl.SelectedIndex = -1 Then
                        NewVal = ""
                    Else
                        NewVal = CType(txtCntrl.SelectedItem, dispSimpleItem).Text.Trim()
                    End If

                    If Not workFile.Route = NewVal Then
                        SafeNativeMethods.Do_Events()
                        itm.Route = NewVal
                        If workFile.IsNew Then
                            workFile.Route = NewVal
                            medUpd = True
                        Else
                            doChg = True
                        End If
                    Else
                        Return True
                    End If

                ' Columns outside 0 to 6 return medUpd, which is still False at this point.
                Case Else
                    Return medUpd
            End Select

            If doChg Then
                ' Cre8NewRegimen receives the column and the new value; a nonzero result counts as
                ' an update.
                medUpd = (Cre8NewRegimen(currMed, itm, col, NewVal) <> 0)
            End If
            ' The modified flags are set whenever a column case completes, even when
            ' Cre8NewRegimen returned 0.
            currMed.Modified("Dose") = True
            Me!Medz = True

        Catch ex As Exception
            ' On an exception the call returns medUpd as it stood, which is False unless the
            ' failure came after it was set.
            Put2LogFile("StudentInfo.dg_MedDoses_Validate: Error(2) - " & ex.Message)
        Finally
            If ownsGuard Then medBx_Validating = False
        End Try

        Return medUpd

    End Function

    ''' <summary>
    ''' Ends a tracking-grid edit: gets the row item and column from the event, validates them, and
    ''' cancels the edit with a message when validation fails.
    ''' </summary>
    Private Sub dg_MedTrack_CellEditEnding(sender As Object, e As DataGridCellEditEndingEventArgs) _
        Handles dg_MedTrack.CellEditEnding

        ' Static re-entrancy guard. It is set only after the startup and program-control checks,
        ' and the Finally always clears it.
        Static mt_Cell_Editing As Boolean = False

        If mt_Cell_Editing Then Exit Sub

        If StartUp_Shutdown Then Exit Sub
        If prog_ctrl Then Exit Sub

        Dim col As Integer
        Dim dataDesc As String

        Try
            mt_Cell_Editing = True
            Dim dataItem As New dispMedTrack

            If (dg_MedTrack_LocationGet(e, dataItem, col)) Then
                dataDesc = ""

                If Not dg_MedTrack_Validate(dataItem, col, dataDesc) Then
                    ' The edit is cancelled and refocused only when validation supplies a message;
                    ' a silent False lets the edit end normally.
                    If dataDesc.Length > 0 Then
                        ShowMsg(dataDesc, "Invalid Medication Entry")
                        e.Cancel = True
                        dg_MedTrack_LocationSet(dataItem, col)
                    End If
                End If
            End If

        Catch ex As Exception
            Put2LogFile("StudentInfo.dg_Medtrack_CellEditEnding: Error - " & ex.Message)
        Finally
            mt_Cell_Editing = False
        End Try

    End Sub

    ''' <summary>
    ''' Resolves the grid's current cell to its row item and display column, and accepts only text
    ''' and combo-box columns, matched by the type-name suffix. Otherwise it returns False with col
    ''' left at -99 and an empty item.
    ''' </summary>
    Private Function dg_MedTrack_LocationGet(sender As Object,
                                             ByRef dMT As dispMedTrack,
                                             ByRef col As Integer) As Boolean
        'protects against unknown movements within the datagrid.
        Dim retVal As Boolean = False

        dMT = New dispMedTrack
        col = -99
        Try
            If sender IsNot Nothing Then
                Dim dg As DataGrid = CType(sender, DataGrid)
                If dg.CurrentCell.IsValid Then

                    Dim cellTag As DataGridCellInfo = dg.CurrentCell
                    Dim colType As String = cellTag.Column.GetType.ToString()

                    If colType.EndsWith("DataGridTextColumn") Then
                        col = cellTag.Column.DisplayIndex
                        dMT = CType(cellTag.Item, dispMedTrack)
                        retVal = True
                    ElseIf colType.EndsWith("DataGridComboBoxColumn") Then
                        col = cellTag.Column.DisplayIndex
                        dMT = CType(cellTag.Item, dispMedTrack)
                        retVal = True
                    End If
                    cellTag = Nothing
                End If
                dg = Nothing
            End If
        Catch ex As Exception
            Put2LogFile("StudentInfo.dg_MedTrack_LocationGet: Error(1) - " & ex.Message)
        End Try

        Return retVal

    End Function

    ''' <summary>
    ''' Overload for edit-ending events: it takes the row item and column straight from the event
    ''' and does no column-type check. An item that is not a dispMedTrack throws, and the exception
    ''' is logged with False returned.
    ''' </summary>
    Private Function dg_MedTrack_LocationGet(sender As DataGridCellEditEndingEventArgs,
                                             ByRef dMT As dispMedTrack,
                                             ByRef col As Integer) As Boolean
        'protects against unknown movements within the datagrid.
        Dim retVal As Boolean = False

        dMT = New dispMedTrack
        col = -99
        Try
            If sender IsNot Nothing Then
                dMT = CType(sender.Row.Item, dispMedTrack)
                col = sender.Column.DisplayIndex
                retVal = True
            End If
        Catch ex As Exception
            Put2LogFile("StudentInfo.dg_MedTrack_LocationGet: Error(2) - " & ex.Message)
        End Try

        Return retVal

    End Function

    ''' <summary>
    ''' Moves focus to a cell, wrapping one step across row ends. For example, col -1 on row 3 goes
    ''' to the last column of row 2, and col equal to Columns.Count on the last row moves keyboard
    ''' focus to the next control. An item not found in disp_MedTracks sends focus onward. Returns
    ''' False only on an exception or a column still out of range after wrapping.
    ''' </summary>
    Private Function dg_MedTrack_LocationSet(ByRef dMT As dispMedTrack, col As Integer) As Boolean
        Dim retVal As Boolean = True

        Try
            Dim idx As Integer = disp_MedTracks.IndexOf(dMT)

            If idx < 0 Then
                dg_MedTrack.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
                Return True
            End If

            If col < 0 Then                         ''Moved too far to the Left to possibly be correct.
                If idx = 0 Then
                    dg_MedTrack.MoveFocus(New TraversalRequest(FocusNavigationDirection.Previous))
                    Return True
                End If
                idx -= 1
                col = dg_MedTrack.Columns.Count - 1
            ElseIf col >= dg_MedTrack.Columns.Count Then    ''Moved too far to the Right to possibly be correct.
                If idx + 1 >= disp_MedTracks.Count() Then
                    dg_MedTrack.MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
                    Return True
                End If
                idx += 1
                col = 0
            End If

            'Valid column, set the control focus to correct foreign cell.

            If col >= 0 AndAlso col < dg_MedTrack.Columns.Count Then
                dg_SetCellFocus(dg_MedTrack, idx, col)
            Else
                retVal = False
            End If

        Catch ex As Exception
            Put2LogFile("StudentInfo.dg_MedTrack_LocationSet: Error - " & ex.Message)
            retVal = False
        End Try
        Return retVal

    End Function

    ''' <summary>
    ''' Double-click fills a tracking date. In column 0 it stamps today into Brought_Date, or into
    ''' Expiration_Date when Start_Level is negative. In column 1 it sets the computed expiry.
    ''' Unchanged values exit without marking anything modified.
    ''' </summary>
    Private Sub dg_MedTrack_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) _
        Handles dg_MedTrack.MouseDoubleClick

        Dim colIdx As Integer
        Dim dataItem As New dispMedTrack

        If canChangeMeds() = False Then Exit Sub

        Dim dg As DataGrid = CType(sender, DataGrid)
        ' Clicks that hit no element, such as empty grid space, are ignored.
        If CntrlHelpers.GetElementFromPoint(dg, e.GetPosition(dg)) Is Nothing Then Exit Sub
        If Not dg_MedTrack_LocationGet(sender, dataItem, colIdx) Then Exit Sub

        Dim currMed As MedGeneral = Get_CurrentMedication()
        ' Maps the display row to its Tracking entry. When FindSourceIndex finds none, it falls
        ' back to the display index, but only if that index is inside Tracking.
        Dim itmIndex As Integer = dataItem.FindSourceIndex(currMed.Tracking)
        If itmIndex = -1 Then
            itmIndex = disp_MedTracks.IndexOf(dataItem)
            If itmIndex >= currMed.Tracking.Count() Then
                Exit Sub
            End If
        End If
        If itmIndex = -1 Then Exit Sub

        Dim currDt As String
        Dim setVal As String

        Select Case colIdx
            Case 0
                currDt = Date.Today.ToString("M/dd/yy")
                If currMed.Tracking(itmIndex).Start_Level >= 0 Then
                    If dataItem.Brought_Date = currDt Then Exit Sub
                    dataItem.Brought_Date = currDt
                    currMed.Tracking(itmIndex).Brought_Date = Date.Today
                Else
                    ' An expiration already set is never overwritten here; the attempt only beeps.
                    If currMed.Tracking(itmIndex).Expiration_Date > #1/3/1900# Then
                        SoundBeep()
                        Exit Sub
                    End If
                    If dataItem.Expiration_Date = currDt Then Exit Sub
                    dataItem.Expiration_Date = currDt
                    currMed.Tracking(itmIndex).Expiration_Date = Date.Today
                End If
            Case 1
                setVal = CalcMedExpiry(dataItem)
                If dataItem.Expiration_Date = setVal Then Exit Sub
                dataItem.Expiration_Date = setVal
                ' An empty computed expiry is stored as the 1/1/1900 "no date" sentinel.
                currMed.Tracking(itmIndex).Expiration_Date = If(setVal.Length > 0, CDate(setVal), #1/1/1900#)
            Case Else
                Exit Sub
        End Select

        Me!Medz = True
        currMed.Modified("Track") = True

        ' The edit is committed and cleared, and the click marked handled, before the cell is
        ' re-resolved and refocused.
        dg_MedTrack.CommitEdit()
        dg_ClearEdits(dg_MedTrack)
        e.Handled = True
        AssureMedAdditions(currMed)

        If dg_MedTrack_LocationGet(sender, dataItem, colIdx) Then
            dg_MedTrack_LocationSet(dataItem, colIdx)
        End If

    End Sub

    ''' <summary>
    ''' Validates the cell, then picks the next column. kbdShft = 4 moves one left. Column 1 with an
    ''' empty Brought_Date jumps three ahead (1 to 4). Any other valid cell moves one right. On
    ''' failure the column stays put, and a message appears only if errMsg is non-empty.
    ''' dg_MedTrack_LocationSet always runs, so moves past either row end wrap.
    ''' </summary>
    Private Function dg_MedTrack_MoveIfValid(ByRef itm As dispMedTrack, ByRef col As Integer, ByRef errMsg As String, kbdShft As Integer) As Boolean
        Dim Rtn4U As Boolean = False

        If dg_MedTrack_Validate(itm, col, errMsg) Then
            If kbdShft = 4 Then
                col -= 1
            ElseIf (col = 1) AndAlso
                                (itm.Brought_Date.Trim().Length = 0) Then
                col += 3
            Else
                col += 1
            End If
            Rtn4U = True
        Else
            If errMsg.Length > 0 Then
                ShowMsg(errMsg, "Invalid Input")
                Rtn4U = False
            End If
        End If
        dg_MedTrack_LocationSet(itm, col)

        Return Rtn4U
    End Function

End Class
