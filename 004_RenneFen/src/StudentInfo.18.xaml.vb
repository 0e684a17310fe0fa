' Handles keyboard and text input for the medication-tracking grid and checks each edited cell
' against the medication record it came from. It also guards edit-ending on the procedures grid.
' Key and text handlers write typed text into a display row (dispMedTrack) and move the caret, and
' Tab, Enter or a completed entry hands off to dg_MedTrack_MoveIfValid. dg_MedTrack_Validate maps
' the display row back to its MedTrack through FindSourceIndex, stores accepted values and
' recalculates counts. Shared flags gate all of this: StartUp_Shutdown, prog_ctrl and
' canChangeMeds block or bypass work, and StudRecModified("Medz") records that the student's meds
' changed.
Option Compare Text
Option Explicit On

Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports DorvaLor.Share_Rpts
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Text.RegularExpressions
Imports System.Security.Permissions

Partial Public Class StudentInfo
  Inherits System.Windows.Window

#Region "Common Routines"

#End Region 'Common Routines

#Region "MedTrack Proc's"

  ''' <summary>
  ''' Up and Down move to the neighbouring record in the same column. Back, Delete and Ctrl+X edit
  ''' the text of columns 0 to 4 directly. Shift+Delete deletes the dosage record. Tab and Enter
  ''' validate and move on. Any other key is blocked when meds may not be changed.
  ''' </summary>
  Private Sub dg_MedTrack_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles dg_MedTrack.PreviewKeyDown

    ' 4/04/11 Added up/down arrow keys
    '     <shift><delete> will delete the dosage record.
    ' 5/05/16 Disable data-entry when viewing a prehistoric site.

    Dim iRow As Integer
    ' Only a placeholder; dg_MedTrack_LocationGet replaces it through ByRef with the row under the
    ' current cell.
    Dim mTrk As New dispMedTrack

    If e.Key = Key.Up OrElse e.Key = Key.Down Then
      ' iRow receives the column index, not a row; the Left branch sets it from Columns.Count.
      If Me.dg_MedTrack_LocationGet(sender, mTrk, iRow) Then
        ' A row missing from disp_MedTracks returns -1, and the key is then left to the grid.
        Dim irec As Integer = Me.disp_MedTracks.IndexOf(mTrk)
        If irec < 0 Then Return

        Select Case e.Key
        Case Key.Up
          ' On the first record, Up beeps and returns with e.Handled still False, so the grid
          ' still receives the key.
          If irec = 0 Then
            SoundBeep()
            Return
          End If

          irec -= 1

        Case Key.Down
          ' Down stops at the last record; for example, with 3 records and irec = 2, irec + 1 = 3
          ' >= 3 beeps.
          If (irec + 1) >= Me.disp_MedTracks.Count() Then
            SoundBeep()
            Return
          End If

          irec += 1

        Case Key.Right
          iRow = iRow + 1

          If iRow = Me.disp_MedTracks.Count Then
            If (irec + 1) >= Me.disp_MedTracks.Count() Then
              SoundBeep()
              Return
            End If

            irec += 1
            iRow = 0
          End If

        Case Key.Left
          If iRow <= 0 Then
            If irec = 0 Then
              SoundBeep()
              Return
            End If

            irec -= 1
            iRow = Me.dg_MedTrack.Columns.Count - 1
          Else
            iRow -= 1

          End If

        Case Else
          SoundBeep()
          Return

        End Select

        ' The target record is looked up after the index has moved, so LocationSet receives the
        ' neighbouring row.
        mTrk = Me.disp_MedTracks.Item(irec)
        e.Handled = True

        ' Commits any pending cell edit before the selection moves, so typed text reaches the
        ' bound row first.
        Me.dg_MedTrack.CommitEdit()
        Me.dg_MedTrack_LocationSet(mTrk, iRow)

        Return
      End If

    ElseIf e.Key = Key.Back OrElse e.Key = Key.Delete OrElse e.Key = Key.X Then
      If Me.canChangeMeds Then
        ' X counts only as Ctrl+X, while Back and Delete count with any modifiers. Modifiers is
        ' compared for equality, so Ctrl+Shift+X does not qualify.
        If (e.Key <> Key.X OrElse e.KeyboardDevice.Modifiers = ModifierKeys.Control) AndAlso
          Me.canChangeMeds AndAlso Me.dg_MedTrack_LocationGet(sender, mTrk, iRow) Then

          If e.KeyboardDevice.Modifiers = ModifierKeys.Shift AndAlso e.Key = Key.Delete Then

            If uiTrace Then
              Logit.LogMulti("StudentInfo.dg_Medtrack_PreviewKeyDown: Attempt to delete dosage record.")
            End If

            ' The record is deleted only when cmd_MedChg is hidden and the user is not an
            ' administrator. Either way the key is consumed below, so the grid never deletes the
            ' row itself.
            If Me.cmd_MedChg.Visibility <> Visibility.Visible AndAlso
               NA_Globals.IsAdministrator = False Then
              Del_Cur_Rec(Get_CurrentMedication(), Me.disp_MedTracks.IndexOf(mTrk), 1)
              Me.StudRecModified("Medz") = True
            End If

            e.Handled = True
            Return

          Else
            Dim sTxt As String, mismatchAt As Integer = 0

            ' Only the five text columns are edited here; Back or Delete in other columns stays
            ' unhandled and goes to the grid.
            If iRow <= 4 Then
              ' Builds the text the cell would hold once this Back or Delete keystroke is applied.
              sTxt = CntrlHelpers.Get_Text_AfterDelete(e)

              Select Case iRow
              Case 0
                ' The position returned by MismatchLocation is later used as the caret position in
                ' the edited cell.
                mismatchAt = GenTools.MismatchLocation(mTrk.Brought_Date, sTxt)
                mTrk.Brought_Date = sTxt

              Case 1
                mismatchAt = GenTools.MismatchLocation(mTrk.Expiration_Date, sTxt)
                mTrk.Expiration_Date = sTxt

              Case 2
                mismatchAt = GenTools.MismatchLocation(mTrk.AmtReceived, sTxt)
                mTrk.AmtReceived = sTxt

              Case 3
                mismatchAt = GenTools.MismatchLocation(mTrk.AmtRemaining, sTxt)
                mTrk.AmtRemaining = sTxt

              Case 4
                mismatchAt = GenTools.MismatchLocation(mTrk.AmtWithdrawn, sTxt)
                mTrk.AmtWithdrawn = sTxt
              End Select

              ' Puts the caret back into the edited cell at the computed position, since the
              ' handler has replaced the text itself.
              CntrlHelpers.dg_SetCursorPosn(Me.dg_MedTrack, Me.disp_MedTracks.IndexOf(mTrk), iRow, mismatchAt)
              Me.StudRecModified("Medz") = True
              e.Handled = True
              Return
            End If
          End If
        End If
      End If

    ElseIf e.Key = Key.Tab OrElse e.Key = Key.Enter Then
      Dim sNew As String = ""

      If Me.dg_MedTrack_LocationGet(sender, mTrk, iRow) Then
        e.Handled = True
        ' The modifier flags are passed as an integer, so MoveIfValid receives Shift together with
        ' Tab or Enter.
        Me.dg_MedTrack_MoveIfValid(mTrk, iRow, sNew, CInt(e.KeyboardDevice.Modifiers))
      End If

    Else
      ' Any key not handled above is swallowed when meds are read-only, which keeps the grid from
      ' editing by other keys.
      If Me.canChangeMeds = False Then
        e.Handled = True
      End If

    End If

  End Sub

  ''' <summary>
  ''' Each typed character goes through Chk_KeyPress. A result of -1 leaves this handler without
  ''' changing the cell. A result of 1 is treated as a complete entry: every column then validates
  ''' and moves on.
  ''' </summary>
  Private Sub dg_MedTrack_PreviewTextInput(sender As Object, e As TextCompositionEventArgs) Handles dg_MedTrack.PreviewTextInput

    ' 5/05/16 Disable data-entry when viewing a prehistoric site.

    Dim sNew As String = ""
    Dim iCol As Integer
    Dim mTrk As New dispMedTrack

    ' Typing is ignored both for a read-only grid and when med changes are disabled.
    If Me.dg_MedTrack.IsReadOnly Then Return
    If Me.canChangeMeds = False Then Return

    If Me.dg_MedTrack_LocationGet(sender, mTrk, iCol) = False Then Return
    ' Columns above 4 are the list-box columns; their input keeps default grid handling.
    If iCol > 4 Then Return

    Dim cellTxt As String = ""

    Dim mLoc As Integer = 0
    Dim iRtn As Integer = 0

    Select Case iCol
    Case 0
      Dim mgm As MedGeneral
      ' Looks up the student's medication by key and number to reach its Tracking list for the In
      ' Date check.
      mgm = Get_Current_Med(cur_stud.Medz, CInt(mTrk.Med_Key), mTrk.Med_No)

      Dim iTrk As Integer, imt As MedTrack

      iTrk = Me.disp_MedTracks.IndexOf(mTrk)
      If iTrk = -1 Then
        Return
      End If

      ' The row's position in disp_MedTracks is used directly as the index into mgm.Tracking.
      imt = mgm.Tracking.Item(iTrk)
      ' A negative Start_Level marks a withdrawal line (column 4 stores -amount there), and such
      ' lines take no In Date, so the cell is cleared.
      If imt.Start_Level < 0 Then
        SoundBeep()
        mTrk.Brought_Date = ""
        e.Handled = True
        Return
      End If

      ' Chk_KeyPress returns the resulting cell text in cellTxt. A return of -1 leaves the event
      ' unhandled.
      iRtn = CntrlHelpers.Chk_KeyPress(e, "Date", cellTxt)
      If iRtn = -1 Then Return

      mLoc = GenTools.MismatchLocation(mTrk.Brought_Date, cellTxt)
      mTrk.Brought_Date = cellTxt
      mgm = Nothing

    Case 1
      iRtn = CntrlHelpers.Chk_KeyPress(e, "Date", cellTxt)
      If iRtn = -1 Then Return

      mLoc = GenTools.MismatchLocation(mTrk.Expiration_Date, cellTxt)
      mTrk.Expiration_Date = cellTxt

    Case 2
      iRtn = CntrlHelpers.Chk_KeyPress(e, "Real", cellTxt)
      If iRtn = -1 Then Return

      mLoc = GenTools.MismatchLocation(mTrk.AmtReceived, cellTxt)
      mTrk.AmtReceived = cellTxt

    Case 3
      iRtn = CntrlHelpers.Chk_KeyPress(e, "Real", cellTxt)
      If iRtn = -1 Then Return

      mLoc = GenTools.MismatchLocation(mTrk.AmtRemaining, cellTxt)
      mTrk.AmtRemaining = cellTxt

    Case 4
      iRtn = CntrlHelpers.Chk_KeyPress(e, "Real", cellTxt)
      If iRtn = -1 Then Return

      mLoc = GenTools.MismatchLocation(mTrk.AmtWithdrawn, cellTxt)
      mTrk.AmtWithdrawn = cellTxt

    Case Else
      Return

    End Select

    e.Handled = True
    ' A mismatch result of -1 with text present moves the caret to position 1 (0 + 1). With empty
    ' text the caret goes to 0 (-1 + 1).
    If mLoc = -1 AndAlso cellTxt.Length > 0 Then
      mLoc = 0
    End If
    CntrlHelpers.dg_SetCursorPosn(Me.dg_MedTrack, Me.disp_MedTracks.IndexOf(mTrk), iCol, mLoc + 1)

    If iRtn = 1 Then
      Me.dg_MedTrack_MoveIfValid(mTrk, iCol, sNew, 0)
    End If

  End Sub

  ''' <summary>
  ''' Checks one column of a display row and, when accepted, writes it into the matching MedTrack of
  ''' the current medication and recalculates counts. False keeps the user on the cell. errMsg is
  ''' only cleared here, because messages are shown directly with ShowMsg.
  ''' </summary>
  Public Function dg_MedTrack_Validate(ByRef itm As dispMedTrack, col As Integer, ByRef errMsg As String) As Boolean

    Dim bRslt As Boolean = False, iRec As Integer, mStr As String
    errMsg = ""

    ' During startup or shutdown, or while the program itself is filling the grid, every value is
    ' accepted and nothing is written back.
    If StartUp_Shutdown Then Return True
    If Me.prog_ctrl = True Then Return True

    Dim nxtMed As MedGeneral = Me.Get_CurrentMedication

    ' FindSourceIndex matches the display row to its record in Tracking. Every later step reads
    ' and writes through iRec.
    iRec = itm.FindSourceIndex(nxtMed.Tracking)
    If iRec = -1 Then
      SoundBeep()
      mStr = "The source bottle record for this line could not be found." & CRLF
      mStr &= "No changes will be recorded."
      ShowMsg(mStr, "Internal Data Error")
      Return False
    End If

    Select Case col
    Case 0
      mStr = itm.Brought_Date.Trim()
      ' "[New]" is the placeholder text of a new line and counts as no date.
      If mStr = "[New]" Then mStr = ""

      ' On a withdrawal line, a blank In Date is accepted and any other value is refused.
      If nxtMed.Tracking.Item(iRec).Start_Level < 0 Then
        If mStr.Length = 0 Then Return True

        SoundBeep()
        mStr = "Entering an 'In Date' is not valid for withdrawn medications." & CRLF
        mStr &= "Please enter the date in the 'Out/Exp. Date' column."
        ShowMsg(mStr, "In Date not Allowed")
        Return False
      End If

      If Date_Chk(mStr, 3, "M/dd/yyyy") Then
        Dim dteBr As Date
        Dim expDte As Date
        Dim mStrX As String

        dteBr = CDate(mStr)
        itm.Brought_DateColor = brush_Window

        ' Dates before 3/1/1900 are shown blank, since 1/1/1900 stands for "no date" elsewhere in
        ' this routine.
        If dteBr < #3/1/1900# Then
          itm.Brought_Date = ""
        Else
          itm.Brought_Date = dteBr.ToString("M/dd/yy")
        End If

        ' An unchanged date returns early, which skips the recalculation and both modified flags
        ' at the end.
        If nxtMed.Tracking.Item(iRec).Brought_Date = dteBr Then
          Return True
        End If

        nxtMed.Tracking.Item(iRec).Brought_Date = dteBr
        nxtMed.Tracking.Item(iRec).Brought_Date = dteBr

        ' A missing or unparsable Out date becomes 1/1/1900, which fails the later comparison, so
        ' no warning is raised.
        mStrX = itm.Expiration_Date.Trim()
        If mStrX.Length > 0 AndAlso IsDate(mStrX) Then
          expDte = CDate(mStrX)
        Else
          expDte = #1/1/1900#
        End If

        ' Only a warning: the In Date is kept even when it is after the Out date.
        If dteBr > #1/3/1990# AndAlso expDte > #1/3/1990# AndAlso dteBr > expDte Then
          SoundBeep()
          mStr = "The out/expiration date is before the brought-in date." & CRLF
          mStr &= "Please change this if it has been incorrectly entered."
          ShowMsg(mStr, "Verify Entered Dates")
        End If
      Else
        SoundBeep()
        mStr = "That is not a valid date." & CRLF
        mStr &= "Please enter a Valid In Date."
        ShowMsg(mStr, "Invalid Date Entered")
        Return False
      End If

      ' After an accepted In Date, AssureMedAdditions runs first, then the row status is refreshed
      ' from the record, then remaining counts are recalculated.
      AssureMedAdditions(nxtMed)
      itm.Status = nxtMed.Tracking.Item(iRec).Status()

      CalcMedsRemaining(nxtMed)
      bRslt = True

    Case 1       ' Expiration Date
      If Me.StartUp_Shutdown Then
        Return True
      End If

      mStr = itm.Expiration_Date
      If Date_Chk(mStr, 3, "M/dd/yyyy") Then
        Dim expDte As Date, brDte As Date

        ' The stored sentinel 1/01/1900 is kept as a date but shown as a blank cell.
        If mStr = "1/01/1900" Then
          mStr = "1/1/1900"
          expDte = #1/1/1900#
          itm.Expiration_Date = ""
        Else
          expDte = CDate(mStr)
          itm.Expiration_Date = expDte.ToString("M/dd/yy")
        End If

        If nxtMed.Tracking.Item(iRec).Expiration_Date = expDte Then
          Return True
        End If

        nxtMed.Tracking.Item(iRec).Expiration_Date = expDte
        ' An Out date already past (and not the sentinel) is coloured as an error.
        If expDte < Date.Today AndAlso expDte > #1/3/1900# Then
          itm.Expiration_DateColor = brush_Error
        End If

        mStr = itm.Brought_Date.Trim()
        If mStr.Length > 0 Then
          If IsDate(mStr) = True Then
            brDte = CDate(mStr)
          Else
            brDte = #1/1/1900#
          End If

        Else
          brDte = #1/1/1900#
        End If

        ' Unlike the In Date check, this conflict rejects the entry: the cell is cleared and
        ' marked as required.
        If brDte > #1/1/1990# AndAlso expDte > #1/1/1990# AndAlso brDte > expDte Then
          SoundBeep()
          mStr = "The Out/Exp. Date is before the In Date." & CRLF
          mStr &= "Please change this if it has been incorrectly entered."
          ShowMsg(mStr, "Verify Entered Dates")

          itm.Expiration_Date = ""
          itm.Expiration_DateColor = brush_Required
          Return False
        End If

        If expDte < Date.Today AndAlso expDte > #1/3/1900# Then
          itm.Expiration_DateColor = brush_Error
        Else
          itm.Expiration_DateColor = brush_Window
        End If

      Else
        ' An invalid Out date restores the cell from the stored record: blank for the sentinel,
        ' otherwise the stored date, coloured by whether it is past.
        Dim mTrk As MedTrack
        SoundBeep()
        mStr = "That is not a valid date." & CRLF
        mStr &= "Please enter a Valid Out/Exp. Date."
        ShowMsg(mStr, "Invalid Date Entered")

        mTrk = nxtMed.Tracking.Item(iRec)

        If mTrk.Expiration_Date < #1/3/1900# Then
          itm.Expiration_Date = ""
        Else
          itm.Expiration_Date = mTrk.Expiration_Date.ToString("M/dd/yyyy")

          If mTrk.Expiration_Date < Date.Today Then
            itm.Expiration_DateColor = brush_Error
          Else
            itm.Expiration_DateColor = brush_Window
          End If
        End If
        mTrk = Nothing

        Return False
      End If

      AssureMedAdditions(nxtMed)
      itm.Status = nxtMed.Tracking.Item(iRec).Status()

      ' Set_Med_Track copies the display row into the medication before the counts are
      ' recalculated.
      Set_Med_Track(nxtMed, itm)
      CalcMedsRemaining(nxtMed)
      bRslt = True

    Case 2, 4
      ' Column 2 is the amount received and column 4 the amount withdrawn. Withdrawals are stored
      ' as negative Start_Level and Current_Level.
      Dim mTrk As MedTrack, dNew As Decimal, dOld As Decimal, dRem As Double
      dRem = CalcMedsRemaining(nxtMed)

      If col = 2 Then
        mStr = itm.AmtReceived
      Else
        mStr = itm.AmtWithdrawn
      End If

      ' An emptied cell becomes "00", which the follow-up checks below recognise as a cleared cell
      ' rather than a typed 0.
      If mStr = "" Then mStr = "00"
      mTrk = nxtMed.Tracking.Item(iRec)

      ' ParseDbl returns the sentinel -999888777 when the text is not a number. The cell then
      ' shows the stored amount again, negated for a withdrawal.
      If ParseDbl(mStr, -999888777) = -999888777 Then
        ' Not a number - restore the stored amount.
        If col = 2 Then
          If HasFracPart(CDbl(mTrk.Start_Level)) Then
            itm.AmtReceived = mTrk.Start_Level.ToString("###.##")
          Else
            itm.AmtReceived = mTrk.Start_Level.ToString("###")
          End If
        ElseIf HasFracPart(CDbl(mTrk.Start_Level)) Then
          itm.AmtWithdrawn = (-mTrk.Start_Level).ToString("###.##")
        Else
          itm.AmtWithdrawn = (-mTrk.Start_Level).ToString("###")
        End If

        dg_MedTrack_LocationSet(itm, col)
        Return False
      End If

      dOld = mTrk.Start_Level
      If mStr.Length = 0 Then mStr = "0"
      dNew = CDec(mStr)

      If col = 2 Then    ' Changing the amount Received.
        ' ------------------------------------------------
        '  Received (DbDateBrought)
        ' ------------------------------------------------
        If dOld = dNew Then Return True

        ' ---------------------------------
        '   Amount Received Line
        ' --------------------------------
        If mStr = "00" AndAlso mTrk.Current_Level < 0 Then
          ' This is a followup line whose values have been updated.
          ' It would not occur to the user, so the move on is quite OK.
          Return True
        End If

        ' A Current_Level that differs from Start_Level means pills were already drawn. For
        ' example, received 30 with 24 remaining locks the received amount.
        If mTrk.Current_Level <> dOld Then
          ' Line with additional received, with other transactions that affect the count.
          SoundBeep()
          mStr = "You may not modify the # Received after pills have been drawn from the bottle." & CRLF
          ShowMsg(mStr, "Invalid Entry")
          itm.AmtReceived = FmtNumber(CDbl(dOld), True)

          dg_MedTrack_LocationSet(itm, col)
          Return False
        End If

        ' Remaining is adjusted only for a positive new amount on a receipt line.
        If dNew <= 0 OrElse mTrk.Current_Level < 0 Then
          ' Nothing to adjust in the # Remaining.

        Else
          dRem = CDbl(mTrk.Current_Level)

          ' Remaining drops by the change in the received amount; for example, received 30 → 20
          ' with 30 remaining gives 30 - (30 - 20) = 20.
          If dRem - CDbl(dOld - dNew) >= 0 Then
            dRem = dRem - CDbl(dOld - dNew)
            mTrk.Current_Level = CDec(dRem)
            itm.AmtRemaining = FmtNumber(dRem, True)

          Else
            SoundBeep()
            mStr = "You may not enter an amount that would produce a negative # Remaining." & CRLF
            ShowMsg(mStr, "Invalid Entry")
            itm.AmtReceived = FmtNumber(CDbl(dOld), True)

            dg_MedTrack_LocationSet(itm, col)
            Return False
          End If
        End If

      Else            ' Change to Amount Withdrawn
        ' ------------------------------------------------
        '   Amount Withdrawn (DbDateOut)
        ' ------------------------------------------------
        If dOld = (-dNew) Then Return True

        ' ---------------------------------
        '   Amount Withdrawn Line
        ' --------------------------------
        If mStr = "00" AndAlso mTrk.Current_Level >= 0 Then
          ' This is a followup line whose values have been updated.
          ' It would not occur to the user, so the move on is quite OK.
          Return True
        End If

        ' A line that already shows a received amount cannot also hold a withdrawal; ParseInt
        ' returns -1 for unreadable text.
        If ParseInt(itm.AmtReceived, -1) > 0 Then
          SoundBeep()
          mStr = "You may not enter a withdrawn amount on a line that already has an addition amount." & CRLF
          ShowMsg(mStr, "Invalid Entry")
          itm.AmtWithdrawn = ""

          dg_MedTrack_LocationSet(itm, col)
          Return False
        Else
          ' When a withdrawal line has an In Date but no Out date, the date moves to the Out
          ' column and the In Date is blanked, since withdrawals use the Out date.
          If mTrk.Brought_Date > #1/1/1970# AndAlso _
             mTrk.Expiration_Date < #1/1/1970# Then
            mTrk.Expiration_Date = mTrk.Brought_Date
            itm.Expiration_Date = mTrk.Expiration_Date.ToString("M/dd/yy")
            mTrk.Brought_Date = #1/1/1900#
            itm.Brought_Date = ""
          End If

          ' UpdateAssociation links the withdrawal to a source record through AssociatedSeqNo.
          ' False means no single record could supply dNew, and the old amount is restored.
          If UpdateAssociation(nxtMed, mTrk, dNew) = False Then
            SoundBeep()
            mStr = "There was no single previous entry found from which meds could be withdrawn." & CRLF
            mStr &= "Either reduce the number withdrawn, delete this entry (<Shift><Delete>) or"
            mStr &= " split the entry to match the amounts in multiple bottles."
            ShowMsg(mStr, "Source bottle not found")

            If HasFracPart(CDbl(dOld)) Then
              itm.AmtWithdrawn = (-dOld).ToString("###.##")
            Else
              itm.AmtWithdrawn = (-dOld).ToString("###")
            End If

            dg_MedTrack_LocationSet(itm, col)
            Return False
          Else
            dRem = 0.0

            ' Finds the associated source record by Seq_No to read how many pills it still holds.
            For nn As Integer = 0 To (nxtMed.Tracking.Count() - 1)
              With nxtMed.Tracking.Item(nn)
                If .Seq_No = mTrk.AssociatedSeqNo Then
                  dRem = CDbl(.Current_Level)
                  Exit For
                End If
              End With
            Next nn

            ' The withdrawal passes if the source holds enough, or if CalcMedsStarting is not
            ' positive. For example, a source with 10 left, a withdrawal of 12 and a positive
            ' starting count is rejected.
            If dRem >= CDbl(dNew) Then GoTo still_ok
            If CalcMedsStarting(nxtMed) <= 0 Then GoTo still_ok

            ' If they are pulling pills from a previous bottle that did not have enough,
            ' there is not much that you could do about it, so why bother them about this?

            SoundBeep()
            mStr = "The Current Count is smaller than the number Withdrawn." & CRLF
            mStr &= "Please enter a number smaller than " & FmtNumber(dRem, True) & "."
            ShowMsg(mStr, "Invalid Number Entered")

            ' Restores the stored amount so the rejected withdrawal leaves the record unchanged.
            mTrk.Start_Level = dOld
            If HasFracPart(CDbl(dOld)) Then
              itm.AmtWithdrawn = (-dOld).ToString("###.##")
            Else
              itm.AmtWithdrawn = (-dOld).ToString("###")
            End If

            dg_MedTrack_LocationSet(itm, col)
            Return False
          End If
        End If

' Both accepted paths meet here, including a withdrawal passed by the source-count check.
still_ok:
      End If

      ' ------------------------------------------------
      '   Changing # Received or # Withdrawn was successful.
      ' ------------------------------------------------
      If col = 2 Then
        ' Changing # Received
        mTrk.Start_Level = dNew
        itm.AmtReceived = FmtNumber(CDbl(dNew), True)

        ' A new line, or one whose remaining count exceeds the new received amount, gets remaining
        ' set equal to received.
        If mTrk.IsNew OrElse mTrk.Current_Level > dNew Then
          mTrk.Current_Level = dNew
          itm.AmtRemaining = FmtNumber(CDbl(dNew), True)
        End If

      Else
        ' Changing # Withdrawn
        mTrk.Start_Level = -dNew
        itm.AmtWithdrawn = FmtNumber(CDbl(dNew), True)

        ' A withdrawal of 5 stores Start_Level = -5 and Current_Level = -5, which is the sign the
        ' other checks test for.
        mTrk.Current_Level = -dNew
      End If
      ' The medication totals are recalculated first, and AccumMedCounts then refreshes the
      ' display collection from them.
      CalcMedsRemaining(nxtMed)
      disp_MedTracks.AccumMedCounts(nxtMed)
      bRslt = True

    Case 6, 7     ' --- Cols 6 & 7 - the list-boxes ---
      ' ================================================
      '  Disposition (DbLocGiven), Brought In By (DbByWhom)
      ' ================================================

      Dim cmbo As ComboBox, itx As dispSimpleItem, cnew As MedTrack
      Dim dgc As DataGridCell, strX As String

      ' List-box columns read the ComboBox in the first selected row's cell. With no cell or
      ' content there, nothing is checked and True is returned.
      dgc = CntrlHelpers.dg_GetCell(Me.dg_MedTrack, Me.disp_MedTracks.FirstSelectedIndex(), col)
      If dgc Is Nothing OrElse dgc.Content Is Nothing Then
        Return True
      End If

      cmbo = CType(dgc.Content, ComboBox)
      ' No selection means an empty value, which clears the stored field.
      If cmbo.SelectedIndex = -1 Then
        strX = ""
      Else
        itx = CType(cmbo.SelectedItem, dispSimpleItem)
        strX = itx.Text.Trim()
      End If

      cnew = nxtMed.Tracking.Item(iRec)
      If col = 6 Then
        itm.Disposition = strX
        ' An unchanged choice returns True without marking anything modified.
        If cnew.Disposition = strX Then Return True

        cnew.Disposition = strX

      Else
        itm.Brought_By = strX
        If cnew.Brought_By = strX Then Return True

        cnew.Brought_By = strX
      End If

      cnew = Nothing

      Me.StudRecModified("Medz") = True
      bRslt = True

    Case Else
      Return True
    End Select

    ' Every accepted change that did not return early marks both the student's meds and this
    ' medication's tracking as modified.
    Me.StudRecModified("Medz") = True
    nxtMed.Modified("Track") = True
    Return bRslt

  End Function

#End Region 'MedTrack Proc's

#Region "Procedure/Dx Proc's"

  ''' <summary>
  ''' The Static atStart flag persists across calls, so a CellEditEnding raised while this handler
  ''' is still running is ignored. Startup, shutdown and program-driven changes skip validation
  ''' entirely.
  ''' </summary>
  Private Sub dg_Procs_CellEditEnding(sender As Object, e As DataGridCellEditEndingEventArgs) Handles dg_Procs.CellEditEnding

    ' 10/04/12 CellEditEnding() event seems to get triggered at random
    '   times. This was allowing entered data to be ignored and erased in
    '   circumstances that were not easily traced.

    Static atStart As Boolean = False
    Dim itmx As dispProcDtl, i As Integer = 0

    If atStart = False AndAlso Me.StartUp_Shutdown = False AndAlso Me.prog_ctrl = False Then
      Try
        atStart = True

        itmx = New dispProcDtl
        If Me.dg_Procs_LocationGet(e, itmx, i) Then
          Dim errMsg As String = ""

          If Me.dg_Procs_Validate(itmx, i, errMsg) = False Then
            ' Validation failures with no message let the edit end normally; only a message
            ' cancels the edit and keeps the user on the line.
            If errMsg.Length > 0 Then
              ShowMsg(errMsg, "Invalid Procedure Entry")
              e.Cancel = True

              ' Stay on the same line as the error.
              Me.dg_Procs_LocationSet(itmx, i)
            End If
          End If
        End If

      Catch ex As Exception
        Put2LogFile("StudentInfo.dg_Procs_CellEditEnding: Error - " & ex.Message)
      Finally
        ' Clearing the flag in Finally keeps an exception from disabling the handler for good.
        atStart = False
      End Try
    End If
  End Sub

  ''' <summary>
  ''' Reads the row item and column of the grid's current cell, but only for text and combo-box
  ''' columns. On failure, col stays -99 with an empty dispProcDtl.
  ''' </summary>
  Private Function dg_Procs_LocationGet(sender As Object, ByRef dProc As dispProcDtl, ByRef col As Integer) As Boolean

    Dim dgr As Boolean = False

    dProc = New dispProcDtl
    col = -99

    Try
      If sender IsNot Nothing Then
        Dim dg As DataGrid = CType(sender, DataGrid)

        If dg.CurrentCell.IsValid Then
          Dim DgCellInfo As DataGridCellInfo = dg.CurrentCell

          ' Columns are told apart by the suffix of their type name, and DisplayIndex is used as
          ' the column number, so reordering columns changes the numbers.
          If DgCellInfo.Column.GetType().ToString().EndsWith("DataGridTextColumn") Then
            col = DgCellInfo.Column.DisplayIndex
            dProc = CType(DgCellInfo.Item, dispProcDtl)

            dgr = True
          ElseIf DgCellInfo.Column.GetType().ToString().EndsWith("DataGridComboBoxColumn") Then
            col = DgCellInfo.Column.DisplayIndex
            dProc = CType(DgCellInfo.Item, dispProcDtl)

            dgr = True
          End If
          DgCellInfo = Nothing
        End If
        dg = Nothing
      End If

    Catch ex As Exception
      Put2LogFile("StudentInfo.dg_Procs_LocationGet: Error(1) - " & ex.Message)
    End Try

    Return dgr

  End Function

  ''' <summary>
  ''' Overload for edit-ending events: it reads the row and column from the event arguments instead
  ''' of the grid's current cell.
  ''' </summary>
  Private Function dg_Procs_LocationGet(sender As DataGridCellEditEndingEventArgs, ByRef dProc As dispProcDtl, ByRef col As Integer) As Boolean

    Dim dgr As Boolean = False

    dProc = New dispProcDtl
    col = -99

    Try
      If sender IsNot Nothing Then
        dProc = CType(sender.Row.Item, dispProcDtl)
        col = sender.Column.DisplayIndex
        dgr = True
      End If

    Catch ex As Exception
      Put2LogFile("StudentInfo.dg_Procs_LocationGet: Error(2) - " & ex.Message)
    End Try

    Return dgr

  End Function

#End Region 'Procedure/Dx Proc's

End Class
