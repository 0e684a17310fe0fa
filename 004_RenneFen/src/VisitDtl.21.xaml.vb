' Helper routines for the visit detail window that keep the visit's medication and procedure
' records (meds_lst, procs_lst) in step with the on-screen lists (disp_MedDoses, disp_ProcDtls)
' and with the student's prescriptions and procedures in cur_stud. Lookups match on key pairs such
' as Med_Key/Med_No or Proc_No/Seq_No, and most of them only consider records whose Revision_No
' equals visit_revno. SelectMed and SelectProc fill the detail panes and, when the visit is
' editable, may rewrite Instructions, set VstRecModified and call Set_Buttons. Set_CurMed and
' Set_CurProc return the current revision's record or build a new one. Set_Aux_Data bolds the
' auxiliary option buttons that have data. Option Compare Text makes every string = and <> test in
' this file case-insensitive.
Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports DorvaLor
Imports GenTools
Imports RenneFen.ProjStuf

Partial Public Class VisitDtl
    Inherits Window

    ''' <summary>
    ''' Linear search of disp_ProcDtls for the first row with both Proc_No and Seq_No equal to the
    ''' arguments; returns -1 when the list is empty or nothing matches.
    ''' </summary>
    Private Function Get_lvProcIndex(ByVal procNo As Integer, ByVal seqNo As Integer) As Integer
        Get_lvProcIndex = -1
        For indx = 0 To disp_ProcDtls.Count - 1
            With disp_ProcDtls(indx)
                If procNo = .Proc_No AndAlso seqNo = .Seq_No Then
                    Get_lvProcIndex = indx
                    Exit For
                End If
            End With
        Next
    End Function

    ''' <summary>
    ''' Counts this revision's medication records with a positive Med_Key and removes those with
    ''' Med_Key of zero or less, but keeps one of them when no real record exists.
    ''' </summary>
    Private Function Get_NumMedRecs() As Integer
        Dim recCnt As Integer = 0
        Dim delLst As New List(Of Integer)

        ' Walking backwards fills delLst with indexes in descending order, so removing them in
        ' list order below never shifts an index still waiting to be removed.
        For indx = meds_lst.Count - 1 To 0 Step -1
            With meds_lst(indx)
                If .Revision_No = visit_revno Then
                    If .Med_Key <= 0 Then
                        delLst.Add(indx)
                    Else
                        recCnt += 1
                    End If
                End If
            End With
        Next
        If delLst.Count > 0 Then
            ' delLst is descending, so its last entry is the lowest index; e.g. placeholders at 1
            ' and 4 with recCnt 0 give delLst {4, 1}, which shrinks to {4}, leaving the record at
            ' index 1 in place.
            If recCnt = 0 Then
                ' keep one placeholder record
                delLst.RemoveAt(delLst.Count - 1)
            End If
            For indx = 0 To delLst.Count - 1
                meds_lst.RemoveAt(delLst(indx))
                VstRecModified("Med") = True
            Next
        End If

        ' The kept placeholder is not counted, so the result can be 0 while one record remains in
        ' meds_lst.
        Get_NumMedRecs = recCnt
    End Function

    ''' <summary>
    ''' indx 0 works on the medication list and any other value on the procedure list. It tries the
    ''' list view selection first, then FirstSelectedIndex, then the first checked row, and returns
    ''' -1 when all three find nothing.
    ''' </summary>
    Private Function Get_Selected_Med_Proc(ByVal indx As Integer) As Integer
        Get_Selected_Med_Proc = -1

        If indx = 0 Then
            Get_Selected_Med_Proc = lv_Medication.SelectedIndex
            If Get_Selected_Med_Proc = -1 Then
                Get_Selected_Med_Proc = disp_MedDoses.FirstSelectedIndex()
                If Get_Selected_Med_Proc = -1 Then
                    ' no doses or more than one dose is checked
                    For indx2 = 0 To disp_MedDoses.Count - 1
                        If disp_MedDoses(indx2).IsChecked Then
                            Get_Selected_Med_Proc = indx2
                            Exit For
                        End If
                    Next
                End If
            End If
        Else
            Get_Selected_Med_Proc = lv_Procedure.SelectedIndex
            If Get_Selected_Med_Proc = -1 Then
                Get_Selected_Med_Proc = disp_ProcDtls.FirstSelectedIndex()
                If Get_Selected_Med_Proc = -1 Then
                    ' no procs or more than one proc is checked
                    For indx2 = 0 To disp_ProcDtls.Count - 1
                        If disp_ProcDtls(indx2).IsChecked Then
                            Get_Selected_Med_Proc = indx2
                            Exit For
                        End If
                    Next
                End If
            End If
        End If
    End Function

    ''' <summary>
    ''' Med_No values of 10000 or more carry a dose, and integer division by 10000 gives the
    ''' medication number, e.g. 30002 \ 10000 = 3. Each branch tries one lookup and falls back to
    ''' the other.
    ''' </summary>
    Private Function GetMedzIndex(ByVal mKy As Short, ByVal mNo As Integer) As Integer
        If mNo >= 10000 Then
            GetMedzIndex = cur_stud.Medz.Get_Index_ByMedDose(mKy, mNo)
            If GetMedzIndex = -1 Then
                ' try for revisions before med doses were entered in Medz
                GetMedzIndex = cur_stud.Medz.Get_Index(mKy, mNo \ 10000)
            End If
        Else
            GetMedzIndex = cur_stud.Medz.Get_Index(mKy, mNo)
            If GetMedzIndex = -1 Then
                ' try for runaway med doses (when student is moved to second(+) school)
                GetMedzIndex = cur_stud.Medz.Get_Index_ByMedDose(mKy, mNo)
            End If
        End If
    End Function

    ''' <summary>
    ''' Only Proc_No 12 and 17 can return True. It counts every Procedures row for the student with
    ''' that procedure number: for 12, rows where TextFld2 or TextFld5 is non-empty; for 17, rows
    ''' with a non-empty TextFld2 and TextFld5 of Apply or Replace.
    ''' </summary>
    Private Function ProcUsesMed(ByRef prc As Visit_Proc) As Boolean
        Dim cmdText As String

        ProcUsesMed = False

        If prc.Proc_No = 12 OrElse prc.Proc_No = 17 Then
            cmdText = "Select Count(*) From Procedures"
            cmdText &= " Where Student_Key = " & prc.Student_Key.ToString
            cmdText &= " And Proc_No = " & prc.Proc_No.ToString
            If prc.Proc_No = 12 Then
                cmdText &= " And Not (TextFld2 = '' And TextFld5 = '')"
            Else
                cmdText &= " And (Not TextFld2 = '') And TextFld5 IN('Apply', 'Replace')"
            End If

            ' Val turns an empty or non-numeric result into 0, which reads as False.
            ProcUsesMed = Val(DB_Access.ScalarResult(NA_Globals.DBType, cmdText)) > 0
        End If

    End Function

    ''' <summary>
    ''' Selects Item in lv_Medication and fills the medication detail pane. The static inEvent flag
    ''' turns any call made while one is already running (for example from a handler raised by
    ''' setting SelectedIndex) into a no-op, and Finally clears it even after an error.
    ''' </summary>
    Private Sub SelectMed(ByVal Item As dispMedDose)
        Static inEvent As Boolean
        Dim dosIndex As Integer
        Dim medIndex As Integer
        Dim dosProcIndex As Integer
        Dim dtStr As String
        Dim stDose As String
        Dim currmed As Visit_Med

        If Not inEvent Then
            Try
                inEvent = True
                dosIndex = disp_MedDoses.FindIndex(Item.Med_Key, Item.Dose_No)
                lv_Medication.SelectedIndex = dosIndex
                If uiTrace Then
                    Logit.LogMulti("VisitDtl.SelectMed: lv_Medication index set to " & dosIndex.ToString)
                End If
                If dosIndex > -1 Then
                    Try
                        lv_Medication.ScrollIntoView(Item)
                    Catch ex As Exception
                        If uiTrace Then
                            Logit.LogMulti("VisitDtl.SelectMed: Error(1) - " & ex.Message)
                        End If
                    End Try
                End If

                ' Admin time and notes are editable only for a checked dose, and then only when
                ' the medication combo is editable.
                If Item.IsChecked Then
                    txt_AdminTime.IsReadOnly = cbo_MedCode.IsReadOnly
                Else
                    txt_AdminTime.IsReadOnly = True
                End If
                txt_Med_Notes.IsReadOnly = txt_AdminTime.IsReadOnly
                lbl_MedDiscont.Visibility = Visibility.Collapsed
                cmd_Med_Ass.Visibility = Visibility.Hidden

                ' The visit's record for this revision; when none exists a blank Visit_Med stands
                ' in so the fields below still get values.
                medIndex = Item.FindSourceIndex(meds_lst, visit_revno)
                If uiTrace Then
                    Logit.LogMulti("VisitDtl.SelectMed: Index of med item to be displayed: " & medIndex.ToString())
                End If
                If medIndex = -1 Then
                    currmed = New Visit_Med
                Else
                    currmed = meds_lst(medIndex)
                End If
                ' fill in medication detail
                txt_MedNotes.Text = ""
                txt_Med_Notes.Text = ""
                ' MedType 2 shows values stored on the visit record; any other type is looked up
                ' in the student's Medz prescription and its dose list.
                If Item.MedType = 2 Then
                    ' other meds
                    txt_Str_Dos.Text = currmed.Strength & " - " & currmed.Dosage
                    txt_AdminTime.Text = FmtTime(currmed.Med_Time)
                    txt_Med_Notes.Text = currmed.Notes
                    lbl_MedDiscont.Visibility = Visibility.Collapsed
                Else
                    dosProcIndex = Item.FindSourceIndex(cur_stud.Medz)
                    If dosProcIndex = -1 Then
                        dosIndex = -1
                    Else
                        dosIndex = Item.FindSourceIndex(cur_stud.Medz(dosProcIndex).Doses)
                    End If
                    If dosProcIndex > -1 Then
                        With cur_stud.Medz(dosProcIndex)
                            If dosIndex > -1 Then
                                txt_Str_Dos.Text = .Strength & " - " & .Doses(dosIndex).Dosage
                            Else
                                txt_Str_Dos.Text = .Strength & " - "
                            End If
                            ' The sliding-scale lookup packs dose time and sequence into one
                            ' number, e.g. DoseTime_No 2 and Seq_No 5 give 205.
                            dtStr = Share_Rpts.Get_SlidingScaleTbl(.Student_Key, Item.Med_Key, Item.Med_No, 100 * Item.DoseTime_No + Item.Seq_No)
                            ' When editable, instructions are rebuilt as the prescription
                            ' instructions followed by the sliding-scale text on a new line
                            ' (either alone if the other is empty). A difference
                            ' (case-insensitive) is written onto currmed and flags the med record
                            ' as modified.
                            If is_editable Then
                                stDose = .Instructions
                                If stDose.Length > 0 AndAlso dtStr.Length > 0 Then
                                    stDose &= CRLF & dtStr
                                ElseIf dtStr.Length > 0 Then
                                    stDose = dtStr
                                End If
                                If currmed.Instructions <> stDose Then
                                    currmed.Instructions = stDose
                                    VstRecModified("Med") = True
                                    Set_Buttons()
                                End If
                            End If
                            txt_MedNotes.Text = currmed.Instructions
                            If .Doc_Seq_No > 0 Then
                                cmd_Med_Ass.Visibility = Visibility.Visible
                            End If
                            ' locate the med_time & notes
                            medIndex = -1
                            ' Searches meds_lst across all revisions for this Med_Key. An exact
                            ' dose-number match wins and stops; a combined Med_No (10000 or more)
                            ' whose medication part matches blanks time and notes but keeps
                            ' searching; a plain Med_No match also wins and stops.
                            For indx = 0 To meds_lst.Count - 1
                                If .Med_Key = meds_lst(indx).Med_Key Then
                                    If dosIndex > -1 AndAlso .Doses(dosIndex).Dose_No = meds_lst(indx).Med_No Then
                                        medIndex = indx
                                        txt_AdminTime.Text = FmtTime(meds_lst(indx).Med_Time)
                                        txt_Med_Notes.Text = meds_lst(indx).Notes
                                        Exit For
                                    ElseIf meds_lst(indx).Med_No >= 10000 Then
                                        ' e.g. prescription Med_No 3 and a record with Med_No
                                        ' 30002: 30002 \ 10000 = 3, so the fields are cleared and
                                        ' the loop goes on.
                                        If .Med_No = meds_lst(indx).Med_No \ 10000 Then
                                            txt_AdminTime.Text = ""
                                            txt_Med_Notes.Text = ""
                                        End If
                                    ElseIf .Med_No = meds_lst(indx).Med_No Then
                                        medIndex = indx
                                        txt_AdminTime.Text = FmtTime(meds_lst(indx).Med_Time)
                                        txt_Med_Notes.Text = meds_lst(indx).Notes
                                        Exit For
                                    End If
                                End If
                            Next
                            ' Without a match the admin time is blanked, while the notes keep
                            ' whatever was set earlier in this call.
                            If medIndex = -1 Then
                                txt_AdminTime.Text = ""
                            End If
                            ' display "discontinued" label
                            If .hasExpired < 2 Then
                                lbl_MedDiscont.Visibility = Visibility.Visible
                            Else
                                lbl_MedDiscont.Visibility = Visibility.Collapsed
                            End If
                        End With

                    Else
                        ' No prescription in Medz for this dose, so the visit record's own values
                        ' are shown.
                        txt_Str_Dos.Text = currmed.Strength & " - " & currmed.Dosage
                        txt_AdminTime.Text = FmtTime(currmed.Med_Time)
                        txt_Med_Notes.Text = currmed.Notes
                    End If
                End If
            Catch ex As Exception
                If uiTrace Then
                    Logit.LogMulti("VisitDtl.SelectMed: Error - " & ex.Message)
                End If
            Finally
                inEvent = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Fills the procedure detail pane for Item, guarded against nested calls by the static inEvent
    ''' flag in the same way as SelectMed. Editable controls follow the checked state and
    ''' cbo_MedCode's read-only state.
    ''' </summary>
    Private Sub SelectProc(ByVal Item As dispProcDtl)
        Static inEvent As Boolean
        Dim prcIndex As Integer
        Dim visProcIndex As Integer
        Dim prcOnVisIndex As Integer
        Dim stDescrip As String
        Dim visProc As Visit_Proc
        Dim visDate As DateTime

        If Not inEvent Then
            Try
                inEvent = True
                prcIndex = disp_ProcDtls.FindIndex(Item.Proc_No, Item.Seq_No)
                If Item.IsChecked Then
                    txt_ProcStart.IsReadOnly = cbo_MedCode.IsReadOnly
                Else
                    txt_ProcStart.IsReadOnly = True
                End If
                txt_ProcEnd.IsReadOnly = txt_ProcStart.IsReadOnly
                cbo_IsReadOnly(cbo_ProcPerformer, txt_ProcStart.IsReadOnly)
                cbo_IsReadOnly(cbo_ProcAssisted, txt_ProcStart.IsReadOnly)
                txt_Proc_Notes.IsReadOnly = txt_ProcStart.IsReadOnly
                lbl_ProcDiscont.Visibility = Visibility.Collapsed
                cmd_Proc_Ass.Visibility = Visibility.Hidden

                ' First lookup is limited to this revision; it is replaced below when the
                ' student's procedure list contains Item.
                visProcIndex = Item.FindSourceIndex(procs_lst, visit_revno)
                If visProcIndex = -1 Then
                    visProc = New Visit_Proc
                Else
                    visProc = procs_lst(visProcIndex)
                End If
                prcOnVisIndex = Item.FindSourceIndex(cur_stud.Procs)
                visDate = SelectedVisitDate()
                If prcOnVisIndex > -1 Then
                    With cur_stud.Procs(prcOnVisIndex)
                        ' Searches procs_lst across all revisions by Proc_No and Seq_No; the first
                        ' match decides what is shown.
                        visProcIndex = -1
                        For indx = 0 To procs_lst.Count - 1
                            If .Proc_No = procs_lst(indx).Proc_No Then
                                If .Seq_No = procs_lst(indx).Seq_No Then
                                    visProcIndex = indx
                                    Exit For
                                End If
                            End If
                        Next
                        ' No visit record yet: fields are cleared, and the performer default comes
                        ' from ChooseNonBlank on the procedure's primary performer and the nurse's
                        ' initials, stored on visProc.
                        If visProcIndex = -1 Then
                            txt_ProcStart.Text = ""
                            txt_ProcEnd.Text = ""
                            visProc.Administer_By = ChooseNonBlank(.Primary_Performer, NA_Globals.NursesInitials)
                            Set_NurseInitials(cbo_ProcPerformer, NA_Users, cur_visit.School_No, visProc.Administer_By)
                            cbo_ProcAssisted.SelectedIndex = -1
                            txt_Proc_Notes.Text = ""
                        Else
                            With procs_lst(visProcIndex)
                                txt_ProcStart.Text = FmtTime(.Proc_Start)
                                txt_ProcEnd.Text = FmtTime(.Proc_End)
                                Set_NurseInitials(cbo_ProcPerformer, NA_Users, cur_visit.School_No, .Administer_By)
                                set_cbo_Value(cbo_ProcAssisted, .Assisted, False, "", False)
                                txt_Proc_Notes.Text = .Notes
                                ' When editable, the description is rebuilt from the student's
                                ' procedure; a case-insensitive difference overwrites Instructions
                                ' and marks the proc record modified.
                                If is_editable Then
                                    stDescrip = Share_Rpts.BuildProcDescrip(cur_stud.Procs(prcOnVisIndex))
                                    If .Instructions <> stDescrip Then
                                        .Instructions = stDescrip
                                        VstRecModified("Proc") = True
                                        Set_Buttons()
                                    End If
                                End If
                                txt_Proc_Descrip.Text = .Instructions
                            End With
                        End If
                        If .Doc_Seq_No > 0 Then
                            cmd_Proc_Ass.Visibility = Visibility.Visible
                        End If
                        ' The procedure counts as discontinued when its ToDate falls before the
                        ' selected visit date.
                        If .ToDate < visDate Then
                            lbl_ProcDiscont.Visibility = Visibility.Visible
                        Else
                            lbl_ProcDiscont.Visibility = Visibility.Collapsed
                        End If
                    End With
                Else
                    ' The procedure is not in the student's list, so only the values stored on the
                    ' visit record are shown.
                    txt_ProcStart.Text = FmtTime(visProc.Proc_Start)
                    txt_ProcEnd.Text = FmtTime(visProc.Proc_End)
                    Set_NurseInitials(cbo_ProcPerformer, NA_Users, cur_visit.School_No, visProc.Administer_By)
                    set_cbo_Value(cbo_ProcAssisted, visProc.Assisted, False, "", True)
                    txt_Proc_Notes.Text = visProc.Notes
                    txt_Proc_Descrip.Text = ""
                End If
            Catch ex As Exception
                If uiTrace Then
                    Logit.LogMulti("VisitDtl.SelectProc: Error - " & ex.Message)
                End If
            Finally
                inEvent = False
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Bolds each auxiliary option button whose category has data and returns the index of one bold
    ''' button. inEvent is set on the first call and not cleared in this method, so later calls skip
    ''' the loading and only evaluate the final Select Case against the font weights already set.
    ''' </summary>
    Private Function Set_Aux_Data() As Integer
        Static inEvent As Boolean = False
        Dim tbl As Integer
        Dim rec As String
        Dim rtn As String
        Dim cmdText As String

        If Not inEvent Then
            inEvent = True
            ' vstr_typ 3 returns 0 before any button is examined.
            If vstr_typ = 3 Then
                ' nothing to display for a consult
                Set_Aux_Data = 0
                Exit Function
            Else
                ' vstr_typ 2 starts the loop at 1, so the alerts button is never checked for that
                ' type.
                If vstr_typ = 2 Then
                    tbl = 1
                Else
                    tbl = 0
                End If
                If Not cur_stud Is Nothing Then
                    For indx = tbl To 4
                        Select Case indx
                            Case 0
                                'alert button
                                Dim alerts As New AlertGenerals
                                '' stuff logic for "discontinued" alerts/conditions/allergies here
                                cmdText = "Student_Key = " & vstr_key & " And Alert_Type IN('Alert', 'Allergy')"
                                ' Counts alerts and allergies ending today or later, or with an
                                ' EndDate before 1/3/1900.
                                cmdText &= " And (EndDate >= " & Prep_Fld(Date.Today) & " OR EndDate < '1/3/1900')"
                                If alerts.Load_col(cmdText) > 0 Then
                                    opt_Type_0.FontWeight = FontWeights.Bold
                                Else
                                    ' With no current alert, the button is still bolded when
                                    ' Calc_Age on the birth date returns 216 or more.
                                    If Calc_Age(cur_stud.Date_of_Birth) >= 216 Then
                                        opt_Type_0.FontWeight = FontWeights.Bold
                                    End If
                                End If
                            Case 1
                                'contacts button
                                Dim cont_links As New ContLinks
                                If cont_links.Get_Links(vstr_key, "S") > 0 Then
                                    opt_Type_1.FontWeight = FontWeights.Bold
                                End If
                            Case 2
                                'compatment stuff - immun v2
                                scrl_Immunz(vstr_key)
                                ' Bold when disp_AuxInfo holds any rows after scrl_Immunz has run.
                                If disp_AuxInfo.Count > 0 Then
                                    opt_Type_2.FontWeight = FontWeights.Bold
                                End If
                            Case 3
                                'screenings button
                                Dim screen_lst As New Screenings
                                cmdText = "Student_Key = " & vstr_key.ToString
                                cmdText &= " And Completed = " & Prep_Fld(False)
                                rec = " And Screening_Date >= " & Prep_Fld(Get_RecentStartDate)
                                cmdText &= rec
                                If screen_lst.Load_col(cmdText) > 0 Then
                                    opt_Type_3.FontWeight = FontWeights.Bold
                                Else
                                    ' Every Exists clause is true only when the student has a
                                    ' screening on or after Get_RecentStartDate; then the count is
                                    ' the whole table's row count, otherwise 0. So "0" bolds the
                                    ' button when no recent screening exists at all.
                                    cmdText = "Select count(*) From Screenings Where"
                                    cmdText &= " Exists(Select * From Screenings Where Student_Key = " & vstr_key.ToString & rec & ")"
                                    cmdText &= " And Exists(Select * From Screenings Where Student_Key = " & vstr_key.ToString & rec & ")"
                                    cmdText &= " And Exists(Select * From Screenings Where Student_Key = " & vstr_key.ToString & rec & ")"
                                    cmdText &= " And Exists(Select * From Screenings Where Student_Key = " & vstr_key.ToString & rec & ")"
                                    cmdText &= " And Exists(Select * From Screenings Where Student_Key = " & vstr_key.ToString & rec & ")"
                                    rtn = DB_Access.ScalarResult(NA_Globals.DBType, cmdText)
                                    If rtn = "0" Then
                                        opt_Type_3.FontWeight = FontWeights.Bold
                                    End If
                                End If
                            Case 4
                                ' # of visits
                                Dim vst_logs As New Visit_Logs
                                If vst_logs.Get_Log(vstr_key) > 0 Then
                                    opt_Type_4.FontWeight = FontWeights.Bold
                                End If
                        End Select
                    Next
                End If
            End If
        End If
        ' Compares Bold against each button in the order 0, 3, 2, 4, 1 and returns the first that
        ' matches, or 0 when none is bold. Buttons are never set back to normal weight here, so
        ' weights from an earlier call still count.
        Select Case FontWeights.Bold
            Case opt_Type_0.FontWeight
                Set_Aux_Data = 0
            Case opt_Type_3.FontWeight
                Set_Aux_Data = 3
            Case opt_Type_2.FontWeight
                Set_Aux_Data = 2
            Case opt_Type_4.FontWeight
                Set_Aux_Data = 4
            Case opt_Type_1.FontWeight
                Set_Aux_Data = 1
            Case Else
                Set_Aux_Data = 0
        End Select
    End Function

    ''' <summary>
    ''' Returns the current revision's record for this dose or a new one. An unchecked dose uses
    ''' Med_Key -1, and a medication whose Prescription is 2 uses Med_No 0 instead of the dose
    ''' number.
    ''' </summary>
    Private Function Set_CurMed(ByRef dMed As dispMedDose) As Visit_Med
        Dim med_no As Integer
        Dim mindx As Integer
        Dim med_key As Short

        If dMed.IsChecked Then
            med_key = dMed.Med_Key
        Else
            med_key = -1
        End If
        mindx = MedsLst_All.Find_Index(med_key)
        If mindx > -1 AndAlso MedsLst_All(mindx).Prescription = 2 Then
            med_no = 0
        Else
            med_no = dMed.Dose_No
        End If
        For indx = 0 To meds_lst.Count - 1
            If meds_lst(indx).Revision_No = visit_revno Then
                If med_key = meds_lst(indx).Med_Key Then
                    If med_no = meds_lst(indx).Med_No Then
                        Set_CurMed = meds_lst(indx)
                        Exit Function
                    End If
                End If
            End If
        Next
        ' The new record is returned without being added to meds_lst; callers decide whether to
        ' store it.
        Set_CurMed = New Visit_Med
        With Set_CurMed
            .Student_Key = vstr_key
            .Visit_No = visit_key
            .Revision_No = visit_revno
            .Med_No = med_no
            .Med_Key = med_key
            .Strength = dMed.Strength
            ' A blank strength is stored as "Sliding".
            If .Strength.Length = 0 Then
                .Strength = "Sliding"
            End If
            .Dosage = StrDeb(dMed.DoseAmt & " " & dMed.DoseText)
            .Med_Time = 0

            ' Interventions and Spec_Code are shared across a revision, so they are copied from
            ' the first record of the same revision, if any.
            If meds_lst.Count > 0 Then
                For indx = 0 To meds_lst.Count - 1
                    If .Revision_No = meds_lst(indx).Revision_No Then
                        .Interventions = meds_lst(indx).Interventions
                        .Spec_Code = meds_lst(indx).Spec_Code
                        Exit For
                    End If
                Next
            End If

        End With

    End Function

    ''' <summary>
    ''' Returns the current revision's record matching Proc_No and Seq_No, or a new Visit_Proc keyed
    ''' to this visit and revision that is not added to procs_lst.
    ''' </summary>
    Private Function Set_CurProc(ByRef dispPrc As dispProcDtl) As Visit_Proc
        Dim prc_no As Integer
        Dim seq_no As Integer

        With dispPrc
            prc_no = .Proc_No
            seq_no = .Seq_No
        End With
        For indx = 0 To procs_lst.Count - 1
            If procs_lst(indx).Revision_No = visit_revno Then
                If prc_no = procs_lst(indx).Proc_No AndAlso seq_no = procs_lst(indx).Seq_No Then
                    Set_CurProc = procs_lst(indx)
                    Exit Function
                End If
            End If
        Next
        Set_CurProc = New Visit_Proc
        With Set_CurProc
            .Student_Key = vstr_key
            .Visit_No = visit_key
            .Revision_No = visit_revno
            .Proc_No = prc_no
            .Seq_No = seq_no
        End With
    End Function

    ''' <summary>
    ''' Single-argument overload that forwards to the two-argument form with True.
    ''' </summary>
    Private Sub Set_MedsAdmined(ByRef cmed As Visit_Med)
        Set_MedsAdmined(cmed, True)
    End Sub


End Class
