' Click handlers on the student window add and open medication, procedure and screening records in
' the current student (cur_stud), edit a dose's sliding scale, and open an immunization notice.
' Each handler works on cur_stud's collections and flags the changed area through the window's
' default indexer (Me("Medz"), Me("Procs"), Me("Screenz")). It then refreshes the list views and
' edit access through the Fill_, Set_Access_ and ShowScrnHistory helpers. Most handlers block
' re-entry with a Static flag that is cleared in Finally, and several raise prog_ctrl while they
' set control selections in code. Every handler sends errors through ProjStuf.errhdlr, whose
' result decides whether to rethrow, and Option Compare Text makes string "=" and "<>" tests here
' ignore case.
Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports NAV4_DBAcc.CntrlHelpers

Partial Public Class StudentInfo
    Inherits System.Windows.Window










#Region "Meds Routines"

    Private Sub cmd_MedAdd_Click(sender As Object, e As RoutedEventArgs) Handles cmd_MedAdd.Click
        ' Add_Entered is kept per window across calls and cleared in Finally, which also runs on
        ' every Exit Sub, so a failed ChkMed does not leave the button dead.
        Static Add_Entered As Boolean

        ' Since its possible to add a med or procedure simply by hitting enter or spacebar repeatedly,
        ' I put this little test here to simply discard that possibility
        If Add_Entered Then Return
        Add_Entered = True

        Try
            If ProjStuf.uiTrace Then ProjStuf.Logit.LogMulti("StudentInfo:cmd_MedAdd_Click-Entering")

            cmd_MedAdd.FontWeight = FontWeights.Regular

            ' At the very least, there must be a medication name selected.
            If Not ChkMed(True) Then Exit Sub

            ' InitializeAndAdd appends a new medication to the student's Medz collection and
            ' returns it; Me("Medz") = True then flags the medication area through the window's
            ' default indexer.
            Dim NewMed As NAV4_DBAcc.MedGeneral = cur_stud.Medz.InitializeAndAdd(cur_stud.Student_Key)
            Me("Medz") = True

            cmd_MedChg.Visibility = Visibility.Collapsed

            Dim srcStKey As Short = NewMed.Med_Key

            Dim med_No As Integer = NewMed.Med_No

            ' When the list already shows the view at index 0, it is refilled directly with the
            ' new record's key and number; otherwise the view is switched to index 0 and the new
            ' record is looked up in disp_Meds.
            If cbo_ShowMeds.SelectedIndex = 0 Then
                Set_Access_Meds(True, True)
                Fill_Medslv(NewMed.Med_Key, NewMed.Med_No)
            Else
                cbo_ShowMeds.SelectedIndex = 0

                Dim ListNdx As Integer
                ' Find the image of that index in display list.
                ListNdx = disp_Meds.FindIndex(srcStKey, med_No)
                ' If no row matches both key and number, the lookup is retried with -1 in place of
                ' the number.
                If ListNdx = -1 Then ListNdx = disp_Meds.FindIndex(srcStKey, -1)

                ' prog_ctrl is raised while the selection is set in code and restored in the inner
                ' Finally; errors here are only logged under uiTrace, so the add itself still
                ' completes.
                Dim SvProgCtrl2 As Boolean = prog_ctrl
                prog_ctrl = True
                Try
                    Set_Access_Meds(False)

                    ' The Items count check keeps SelectedIndex valid; if the new record is not
                    ' found the first row is selected, and an empty list selects nothing.
                    If ListNdx > -1 And ListNdx < lv_MedsList.Items.Count Then
                        ' position cursor on the new medication
                        lv_MedsList.SelectedIndex = ListNdx
                        lv_MedsList.ScrollIntoView(lv_MedsList.Items(ListNdx))

                    ElseIf lv_MedsList.Items.Count > 0 Then
                        ' if here, position cursor to first item
                        lv_MedsList.SelectedIndex = 0
                        lv_MedsList.ScrollIntoView(lv_MedsList.Items(0))
                    End If

                Catch ex As Exception
                    If ProjStuf.uiTrace Then ProjStuf.Logit.LogMulti("StudentInfo.cmd_MedAdd_Click: Error - " & ex.Message)
                Finally
                    prog_ctrl = SvProgCtrl2
                End Try
            End If

            cmd_MedChg.Visibility = Visibility.Collapsed
            ' Both paths end with medication access opened and the medication combo made editable
            ' if it was read-only.
            Set_Access_Meds(True, True)

            If cbo_Medlist.IsReadOnly Then cbo_IsReadOnly(cbo_Medlist, False)
        Catch ex As Exception
            ' HandleError logs and shows the message; its return value decides whether the
            ' exception is rethrown, and the Finally still clears the guard either way.
            ProjStuf.rethrow = ProjStuf.errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.LogAndTell, 235348, "Error creating a new medication record for this student.",
                                            ex, "No remedy is available.", "StudentInfo:cmd_MedAdd_Click")
            If ProjStuf.rethrow Then Throw

        Finally
            Add_Entered = False
        End Try
    End Sub

    Private Sub cmd_MedChg_Click(eventSender As Object, eventArgs As RoutedEventArgs) Handles cmd_MedChg.Click
        Static Change_Entered As Boolean
        Dim ndx As Integer = -1

        ' The guard is tested before Try, so a re-entrant click returns without running the
        ' Finally that resets the cursor and the flag.
        If Change_Entered Then Return
        ' Since its possible to add a med or procedure simply by hitting enter or spacebar repeatedly,
        ' I put this little test here to simply discard that possibility
        Try
            Change_Entered = True
            ' An empty list exits silently; only a missing selection shows a message.
            If lv_MedsList.Items.Count = 0 Then Exit Sub
            If lv_MedsList.SelectedItems.Count = 0 Then
                NAV4_DBAcc.SharedFns.ShowMsg("Please select the med that you want to change.",
                              "Medication not Selected")
                Exit Sub
            End If

            ' Get_MedIndex gives an index into cur_stud.Medz, not into the display list, so both
            ' bounds are checked against Medz.Count before use.
            ndx = Get_MedIndex()

            If ndx < 0 Then
                If ProjStuf.uiTrace Then ProjStuf.Logit.LogMulti("StudentInfo:cmd_MedChg: Could not locate med selected (-1).")
                Exit Sub
            End If
            If ndx >= cur_stud.Medz.Count Then
                If ProjStuf.uiTrace Then ProjStuf.Logit.LogMulti("StudentInfo:cmd_MedChg: Could not locate med selected (" & ndx.ToString & ").")
                Exit Sub
            End If

            cmd_MedChg.Visibility = Visibility.Collapsed
            ' SetInUse is called on the whole collection before the selected medication is passed
            ' to AssureMedAdditions.
            cur_stud.Medz.SetInUse()
            AssureMedAdditions(cur_stud.Medz(ndx))

            ' ndx changes meaning here: the arguments are read with the Medz index, then the
            ' result replaces it with the row in disp_Meds, or -1 when the medication is not
            ' displayed, in which case nothing is scrolled.
            ndx = disp_Meds.FindIndex(cur_stud.Medz(ndx).Med_Key, cur_stud.Medz(ndx).Med_No)
            If ndx > -1 Then lv_MedsList.ScrollIntoView(disp_Meds(ndx))
            Set_Access_Meds(True)

            cmd_MedChg.Visibility = Visibility.Collapsed
            ' Focus moves to the dose grid only when it accepts edits.
            If Not dg_MedDoses.IsReadOnly Then dg_MedDoses.Focus()

        Catch ex As Exception
            ProjStuf.rethrow = ProjStuf.errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.LogAndTell, 235350, "Error updating medication record to allow changes.",
                                            ex, "No remedy is available.", "StudentInfo:cmd_MedChg")
            If ProjStuf.rethrow Then Throw

        Finally
            Me.Cursor = Cursors.Arrow
            Change_Entered = False
        End Try
    End Sub
    Private Sub cmd_MedSSChg_Click(sender As Object, e As RoutedEventArgs) Handles cmd_MedSSChg.Click
        Static SSChg_Entered As Boolean
        Dim wrkStr As String
        Dim smpl As Integer
        ' ssRec starts as a new empty record so that a dose with no sliding scale still has one to
        ' edit.
        Dim ssRec As NAV4_DBAcc.SlidingScale = New NAV4_DBAcc.SlidingScale

        If SSChg_Entered Then Return
        SSChg_Entered = True

        Try
            Dim med As NAV4_DBAcc.MedGeneral = Get_CurrentMedication()
            Dim dose As NAV4_DBAcc.MedDose = Get_CurrentMedDose()
            With dose
                ' Only the first sliding scale of the dose is taken, since Exit For runs on the
                ' first pass; an empty collection leaves the new record in place.
                For smpl = 0 To .SlideScale.Count - 1
                    ssRec = .SlideScale(smpl) : Exit For
                Next
                ' A Student_Key of zero or less marks a record not yet tied to the student, so its
                ' keys are filled from the dose. Ref_Seq_No packs dose time and sequence:
                ' DoseTime_No 2 and Seq_No 3 give 100*2+3 = 203.
                If ssRec.Student_Key <= 0 Then
                    ssRec.Student_Key = .Student_Key
                    ssRec.Ref_Key = .Med_Key
                    ssRec.Ref_No = .Med_No
                    ssRec.Ref_Seq_No = 100 * .DoseTime_No + .Seq_No
                    ssRec.Seq_No = Get_Next_SlidingScale_SeqNo(.Student_Key, cur_stud.Medz)
                    ssRec.Modified = True
                End If

                ' SlidingScale here is the dialog window, not NAV4_DBAcc.SlidingScale; it receives
                ' ssRec and may edit only when the dose grid is editable.
                Dim SSDlg = New SlidingScale With {.CallingForm = Me, .SlidingScaleRec = ssRec, .CanEdit = Not dg_MedDoses.IsReadOnly}
                wrkStr = Generic.FmtDose(dose)

                ' This is a hack to handle the possibility that a time may have been entered in data before it was stripped from the editor
                ' This should only happen once (if at all), and after that it will work out.
                smpl = wrkStr.IndexOf("["c)
                ' Strength goes before any bracketed part of the formatted dose. With "5 mg
                ' [8:00]" the bracket is at 5, Substring(0, 4) gives "5 mg", and with a strength
                ' of "250mg" the result is "5 mg, 250mg [8:00]", keeping the space that preceded
                ' the bracket.
                If smpl = -1 Then
                    wrkStr &= ", " & med.Strength
                Else
                    wrkStr = wrkStr.Substring(0, smpl - 1) & ", " & med.Strength & wrkStr.Substring(smpl - 1)
                End If

                SSDlg.ItemDescrip = wrkStr

                ' ShowDialog blocks until the dialog closes, so Modified is read only after
                ' editing ends.
                SSDlg.ShowDialog()

                ' Changes are kept only when the dialog reports one and the grid is editable; the
                ' dose's collection is replaced by a new one holding just ssRec, so at most one
                ' sliding scale stays on the dose.
                If SSDlg.Modified AndAlso Not dg_MedDoses.IsReadOnly Then
                    ' If operation was to edit existing data, then just change the data, and let the class handle the action statements
                    .SlideScale = New NAV4_DBAcc.SlidingScales
                    .SlideScale.Add(ssRec)
                    ' The medication is flagged under "Dose" and the window under "Medz", so both
                    ' levels record the change.
                    med.Modified("Dose") = True
                    Me("Medz") = True
                    ' If the new collection does not report itself modified, its single record is
                    ' flagged Modified instead.
                    If .SlideScale.Count > 0 AndAlso Not .SlideScale.Modified Then .SlideScale(0).Modified = True
                End If
            End With

        Catch ex As Exception
            ' Unlike the other handlers, this one logs the error message whether or not uiTrace is
            ' on.
            ProjStuf.Logit.LogMulti("StudentInfo.cmd_MedSSChg_Click: Error _ " & ex.Message)
            ProjStuf.rethrow = ProjStuf.errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.LogAndTell, 235545, "Error updating Sliding Scale med.",
                                            ex, "No remedy is available.", "StudentInfo:cmd_MedSSChg_Click")
            If ProjStuf.rethrow Then Throw

        Finally
            SSChg_Entered = False
        End Try
    End Sub

#End Region

#Region "Proc Routines"

    Private Sub cmd_ProcAdd_Click(sender As Object, e As RoutedEventArgs) Handles cmd_ProcAdd.Click
        Static Add_Entered As Boolean

        ' Protection (of sorts) to prevent accidental multiple entries
        If Add_Entered Then Return
        ' Since its possible to add a med or procedure simply by hitting enter or spacebar repeatedly,
        ' I put this little test here to simply discard that possibility
        Add_Entered = True

        Try
            cmd_ProcAdd.FontWeight = FontWeights.Normal

            If Not ChkProc(True) Then Exit Sub

            ' The new procedure is created with the student key and the current nurse's initials
            ' from NA_Globals.
            Dim newProcedure As NAV4_DBAcc.Procedure = cur_stud.Procs.InitializeAndAdd(cur_stud.Student_Key, ProjStuf.NA_Globals.NursesInitials)
            Me("Procs") = True

            cmd_ProcChg.Visibility = Visibility.Collapsed

            Dim ListNdx As Integer

            ' Same two paths as the medication add, but here the list is filled before access is
            ' set, and the lookup uses Proc_No and Seq_No, falling back to Proc_No with -1.
            If cbo_ShowProcs.SelectedIndex = 0 Then
                Fill_Procslv(newProcedure.Proc_No)
                Set_Access_Procs(True)
            Else
                cbo_ShowProcs.SelectedIndex = 0
                ' Find the image of that index in display list.
                ListNdx = disp_Procs.FindIndex(newProcedure.Proc_No, newProcedure.Seq_No)
                If ListNdx = -1 Then ListNdx = disp_Procs.FindIndex(newProcedure.Proc_No, -1)

                Dim SvProgCtrl4 As Boolean = prog_ctrl
                prog_ctrl = True
                Try
                    Set_Access_Procs(False)
                    ' Selection is cleared first, then set to the new row or the first row; with
                    ' no rows it stays cleared.
                    lv_ProcsList.SelectedIndex = -1
                    If ListNdx > -1 And ListNdx < lv_ProcsList.Items.Count Then
                        ' position cursor on the new procedure
                        lv_ProcsList.SelectedIndex = ListNdx
                        lv_ProcsList.ScrollIntoView(lv_ProcsList.Items(ListNdx))

                    ElseIf lv_ProcsList.Items.Count > 0 Then
                        ' if here, position cursor to first item
                        lv_ProcsList.SelectedIndex = 0
                        lv_ProcsList.ScrollIntoView(lv_ProcsList.Items(0))
                    End If

                Catch ex As Exception
                    If ProjStuf.uiTrace Then ProjStuf.Logit.LogMulti("StudentInfo.cmd_ProcAdd_Click: Error - " & ex.Message)
                Finally
                    prog_ctrl = SvProgCtrl4
                End Try
            End If
            cmd_ProcChg.Visibility = Visibility.Collapsed

            ' After either path the procedure combo is made editable and emptied, and the
            ' extra-details expander is opened for the new record.
            If cbo_Procedure.IsReadOnly Then cbo_IsReadOnly(cbo_Procedure, False)
            cbo_Procedure.SelectedIndex = -1
            Exp_ProcMore.IsExpanded = True

        Catch ex As Exception
            ProjStuf.rethrow = ProjStuf.errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.LogAndTell, 235516, "Error creating a new procedure record for this student.",
                                            ex, "No remedy is available.", "StudentInfo:cmd_ProcAdd_Click")
            If ProjStuf.rethrow Then Throw

        Finally
            Add_Entered = False
        End Try
    End Sub

    Private Sub cmd_ProcChg_Click(sender As Object, e As RoutedEventArgs) Handles cmd_ProcChg.Click
        Static Change_Entered As Boolean
        Dim ndx As Integer = -1

        ' Since its possible to add a med or procedure simply by hitting enter or spacebar repeatedly,
        ' I put this little test here to simply discard that possibility
        If Change_Entered Then Return
        Change_Entered = True

        Try
            If lv_ProcsList.Items.Count = 0 Then Exit Sub
            If lv_ProcsList.SelectedItems.Count = 0 Then
                NAV4_DBAcc.SharedFns.ShowMsg("Please select the procedure that you want to change.",
                              "Procedure not Selected")
                Exit Sub
            End If

            ndx = Get_ProcIndex()
            ' Get_ProcIndex indexes cur_stud.Procs; an out-of-range value is only logged under
            ' uiTrace and the handler exits without a message.
            If ndx < 0 OrElse ndx >= cur_stud.Procs.Count Then
                If ProjStuf.uiTrace Then ProjStuf.Logit.LogMulti("StudentInfo:cmd_ProcChg: Could not locate procedure selected.")
                Exit Sub
            End If

            ' Unlike the medication change, there is no SetInUse call and no scrolling; the
            ' procedure goes to AssureProcAdditions and procedure access is opened.
            AssureProcAdditions(cur_stud.Procs(ndx))

            cmd_ProcChg.Visibility = Visibility.Collapsed
            Set_Access_Procs(True)
            cmd_ProcChg.Visibility = Visibility.Collapsed

        Catch ex As Exception
            ProjStuf.rethrow = ProjStuf.errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.LogAndTell, 235517, "Error updating procedure record to allow changes.",
                                            ex, "No remedy is available.", "StudentInfo:cmd_ProcChg")
            If ProjStuf.rethrow Then Throw

        Finally
            Me.Cursor = Cursors.Arrow
            Change_Entered = False
        End Try
    End Sub

    Private Sub cmd_ImmunNotice_Click(sender As Object, e As RoutedEventArgs) Handles cmd_ImmunNotice.Click
        Static ImmNotice_Entered As Boolean
        If ImmNotice_Entered Then Return
        ImmNotice_Entered = True

        Try
            ' Nothing happens unless a student is selected.
            If Not StudentSelected() Then Exit Sub

            ' start by updating all data.
            If ProjStuf.uiTrace Then ProjStuf.Logit.LogMulti("StudentInfo.cmd_ImmunNotice_Click: calling Update_Student_Rec function")
            ' Student data is written first through Update_Student_Rec, and the notice opens only
            ' if that call returns True.
            If Update_Student_Rec(cur_stud) Then
                Dim txtAsOfDate As String = txt_Assess_Date.Text.Trim
                ' The notice window gets the student key, the type "Imm" and the records built by
                ' ImmNotcRecs.
                Dim ImmunNotice As New ImmNotc With {.StudentKey = cur_stud.Student_Key, .Notice_Type = "Imm", .ImmData = ImmNotcRecs()}

                ' The as-of date is set only when txt_Assess_Date holds text that IsDate accepts;
                ' blank or unparsable text leaves the notice's own default.
                If txtAsOfDate.Length > 0 AndAlso IsDate(txtAsOfDate) Then ImmunNotice.asOfDate = CDate(txtAsOfDate)

                ' Show is not modal, so the guard is cleared right away and more than one notice
                ' can be open at once.
                ImmunNotice.Show()
            End If

        Catch ex As Exception
            If ProjStuf.uiTrace Then ProjStuf.Logit.LogMulti("StudentInfo.cmd_ImmunNotice_Click: Error _ " & ex.Message)
            ProjStuf.rethrow = ProjStuf.errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.LogAndTell, 235544, "Error displaying immunization notice.",
                                            ex, "No remedy is available.", "StudentInfo:cmd_ImmunNotice_Click")
            If ProjStuf.rethrow Then Throw

        Finally
            ImmNotice_Entered = False
        End Try
    End Sub

#End Region
#Region "Screening Tab Routines"

    Private Sub cmd_AddScrn_Click(sender As Object, e As RoutedEventArgs) Handles cmd_AddScrn.Click
        Dim i As Integer, scrnCnt As Integer, vuCnt As Integer
        Dim bbMsg As String

        Try
            ' There is no re-entry guard here; the handler returns at once while StartUp_Shutdown
            ' is set.
            If StartUp_Shutdown Then Exit Sub

            Dim scrnTypeNum As Integer = Get_ScreenTypeNum()

            ' remove the "unknown" user id if present in the list.
            Remove_UnknownScreener()

            ' The new record takes defaults for the current screening type dated Today; scrnCnt
            ' counts existing screenings with the same type, measure and date.
            Dim newRec As NAV4_DBAcc.Screening = GetDfltScreening(scrnTypeNum, Today)
            scrnCnt = Generic.NumScreensOnDay(cur_stud.Screenz, newRec.Screening_Type, newRec.Screening_Measure, newRec.Screening_Date)

            ' For Vision, a duplicate Near or Far screening becomes the other measure when that
            ' one has none on this day. Example: one Near exists today and no Far, so the new
            ' record becomes Far, its option button is checked and no prompt appears.
            If scrnCnt > 0 AndAlso newRec.Screening_Type = "Vision" Then
                ' Any measure other than Near, blank included, is treated as Far here, so the
                ' alternative tried is Near.
                If (String.Compare("Near", newRec.Screening_Measure, StringComparison.InvariantCultureIgnoreCase) = 0) Then
                    bbMsg = "Far"
                Else
                    bbMsg = "Near"
                End If

                vuCnt = Generic.NumScreensOnDay(cur_stud.Screenz, "Vision", bbMsg, newRec.Screening_Date)

                If vuCnt = 0 Then
                    scrnCnt = 0
                    Dim svCtrl As Boolean = prog_ctrl
                    ' prog_ctrl is raised only while the distance option is set in code, then put
                    ' back to its saved value.
                    prog_ctrl = True
                    If bbMsg = "Near" Then
                        Me.Opt_Distance_0.IsChecked = True
                    Else
                        Me.Opt_Distance_1.IsChecked = True
                    End If
                    prog_ctrl = svCtrl
                    newRec.Screening_Measure = bbMsg
                End If
            End If


            ' Only Yes continues; No and Cancel both leave without adding a record.
            If scrnCnt > 0 Then
                bbMsg = "There already is a screening of that type on that date." & ProjStuf.CRLF
                bbMsg &= "If you want to create a " & NAV4_DBAcc.SharedFns.numberth(scrnCnt + 1).ToLower() & " screening for this date," & ProjStuf.CRLF
                bbMsg &= "or if you want to change the date of the screening, press 'Yes'." & ProjStuf.CRLF
                bbMsg &= "If you do not want to create another record on this date, press 'No'." & ProjStuf.CRLF
                bbMsg &= "If you want to select an existing screening on this date and modify it, press 'Cancel'."

                If MessageBox.Show(bbMsg, "Screening already entered", MessageBoxButton.YesNoCancel, MessageBoxImage.Question, MessageBoxResult.Cancel) <> MessageBoxResult.Yes Then
                    Exit Sub
                End If

                ' User wants to change screening date to a different day, or create another entry for the same day
                ' but are adjusting the count because of existing screenings with the same name.
                newRec.Screening_Measure = newRec.Screening_Measure.Replace("+", "")
                ' Repeats are marked with trailing plus signs, one per existing screening: with
                ' two Far screenings already on this day, numberth gives the third and the measure
                ' becomes "Far++".
                For i = 1 To scrnCnt
                    newRec.Screening_Measure &= "+"
                Next i
            End If

            ' Insert the screening into the current student instance and refill the display fields.
            cur_stud.Screenz.Insert(0, newRec)
            ' With AutoUpdScrn set, the collection is passed to AutoUpdateScreenings and re-sorted
            ' after the new record is inserted at the front.
            If ProjStuf.NA_Globals.AutoUpdScrn Then
                Generic.AutoUpdateScreenings(cur_stud.Screenz)
                cur_stud.Screenz.SortMe(1, 2, 3, True)
            End If

            ' prog_ctrl stays raised through the history and field refill; the Finally sets it to
            ' False rather than to an earlier value, also on early exits.
            prog_ctrl = True

            ShowScrnHistory(scrnTypeNum)

            Fill_Screening(newRec)

            Set_ScreeningType("Allow")
            ' A focus failure is swallowed so it is not reported as an add error.
            Try
                txt_ScrnDate.Focus()
            Catch ex As Exception
            End Try

        Catch ex As Exception
            ProjStuf.rethrow = ProjStuf.errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.LogAndTell, 235538, "Error when adding a screening record.",
                                ex, "No remedy is available.", "StudentInfo:cmd_AddScrn_Click")
            If ProjStuf.rethrow Then Throw

        Finally
            prog_ctrl = False
        End Try
    End Sub

    Private Sub cmd_DelScrn_Click(sender As Object, e As RoutedEventArgs) Handles cmd_DelScrn.Click
        Static DelEntered As Boolean

        If DelEntered Then Return
        DelEntered = True

        Try
            ' Check to see if we are allowed to edit this record.  If not, then exit.
            If Not Chk_Screening_Editable(txt_ScrnDate.Text) Then Exit Sub

            Dim msg As String = "Are you sure you want to remove the currently selected screening?"

            ' No is the default button, so pressing Enter keeps the record.
            If MessageBox.Show(msg, "Verify Delete", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.No Then Exit Sub

            Dim i As Integer, iCtr As Integer, dupCnt As Integer
            Dim wrkScrn As NAV4_DBAcc.Screening = Get_CurrentScreening()

            iCtr = -1
            ' The first record matching date, type and full measure, plus signs included, is the
            ' one removed; the type and measure tests ignore case under Option Compare Text.
            For i = 0 To cur_stud.Screenz.Count - 1 ' locate the matching screening record
                With cur_stud.Screenz(i)
                    If .Screening_Date = wrkScrn.Screening_Date AndAlso
                    .Screening_Type = wrkScrn.Screening_Type AndAlso
                    .Screening_Measure = wrkScrn.Screening_Measure Then
                        iCtr = i : Exit For
                    End If
                End With
            Next

            If iCtr < 0 Then        ' no such record found. Tell Operator, and exit
                msg = "This Screening record could not be found." & ProjStuf.CRLF
                msg &= "This record will not be deleted."
                NAV4_DBAcc.SharedFns.ShowMsg(msg, "Error locating Screening Record")
                Exit Sub
            End If

            ' matching screening record is found.  Remove it from the collection.
            cur_stud.Screenz.RemoveAt(iCtr)
            Me("Screenz") = True

            ' Adjust Repeats of other records with the same screening date/type by 1 and remove repeat field from selected one.
            ' In effect what goes forward needs to go back so many positions.
            dupCnt = DorvaLor.Share_Rpts.Count_Chars(wrkScrn.Screening_Measure, "+")
            ' Remaining repeats with the same day, type and base measure are renumbered: any with
            ' more plus signs than the deleted one lose one. Example: Far, Far+ and Far++;
            ' deleting Far+ turns Far++ into Far+ and leaves Far alone.
            Dim wrk As String = wrkScrn.Screening_Measure.Replace("+", "").Trim.ToUpper
            For i = 0 To cur_stud.Screenz.Count - 1
                With cur_stud.Screenz(i)
                    If .Screening_Date <> wrkScrn.Screening_Date OrElse
                    .Screening_Type <> wrkScrn.Screening_Type Then Continue For
                    If .Screening_Measure.Replace("+", "").Trim.ToUpper <> wrk Then Continue For
                    ' Only the last character is cut, so the plus signs are taken to be trailing,
                    ' as cmd_AddScrn_Click appends them.
                    If dupCnt < DorvaLor.Share_Rpts.Count_Chars(.Screening_Measure, "+") Then .Screening_Measure = .Screening_Measure.Substring(0, .Screening_Measure.Length - 1)
                End With
            Next

            ' The history is rebuilt for the current type before choosing what to show.
            ShowScrnHistory(Get_ScreenTypeNum())

            ' Determine what record should be shown after a delete

            ' We want to select the most recent screening for this type.
            If disp_ScrnRecs.Count > 0 Then
                ' With records left, the first display entry is selected.
                disp_ScrnRecs(0).IsSelected = True

            Else
                ' With none left, a blank screening of the current type dated Today is shown,
                ' keeping the deleted record's Administered_By.
                wrk = wrkScrn.Administered_By
                wrkScrn = New NAV4_DBAcc.Screening
                wrkScrn.Screening_Type = Get_ScreenTypeName(Get_ScreenTypeNum())
                wrkScrn.Screening_Date = Today
                wrkScrn.Administered_By = wrk
                Fill_Screening(wrkScrn)
            End If

        Catch ex As Exception
            ProjStuf.rethrow = ProjStuf.errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.LogAndTell, 235344, "Error removing screening record.",
                                            ex, "No remedy is available.", "StudentInfo:cmd_DelScrn_Click")
            If ProjStuf.rethrow Then Throw

        Finally
            DelEntered = False
        End Try
    End Sub
#End Region

End Class
