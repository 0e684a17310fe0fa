' Edit and validation helpers for the medication and procedure tabs of the StudentInfo window.
' Medication routines keep the selected list row in step with the edited medication, renumber a
' medication when its strength changes, link new tracking entries to stock on hand, and prune
' incomplete doses, tracking and medications before saving. Procedure routines check that new
' procedure rows are complete, add a blank follow-on row once every row is filled, reset the tab's
' controls and delete procedures that have not been administered. Option Compare Text makes the
' "=" string comparisons here case-insensitive, including the "prn-xyz" test in ChkProc.
Option Compare Text
Imports NAV4_DBAcc
Imports RenneFen.ProjStuf
Imports System.Windows
Imports System.Windows.Controls
Partial Public Class StudentInfo
    Inherits Window


    ''' <summary>
    ''' Copies key, code, strength and number from Get_CurrentMedication onto the selected row of
    ''' disp_Meds. The ListView is refreshed only when a field actually changed, so repeated calls
    ''' with no edits cost nothing.
    ''' </summary>
    Private Sub Upd_MedslvRow()
        Dim index As Integer
        Dim modified As Boolean = False

        If Not StudentSelected() Then Return
        If disp_Meds.Count = 0 Then Return
        index = disp_Meds.FirstSelectedIndex
        If index = -1 Then Return
        Dim disp_med As dispMed = disp_Meds.Item(index)
        Dim med As MedGeneral = Get_CurrentMedication()
        If disp_med.Med_Key <> med.Med_Key Then
            disp_med.Med_Key = med.Med_Key
            disp_med.Med_Code = MedsLst_All.Get_Code(med.Med_Key)
            modified = True
        End If
        If disp_med.Strength <> med.Strength Then
            disp_med.Strength = med.Strength
            modified = True
        End If
        If disp_med.Med_No <> med.Med_No Then
            disp_med.Med_No = med.Med_No
            ' RegimenNo is the display text of Med_No, so it must change whenever Med_No does.
            disp_med.RegimenNo = med.Med_No.ToString
            modified = True
        End If
        med = Nothing
        If modified Then lv_MedsList.Items.Refresh()
    End Sub
    ''' <summary>
    ''' Searches meds.Tracking in order and links mTrk to the first entry that has a real
    ''' Brought_Date, returns 2 from Status for mTrk's expiration date, and still has an adjusted
    ''' level of at least num. The link is recorded as a negative Start_Level plus the entry's
    ''' Seq_No. Returns False, leaving mTrk untouched, when no entry qualifies.
    ''' </summary>
    Private Function UpdateAssociation(ByRef meds As MedGeneral, ByRef mTrk As MedTrack, ByVal num As Decimal) As Boolean
        Dim AssociatedFound As Boolean = False
        With meds.Tracking
            For idx As Integer = 0 To meds.Tracking.Count - 1
                Dim mt As MedTrack = .Item(idx)
                If mt.Brought_Date > #1/1/1970# AndAlso mt.Status(mTrk.Expiration_Date) = 2 AndAlso meds.Tracking.Adjusted_Current_Level(idx) >= num Then
                    AssociatedFound = True
                    mTrk.Start_Level = -num
                    mTrk.AssociatedSeqNo = mt.Seq_No
                    Exit For
                End If
                mt = Nothing
            Next
        End With
        Return AssociatedFound
    End Function
    ''' <summary>
    ''' Gives med a new Med_No after its strength changes and pushes that number down to its doses
    ''' and tracking. Example: if the lookups return 0 for the new strength and 2 overall, a med
    ''' already numbered 2 keeps 2, while one numbered 1 moves to 3; if the strength lookup returns
    ''' any positive number, the result is also 3. Returns False when the number is unchanged, and
    ''' nothing else is touched.
    ''' </summary>
    Private Function UpdateMedStrength(ByRef med As MedGeneral) As Boolean
        Dim orig_key As Integer = med.Med_Key
        Dim orig_No As Integer
        Dim highest_No As Integer
        Dim idx As Integer
        ' Med_Key is -1 only while the two GetHighestMed_No lookups run, and is restored before
        ' any result is used.
        med.Med_Key = -1
        With cur_stud.Medz
            orig_No = .GetHighestMed_No(orig_key, med.Strength)
            highest_No = .GetHighestMed_No(orig_key)
            med.Med_Key = orig_key
            If orig_No <= 0 Then
                If med.Med_No = highest_No Then
                    orig_No = med.Med_No
                    ' Setting Med_No to -1 keeps the same number but stops the equality test below
                    ' from exiting early, so the doses and tracking are still re-stamped.
                    med.Med_No = -1
                Else
                    orig_No = highest_No + 1
                End If
            Else
                orig_No = highest_No + 1
            End If
        End With
        If med.Med_No = orig_No Then Return False
        med.Med_No = orig_No
        idx = disp_Meds.FirstSelectedIndex
        If idx > -1 Then disp_Meds.Item(idx).Med_No = orig_No
        For idx = 0 To med.Doses.Count - 1
            Dim dose As MedDose = med.Doses.Item(idx)
            dose.Med_No = orig_No
            ' Dose_No is recomputed after Med_No is set, because the new number feeds
            ' Calc_Dose_No.
            dose.Dose_No = dose.Calc_Dose_No()
        Next
        For idx = 0 To med.Tracking.Count - 1
            med.Tracking.Item(idx).Med_No = orig_No
        Next
        Return True

    End Function
    ''' <summary>
    ''' Cleans a medication list before saving. The loop runs backwards so RemoveAt never shifts an
    ''' entry that has not yet been visited. A med with a negative Med_No is first merged into the
    ''' med that shares its key and the Med_No found on its first tracking or dose entry. It is then
    ''' removed by the general validity test.
    ''' </summary>
    Private Sub ValidateMeds(ByRef meds As MedGenerals)
        Dim idx, fnd, idxTmp, tmp As Integer
        Dim modified As Boolean

        For idx = meds.Count - 1 To 0 Step -1
            If meds(idx).Med_No < 0 Then
                With meds(idx)
                    ' Assigning Nothing to an Integer gives 0, so a med with no tracking and no
                    ' doses fails the tmp > 0 test and is not merged.
                    tmp = Nothing
                    If .Tracking.Count > 0 Then
                        tmp = .Tracking(0).Med_No
                    ElseIf .Doses.Count > 0 Then
                        tmp = .Doses(0).Med_No
                    End If
                    If tmp > 0 Then
                        fnd = meds.Get_Index(.Med_Key, tmp)
                        If fnd > -1 Then
                            ' The partner's tracking list is replaced outright, while doses are
                            ' appended to the partner's existing ones.
                            meds(fnd).Tracking = .Tracking
                            For idxTmp = 0 To .Doses.Count - 1
                                meds(fnd).Doses.Add(.Doses(idxTmp))
                            Next
                        End If
                    End If
                End With
            End If
            If meds(idx).Student_Key <= 0 OrElse meds(idx).Med_Key < 0 OrElse meds(idx).Med_No < 0 Then
                meds.RemoveAt(idx)
                Continue For
            End If
            For idxTmp = meds(idx).Doses.Count - 1 To 0 Step -1
                modified = False
                With meds(idx).Doses(idxTmp)
                    If .Student_Key < 1 Then
                        meds(idx).Doses.RemoveAt(idxTmp)
                        modified = True
                    ElseIf (.Dosage.Trim.Length = 0) OrElse ((.Time_Of_Day < 1 OrElse .Time_Of_Day > 2400) AndAlso .Frequency.Trim.Length = 0) Then
                        meds(idx).Doses.RemoveAt(idxTmp)
                        modified = True
                    ' A space is appended so a dosage of exactly "0" matches as well as "0 mg";
                    ' "[New]" marks a row the user never filled in.
                    ElseIf .Dosage.StartsWith("[New]") OrElse (.Dosage & " ").StartsWith("0 ") Then
                        meds(idx).Doses.RemoveAt(idxTmp)
                        modified = True
                    End If
                    If Not modified Then
                        ' Doses that survive take the parent's key and number, which may have been
                        ' changed by UpdateMedStrength.
                        .Med_Key = meds(idx).Med_Key
                        .Med_No = meds(idx).Med_No
                    End If
                End With
            Next
            For idxTmp = meds(idx).Tracking.Count - 1 To 0 Step -1
                modified = False
                If meds(idx).Student_Key < 1 Then
                    meds(idx).Tracking.RemoveAt(idxTmp)
                    modified = True
                ElseIf meds(idx).Modified("Track") Then
                    With meds(idx).Tracking(idxTmp)
                        If .Brought_Date < #1/3/1900# AndAlso .Start_Level >= 0 Then
                            meds(idx).Tracking.RemoveAt(idxTmp)
                            modified = True
                        End If
                    End With
                End If

                If Not modified Then
                    With meds(idx).Tracking(idxTmp)
                        .Med_Key = meds(idx).Med_Key
                        .Med_No = meds(idx).Med_No
                    End With
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Adds a blank procedure row only when every displayed detail row is PRN or has both a time
    ''' and a frequency. This stops a second incomplete row from being added. The new row copies the
    ''' student, performer and Proc_No from prc and takes the next Seq_No for that Proc_No.
    ''' </summary>
    Private Sub AssureProcAdditions(ByRef prc As Procedure)
        ' Data entry of procedure details for an existing procedure.
        Dim dsp As dispProcDtl
        Dim idx As Integer
        Dim proceed As Boolean = True
        For idx = 0 To disp_ProcDtls.Count - 1
            dsp = disp_ProcDtls.Item(idx)
            If dsp.Frequency.ToUpper.Contains("PRN") Then Continue For
            If dsp.Time_of_Day.Trim.Length > 0 AndAlso dsp.Frequency.Trim.Length > 0 Then Continue For
            proceed = False
            Exit For
        Next
        If proceed Then
            Dim New_Procedure As New Procedure
            With New_Procedure
                .Student_Key = prc.Student_Key
                .Changed_By = NA_Globals.NursesInitials
                .ChangeDate = Today
                .FromDate = Today
                .IsNew = True
                .Primary_Performer = prc.Primary_Performer
                .Proc_No = prc.Proc_No
                .Seq_No = cur_stud.Procs.MostRecentSeq_No(prc.Proc_No) + 1
                cur_stud.Procs.Add(New_Procedure)
                ' The last entry's FromDate is set to 1/1/1900, which is before the 1/3/1900
                ' cutoff that ChkProc treats as no start date, so the user is asked to enter one.
                If cur_stud.Procs.Count > 1 Then cur_stud.Procs(cur_stud.Procs.Count - 1).FromDate = #1/1/1900#
                Me.disp_ProcDtls.Add(New dispProcDtl(New_Procedure))
                Me.dg_Procs.ItemsSource = Me.disp_ProcDtls
                Me.dg_Procs.ScrollIntoView(New_Procedure)
            End With
        End If
    End Sub
    ''' <summary>
    ''' Changes are refused while cmd_ProcChg is visible, that is, while another change is still
    ''' pending.
    ''' </summary>
    Private Function canChangeProcs() As Boolean
        If Not OK2ChangeProcs() Then Return False
        If cmd_ProcChg.Visibility = Windows.Visibility.Visible Then Return False
        Return True
    End Function
    ''' <summary>
    ''' Returns True when there is nothing to check. Returns False, after colouring the field,
    ''' optionally focusing it and showing a message, at the first new row missing a time or a date.
    ''' Only rows whose source Procedure has IsNew set are checked.
    ''' </summary>
    Private Function ChkProc(ByVal setFocus As Boolean) As Boolean
        ' On entry, make sure what the user is attempting to do has been
        ' completed.
        Dim idx As Integer
        If uiTrace Then Logit.LogMulti("StudentInfo:ChkProc-Entering")
        If Not StudentSelected() Then Return True
        If lv_ProcsList.Items.Count = 0 Then Return True
        If lv_ProcsList.SelectedIndex = -1 Then Return True
        If disp_ProcDtls.Count = 0 Then Return True
        Dim num As Integer
        Dim dsp As dispProcDtl
        idx = Get_ProcIndex()
        If idx = -1 Then Return True
        Dim prc As Procedure = cur_stud.Procs(idx)
        If prc.Proc_No < 1 Then
            If uiTrace Then Logit.LogMulti("StudentInfo:ChkProc-Proc not yet specified; continuing.")
            Return True
        End If

        If prc.Seq_No < 1 Then Return True
        For kdx As Integer = 0 To disp_ProcDtls.Count - 1
            dsp = disp_ProcDtls.Item(kdx)
            ' Get the associated Procedure record which matches this one.
            num = dsp.FindSourceIndex(cur_stud.Procs)
            If num = -1 Then Continue For
            With cur_stud.Procs(num)
                If Not .IsNew Then Continue For
                If .Frequency = "prn-xyz" Then Continue For  ' this really is an error
                If .Time_Of_Day = 2359 Then Continue For       ' this is also an aberrancy
                ' At this point, we have a procedure that is new to the DB.
                idx = .Time_Of_Day
                If idx < 1 AndAlso .Frequency.Trim.Length = 0 Then
                    ' A PRN record has been entered into the DB but a Time and Frequency
                    ' have not yet been picked.
                    Dim col As Integer = -99
                    Dim cont As DataGridCell
                    ' When the cursor is in the frequency column (3), the value chosen in the
                    ' combo box may not yet be committed to the row. It is read directly from the
                    ' cell so a PRN choice counts before the time check below.
                    If dg_Procs_LocationGet(dg_Procs, dsp, col) AndAlso col = 3 Then
                        cont = dg_GetCell(dg_Procs, kdx, col)
                        If cont Is Nothing OrElse cont.Content Is Nothing Then Continue For
                        Dim cbo2 As ComboBox = CType(cont.Content, ComboBox)
                        If cbo2.SelectedIndex = -1 Then Continue For
                        .Frequency = CType(cbo2.SelectedItem, dispSimpleItem).Text.Trim
                    End If
                End If
                If uiTrace Then Logit.LogMulti("StudentInfo:ChkProc-Time = " & idx.ToString)
                ' A missing or out-of-range time is allowed only for PRN procedures. The PRN test
                ' is case-insensitive because of ToUpper.
                If idx < 1 OrElse idx > 2400 Then
                    If Not .Frequency.ToUpper.Contains("PRN") Then
                        dsp.Time_of_DayColor = brush_Required
                        If setFocus Then
                            dg_Procs_LocationSet(dsp, 0)
                        End If
                        ShowMsg("Please enter the time for this procedure," & CRLF &
                            "or press <Shift><Del> to delete the procedure.", "Time Required")
                        Return False
                    End If
                End If
                dsp.Time_of_DayColor = brush_Window
                If uiTrace Then Logit.LogMulti("StudentInfo:ChkProc-Checking stop date")
                ' Dates before 1/3/1900 count as not entered. A stop date already in the past is
                ' only coloured as an error and does not fail the check.
                If .FromDate < #1/3/1900# Then
                    dsp.FromDateColor = brush_Required
                    If setFocus Then dg_Procs_LocationSet(dsp, 1)
                    ShowMsg("Please enter the 'Start' date for this procedure," & CRLF &
                        "or press <Shift><Del> to delete the procedure.", "Procedure Start date required")
                    Return False
                ElseIf .ToDate < #1/3/1900# Then
                    dsp.FromDateColor = brush_Window
                    dsp.ToDateColor = brush_Required
                    If setFocus Then dg_Procs_LocationSet(dsp, 2)
                    ShowMsg("Please enter the 'Stop' date for this procedure," & CRLF &
                        "or press <Shift><Del> to delete the procedure.", "Procedure Stop date required")
                    Return False
                ElseIf .ToDate < Today Then
                    dsp.FromDateColor = brush_Window
                    dsp.ToDateColor = brush_Error
                Else
                    dsp.FromDateColor = brush_Window
                    dsp.ToDateColor = brush_Window
                End If
            End With
        Next
        If uiTrace Then Logit.LogMulti("StudentInfo:ChkProc-Leaving")
        Return True
    End Function
    ''' <summary>
    ''' Hides the auxiliary procedure labels, lists, combo boxes, check boxes and text boxes,
    ''' without clearing their values.
    ''' </summary>
    Private Sub Clear_AuxProcCntrls()
        Lbl_SI_120.Visibility = Windows.Visibility.Collapsed
        lst_ProcLst.Visibility = Windows.Visibility.Collapsed
        Lbl_SI_121.Visibility = Windows.Visibility.Collapsed
        cbo_ProcCbo_0.Visibility = Windows.Visibility.Collapsed
        Lbl_SI_122.Visibility = Windows.Visibility.Collapsed
        cbo_ProcCbo_3.Visibility = Windows.Visibility.Collapsed
        chk_Procchk_0.Visibility = Windows.Visibility.Collapsed
        chk_Procchk_1.Visibility = Windows.Visibility.Collapsed
        chk_Procchk_2.Visibility = Windows.Visibility.Collapsed
        Lbl_SI_126.Visibility = Windows.Visibility.Collapsed
        txt_ProcTxt_0.Visibility = Windows.Visibility.Collapsed
        Lbl_SI_129.Visibility = Windows.Visibility.Collapsed
        txt_ProcTxt_4.Visibility = Windows.Visibility.Collapsed
        Lbl_SI_123.Visibility = Windows.Visibility.Collapsed
        txt_ProcTxt_1.Visibility = Windows.Visibility.Collapsed
        cbo_ProcCbo_1.Visibility = Windows.Visibility.Collapsed
        Lbl_SI_127.Visibility = Windows.Visibility.Collapsed
        Lbl_SI_124.Visibility = Windows.Visibility.Collapsed
        txt_ProcTxt_2.Visibility = Windows.Visibility.Collapsed
        cbo_ProcCbo_2.Visibility = Windows.Visibility.Collapsed
        Lbl_SI_128.Visibility = Windows.Visibility.Collapsed
        Lbl_SI_125.Visibility = Windows.Visibility.Collapsed
        txt_ProcTxt_3.Visibility = Windows.Visibility.Collapsed
        cbo_ProcCbo_4.Visibility = Windows.Visibility.Collapsed
    End Sub
    ''' <summary>
    ''' Resets the procedure tab to its empty state: buttons hidden, selections and lists cleared,
    ''' text and flags reset, auxiliary controls hidden.
    ''' </summary>
    Private Sub Clear_Tab_Procs()
        cmd_ProcAdd.Visibility = Windows.Visibility.Collapsed
        cmd_ProcChg.Visibility = Windows.Visibility.Collapsed

        cbo_Procedure.SelectedIndex = -1
        disp_Procs.Clear()
        disp_ProcDtls.Clear()
        cbo_ProcPerformer_1.SelectedIndex = -1
        cbo_ProcPerformer_2.SelectedIndex = -1
        txt_ProcNotes.Text = ""

        cbo_ProcLocn.SelectedIndex = -1
        txt_ProcLocn.Text = ""
        cbo_ProcSupplies.SelectedIndex = -1
        txt_ProcSupplies.Text = ""
        cbo_ProcSelfCare.SelectedIndex = -1
        chk_ProcParentPerm.IsChecked = False
        chk_ProcMedOrders.IsChecked = False
        chk_SHARS_Proc.IsChecked = False
        chk_LatexAllergy.IsChecked = False
        Clear_AuxProcCntrls()
    End Sub

    ''' <summary>
    ''' Deletes cur_proc unless it has already been administered. After deletion it rebuilds the
    ''' list, focuses the first grid cell and, through AssureProcAdditions, may add a fresh blank
    ''' row.
    ''' </summary>
    Private Sub Del_Cur_Proc(ByRef cur_proc As Procedure)
        Try
            If cur_proc.hasBeenAdmined() Then
                If ProjStuf.uiTrace Then ProjStuf.Logit.LogMulti("StudentInfo.Del_Cur_Proc: Procedure administered, not deleted.")
                ShowMsg("That currently selected procedure has been administered already" & CRLF &
                        "and therefore may not be deleted." & CRLF &
                        "No action will be taken", "Procedure Administered")
                Return
            End If
            cur_stud.Procs.Remove(cur_proc)
            If ProjStuf.uiTrace Then ProjStuf.Logit.LogMulti("StudentInfo.Del_Cur_Proc: Procedure removed: " & cur_proc.Proc_No.ToString & ", " & cur_proc.Seq_No.ToString)
            ' The modification flag is set under the "Medz" key, not a procedure-specific key, so
            ' the deletion is saved with the medication data.
            Me.StudRecModified("Medz") = True ' set that the student procs have been modified
            Fill_Procslv()
            If ProjStuf.uiTrace Then ProjStuf.Logit.LogMulti("StudentInfo.Del_Cur_Proc: Refreshed the medications listview.")
            dg_SetCellFocus(dg_Procs, 0, 0)
            AssureProcAdditions(cur_proc)
            cmd_ProcChg.Visibility = Windows.Visibility.Collapsed
            Set_Access_Procs(True)
        Catch ex As Exception
            If ProjStuf.uiTrace Then ProjStuf.Logit.LogMulti("StudentInfo.Del_Cur_Proc: Error - " & ex.Message)
            ' The error handler logs and notifies, and its return value decides whether the
            ' exception propagates to the caller.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogNotifyThrow, 235505,
                                          "Error deleting the current procedure record.", ex,
                                          "No remedy is available.", "StudentInfo.Del_Cur_Proc")
            If rethrow Then Throw
        End Try
    End Sub

End Class
