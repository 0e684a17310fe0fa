' Rebuilds the check marks and current selection of a visit's medication, procedure and IHP lists,
' and fills the detail text boxes from the chosen record. Set_MedsAdmined and Set_ProcsAdmined
' compare each displayed row with the visit's stored rows (meds_lst, procs_lst) of the current
' revision, visit_revno. They check the matching rows, choose a current record that they hand back
' through their ByRef argument, and sort checked rows to the top. Both raise progctrl around their
' programmatic check changes and put back the captured value in Finally. Fill_IHPsList keeps one
' display entry per IHP number, and GetIHPIndex maps the list selection back into IHPz.
Option Compare Text

Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports DorvaLor

Partial Public Class VisitDtl
    Inherits Window

    Private re As Boolean

    Private Sub Set_MedsAdmined(ByRef cmed As Visit_Med, ByVal isChecked As Boolean)
        ' The prior value is kept so that Finally can restore it even when an exception ends the
        ' method part way through.
        Dim dflag As Boolean = progctrl ' <- capturing current progctrl setting...
        Try
            If uiTrace Then
                Logit.LogMulti("VisitDtl.Set_MedsAdmined: Entering")
            End If
            '
            ' Get indexes to appropriate meds list items...
            Dim i As Integer
            Dim k As Integer
            Dim l As Integer
            Dim m As Integer
            ' wlist is indexed like meds_lst and holds, for each stored row, the display row that
            ' surely matches it, or -1 when there is none.
            Dim wlist As New List(Of Integer)
            ' w2list is also indexed like meds_lst and collects the display rows that only
            ' possibly match each stored row.
            Dim w2list As New List(Of List(Of Integer))
            '
            ' Initialize local work list....
            For i = 0 To meds_lst.Count() - 1
                ' One slot is added per meds_lst entry, so the inner loop's j can index both work
                ' lists directly.
                wlist.Add(-1)
                w2list.Add(New List(Of Integer)) ' <- for Alt indexes found in search...(better logic hopefully fixes uncheck-all issue).
            Next
            ' k and l record the meds_lst index and the display index of the match that will
            ' become the current record; -1 means none has been found yet.
            k = -1
            l = -1
            '
            progctrl = True
            '
            If uiTrace Then
                Logit.LogMulti("VisitDtl.Set_MedsAdmined: Start looping though displayed meds list.")
            End If
            '
            ' Match to any meds recorded for this visit...
            For i = 0 To disp_MedDoses.Count() - 1
                With disp_MedDoses(i)
                    ' m is the index of this display row's source medication in cur_stud.Medz, or
                    ' -1 when it has none.
                    m = .FindSourceIndex(cur_stud.Medz)
                    For j As Integer = 0 To meds_lst.Count() - 1
                        ' Only stored rows from the visit's current revision take part in
                        ' matching.
                        If visit_revno = meds_lst(j).Revision_No Then
                            If uiTrace Then
                                Logit.LogMulti("VisitDtl.Set_MedsAdmined: Checking item i = " & i.ToString & ", j = " & j.ToString)
                            End If
                            '
                            If .MedType = 2 Then
                                ' For MedType 2, the display row's key is looked up in
                                ' MedsLst_All. The row becomes a possible match only for a stored
                                ' row with the same key that has an empty Dosage or a Med_No of 0.
                                ' Exit For stops at the first such stored row.
                                Dim ax = MedsLst_All.Find_Index(.Med_Key)
                                If ax > -1 AndAlso
                                        meds_lst(j).Med_Key = MedsLst_All(ax).Med_Key AndAlso
                                        (meds_lst(j).Dosage.Length = 0 OrElse
                                        meds_lst(j).Med_No = 0) Then
                                    ' <- StrDos checks for ones that don't have a dosage...
                                    w2list(j).Add(i)
                                    If uiTrace Then
                                        Logit.LogMulti("VisitDtl.Set_MedsAdmined: Add 'Maybe' Protocol #" & meds_lst(j).Med_Key.ToString)
                                    End If
                                    ' Not (k <> -1) is the same test as k = -1, so only the first
                                    ' possible match sets k and l.
                                    If Not (k <> -1) Then
                                        k = j
                                        l = i
                                    End If
                                    Exit For
                                End If
                            Else '>>>>>>>>>>>>>>>>>>>>>> handle Dispense situations...
                                If m > -1 AndAlso cur_stud.Medz(m).Med_Key = meds_lst(j).Med_Key Then
                                    ' <- Check that a Med/Dose/Elec-sig was committed (not just that a
                                    ' "stub" record was created) on the appropriate date... OR if on
                                    ' Med_Time = 0, then just take "first" record for further checks.
                                    If meds_lst(j).Med_Time > 0 OrElse (meds_lst(j).Med_Time = 0 AndAlso visit_revno > 0) Then
                                        ' <- Find this dose ['.] in visit's medication history...
                                        Dim m2 = .FindSourceIndex(cur_stud.Medz(m).Doses)
                                        ' A dose whose Dose_No equals the stored Med_No is a sure
                                        ' match. It overwrites k and l even when an earlier
                                        ' possible match had already set them.
                                        If m2 > -1 AndAlso cur_stud.Medz(m).Doses(m2).Dose_No = meds_lst(j).Med_No Then
                                            wlist(j) = i
                                            If uiTrace Then
                                                Logit.LogMulti("VisitDtl.Set_MedsAdmined: Add 'ForSure(1)' #" & meds_lst(j).Med_No.ToString)
                                            End If
                                            k = j
                                            l = i
                                            Exit For
                                        Else
                                            ' Here the stored Med_No holds the medication number
                                            ' in its upper digits, for example 30012 \ 10000 = 3.
                                            ' That value is compared with the Medz entry's Med_No.
                                            If meds_lst(j).Med_No >= 10000 Then
                                                If cur_stud.Medz(m).Med_No = (meds_lst(j).Med_No \ 10000) Then
                                                    ' Now check to see if the highest employed med-no corresponds to this item...
                                                    w2list(j).Add(i)
                                                    If uiTrace Then
                                                        Logit.LogMulti("VisitDtl.Set_MedsAdmined(1): Add 'Maybe' #" & meds_lst(j).Med_No.ToString)
                                                    End If
                                                    If Not (k <> -1) Then
                                                        k = j
                                                        l = i
                                                    End If
                                                End If
                                            ElseIf cur_stud.Medz(m).Med_No = meds_lst(j).Med_No Then
                                                w2list(j).Add(i)
                                                If uiTrace Then
                                                    Logit.LogMulti("VisitDtl.Set_MedsAdmined(1): Add 'Maybe' #" & meds_lst(j).Med_No.ToString)
                                                End If
                                                If Not (k <> -1) Then
                                                    k = j
                                                    l = i
                                                End If
                                            Else
                                                ' <- El-Sig records - just takes latest of these med-no's as an 'alternate' selection option.
                                                Dim g2 = disp_MedDoses.FindIndex(meds_lst(j).Med_Key, meds_lst(j).Med_No)
                                                ' If any display row carries this stored row's key
                                                ' and Med_No, the current display row i, not g2, is
                                                ' added as a possible match.
                                                If g2 > -1 Then
                                                    w2list(j).Add(i)
                                                    If uiTrace Then
                                                        Logit.LogMulti("VisitDtl.Set_MedsAdmined(2): Add 'Maybe' #" & meds_lst(j).Med_No.ToString)
                                                    End If
                                                    If Not (k <> -1) Then
                                                        k = j
                                                        l = i
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    Next j
                    ' The row is unchecked here, after its matching pass, so that only the two
                    ' passes below decide which rows end up checked.
                    .IsChecked = False ' <- default...
                End With
                SafeNativeMethods.Do_Events()
            Next i
            If uiTrace Then
                Logit.LogMulti("VisitDtl.Set_MedsAdmined: End looping through displayed meds list.")
            End If
            '
            ' Now, apply checks - "definites first" (wlist), followed by "maybes" (w2list)...
            For i = 0 To wlist.Count - 1
                ' A sure match clears that stored row's possible list. This way one stored row
                ' never checks two display rows.
                If wlist(i) <> -1 Then
                    ' <- handle "for sures" first...
                    w2list(i).Clear()
                    disp_MedDoses(wlist(i)).IsChecked = True
                    If uiTrace Then
                        Logit.LogMulti("VisitDtl.Set_MedsAdmined: Check 'ForSure' item #" & wlist(i).ToString)
                    End If
                End If
            Next
            ' For each stored row left with candidates, only its first candidate is checked. For
            ' example, w2list(3) = {5, 9} checks display row 5 only.
            For i = 0 To w2list.Count - 1
                If w2list(i).Count > 0 Then
                    ' Check first 'maybe' w/o checking whether already selected...
                    disp_MedDoses(w2list(i)(0)).IsChecked = True
                    If uiTrace Then
                        Logit.LogMulti("VisitDtl.Set_MedsAdmined: Check 'Maybe' item #" & w2list(i)(0).ToString)
                    End If
                End If
            Next
            progctrl = False
            '
            If uiTrace Then
                Logit.LogMulti("VisitDtl.Set_MedsAdmined: End looping through 'for sure' and 'maybe' lists. Med_Key = " _
                       & cmed.Med_Key.ToString & "; k = " & k.ToString)
            End If
            '
            lv_Medication.ItemsSource = disp_MedDoses
            ' The current record is chosen in one of three ways. If the caller passed no med key,
            ' it becomes the first match. If the caller passed no student key, it becomes the
            ' first stored row of this revision, or a blank Visit_Med. Otherwise it is replaced
            ' when it differs from the first match. The caller sees the result through ByRef.
            If cmed.Med_Key < 1 AndAlso k > -1 Then
                cmed = meds_lst(k) ' <- Get the first one here if there is one with dose data.
                If uiTrace Then
                    Logit.LogMulti("VisitDtl.Set_MedsAdmined: Setting current med (1) to " & cmed.Med_Key.ToString _
                           & "/" & cmed.Med_No.ToString)
                End If
            ElseIf cmed.Student_Key < 1 Then
                ' There may or may not be a record to match investigate here....
                k = -1
                For i = 0 To meds_lst.Count() - 1
                    If visit_revno = meds_lst(i).Revision_No Then
                        k = i
                        Exit For
                    End If
                Next i
                If k > -1 Then
                    cmed = meds_lst(k)
                    If uiTrace Then
                        Logit.LogMulti("VisitDtl.Set_MedsAdmined: Setting current med (2) to " & cmed.Med_Key.ToString _
                               & "/" & cmed.Med_No.ToString)
                    End If
                Else
                    cmed = New Visit_Med
                    If uiTrace Then
                        Logit.LogMulti("VisitDtl.Set_MedsAdmined: Setting current med to blank record")
                    End If
                End If
                l = disp_MedDoses.FindIndex(cmed.Med_Key, cmed.Med_No)
            ElseIf k > -1 Then
                If cmed.Med_Key <> meds_lst(k).Med_Key OrElse cmed.Med_No <> meds_lst(k).Med_No Then
                    cmed = meds_lst(k)
                    l = disp_MedDoses.FindIndex(cmed.Med_Key, cmed.Med_No)
                End If
            End If
            If uiTrace Then
                Logit.LogMulti("VisitDtl.Set_MedsAdmined: current med selected; l = " & l.ToString)
            End If
            ' When l is -1 the ListView is left with no selection.
            lv_Medication.SelectedIndex = l
            ' finally, put checked med items at the top of the list...
            If uiTrace Then
                Logit.LogMulti("VisitDtl.Set_MedsAdmined: Begin sort of lv_Medication items.")
            End If
            ' The sort also changes list state, so the flag is raised again for its duration.
            progctrl = True
            lv_Sort(lv_Medication, "Put_Checks2Top")
            progctrl = False
            If uiTrace Then
                Logit.LogMulti("VisitDtl.Set_MedsAdmined: Meds list re-sorted.")
            End If

            With cmed
                txt_Str_Dos.Text = (.Strength & " - " & .Dosage)
                txt_AdminTime.Text = FmtTime(.Med_Time)
                txt_Med_Notes.Text = .Notes
                '
                k = MedsLst_All.Find_Index(.Med_Key)
                ' The notes come from the first of these that applies: the record's own
                ' Instructions, the MedsLst_All description when Prescription is 2, or the Medz
                ' instructions and sliding-scale table, joined by CRLF when both are present.
                If .Instructions.Trim.Length > 0 Then
                    txt_MedNotes.Text = .Instructions
                ElseIf k > -1 AndAlso MedsLst_All(k).Prescription = 2 Then
                    txt_MedNotes.Text = MedsLst_All(k).Description
                Else
                    ' l is reused here as an index into cur_stud.Medz; -1 leaves the notes box
                    ' empty.
                    l = GetMedzIndex(.Med_Key, .Med_No)
                    If l = -1 Then
                        txt_MedNotes.Text = ""
                    Else
                        k = disp_MedDoses.FindIndex(cmed.Med_Key, cmed.Med_No)
                        Dim SlidingScl As String
                        If k >= 0 Then
                            ' The sliding-scale lookup needs the Seq_No of the matching display
                            ' row. With no display row, the text is empty.
                            SlidingScl = Get_SlidingScaleTbl(.Student_Key, .Med_Key, .Med_No, disp_MedDoses(k).Seq_No).Trim
                        Else
                            SlidingScl = ""
                        End If
                        If cur_stud.Medz(l).Instructions.Trim.Length > 0 AndAlso SlidingScl.Length > 0 Then
                            txt_MedNotes.Text = cur_stud.Medz(l).Instructions & CRLF & SlidingScl
                        ElseIf cur_stud.Medz(l).Instructions.Trim.Length > 0 Then
                            txt_MedNotes.Text = cur_stud.Medz(l).Instructions
                        ElseIf SlidingScl.Length > 0 Then
                            txt_MedNotes.Text = SlidingScl
                        Else
                            txt_MedNotes.Text = ""
                        End If
                    End If
                End If
            End With
        Catch ex As Exception
            ' Errors are logged only when uiTrace is on; in every case the method carries on to
            ' Finally.
            If uiTrace Then
                Logit.LogMulti("VisitDtl.Set_MedsAdmined: Error - " & ex.Message)
            End If
        Finally
            progctrl = dflag ' <- restoring prior setting of progctrl...
            If uiTrace Then
                Logit.LogMulti("VisitDtl.Set_MedsAdmined: Exiting")
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Reads the med codes stored in the procedure record's TextFld2 and TextFld5 and sets
    ''' IsChecked on the matching display medication. Nothing happens unless the procedure is found
    ''' for the student, the form is editable and ProcUsesMed accepts it.
    ''' </summary>
    Private Sub Set_ProcMeds(ByRef proc As Visit_Proc, ByVal isChkd As Boolean)
        '
        ' Will turn on/off meds triggered by a procedure (if applic).
        '
        Try
            Dim i As Integer = cur_stud.Procs.Get_Index(proc.Proc_No, proc.Seq_No)
            If i > -1 AndAlso is_editable AndAlso ProcUsesMed(proc) Then
                Dim k As String
                Dim j As Integer
                For loopctl As Integer = 0 To 1
                    If loopctl = 0 Then
                        k = cur_stud.Procs(i).TextFld2.Trim.ToUpper
                    Else
                        ' Procedure number 17 uses only TextFld2, so the second pass is skipped
                        ' for it.
                        If proc.Proc_No = 17 Then
                            Exit For
                        End If
                        k = cur_stud.Procs(i).TextFld5.Trim.ToUpper
                    End If
                    If k.Length > 0 Then
                        ' Only the text before the first "]" is compared. For example, "ABC]xyz"
                        ' gives "ABC".
                        j = k.IndexOf("]"c)
                        If j > -1 Then
                            k = k.Substring(0, j)
                        End If
                        For l As Integer = 0 To disp_MedDoses.Count() - 1
                            ' Only the first display medication with a matching code is changed.
                            If disp_MedDoses(l).MedCode.Trim.ToUpper = k Then
                                disp_MedDoses(l).IsChecked = isChkd
                                Exit For
                            End If
                        Next
                    End If
                Next
                ' Setting ItemsSource to Nothing and back makes the ListView read the changed rows
                ' again.
                lv_Medication.ItemsSource = Nothing
                lv_Medication.ItemsSource = disp_MedDoses
            End If
        Catch ex As Exception
            Put2LogFile("VisitDtl.Set_ProcMeds: Error - " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' By default, rows that match are checked.
    ''' </summary>
    Private Sub Set_ProcsAdmined(ByRef cproc As Visit_Proc)
        Set_ProcsAdmined(cproc, True)
    End Sub

    ''' <summary>
    ''' Matches displayed procedures with the visit's stored procedures by Proc_No and Seq_No
    ''' through cur_stud.Procs. Rows with no match are unchecked. Rows that match are checked only
    ''' when isChecked is True; otherwise they keep their state.
    ''' </summary>
    Private Sub Set_ProcsAdmined(ByRef cproc As Visit_Proc, ByVal isChecked As Boolean)
        Dim pflag As Boolean = progctrl ' <- capturing current progctrl setting...
        Try
            Dim i As Integer
            Dim k As Integer
            Dim l As Integer
            Dim m As Integer
            Dim dflag As Boolean
            '
            k = -1
            l = -1
            progctrl = True
            For i = 0 To disp_ProcDtls.Count() - 1
                With disp_ProcDtls(i)
                    dflag = False
                    ' m is the index of this display row in cur_stud.Procs; -1 means the row
                    ' cannot match any stored row.
                    m = cur_stud.Procs.Get_Index(.Proc_No, .Seq_No)
                    For j As Integer = 0 To procs_lst.Count() - 1
                        If visit_revno = procs_lst(j).Revision_No AndAlso m > -1 Then
                            If cur_stud.Procs(m).Proc_No = procs_lst(j).Proc_No AndAlso
                                    cur_stud.Procs(m).Seq_No = procs_lst(j).Seq_No Then
                                dflag = True
                                If Not (k <> -1) Then
                                    k = j
                                    l = i
                                End If
                                Exit For ' <- finding this first match should be sufficient here...
                            End If
                        End If
                    Next j
                    '
                    If dflag Then
                        ' Checks disp_Procs where match is found (except for that's "temporary" in cproc)...
                        If isChecked Then
                            .IsChecked = True
                        End If
                    Else
                        .IsChecked = False
                    End If
                End With
                SafeNativeMethods.Do_Events()
            Next i
            progctrl = False
            lv_Procedure.ItemsSource = Nothing
            lv_Procedure.ItemsSource = disp_ProcDtls
            '
            If cproc.Proc_No < 1 And k > -1 Then
                ' With no procedure number on cproc, the first stored match becomes the current
                ' record.
                cproc = procs_lst(k)
            ElseIf cproc.Student_Key < 1 Then
                '
                ' No meaningful proc_no or Student_Key (no proc record assoc'd w/this record)...
                k = -1
                For i = 0 To procs_lst.Count() - 1
                    If visit_revno = procs_lst(i).Revision_No Then
                        k = i
                        Exit For
                    End If
                Next i
                If k > -1 Then
                    cproc = procs_lst(k)
                Else
                    cproc = New Visit_Proc
                End If
                l = disp_ProcDtls.FindIndex(cproc.Proc_No, cproc.Seq_No)
            ElseIf k > -1 Then
                ' Unlike the medication path, cproc is kept here, and l is pointed at cproc's own
                ' display row.
                If cproc.Proc_No <> procs_lst(k).Proc_No OrElse cproc.Seq_No <> procs_lst(k).Seq_No Then
                    l = disp_ProcDtls.FindIndex(cproc.Proc_No, cproc.Seq_No)
                End If
            End If
            ' The current procedure's row is always checked, even when it matched nothing stored.
            If l > -1 Then
                disp_ProcDtls(l).IsChecked = True
                lv_Procedure.Items(l).ToString()
            End If
            ' finally, put checked proc items at the top of the list...
            lv_Sort(lv_Procedure, "Put_Checks2Top")
            '
            With cproc
                txt_ProcStart.Text = FmtTime(.Proc_Start)
                txt_ProcEnd.Text = FmtTime(.Proc_End)
                ' l takes the result of Set_NurseInitials, but the next Get_Index call overwrites
                ' it.
                l = Set_NurseInitials(cbo_ProcPerformer, NA_Users, cur_visit.School_No, .Administer_By)
                txt_Proc_Notes.Text = .Notes
                l = cur_stud.Procs.Get_Index(.Proc_No, .Seq_No)
                ' The description comes from the record's Instructions if any. Otherwise it is
                ' built from the student's procedure record, or left empty when that record is not
                ' found.
                If .Instructions.Trim.Length > 0 Then
                    txt_Proc_Descrip.Text = .Instructions
                ElseIf l > -1 Then
                    txt_Proc_Descrip.Text = BuildProcDescrip(cur_stud.Procs(l))
                Else
                    txt_Proc_Descrip.Text = ""
                End If
            End With

        Catch ex As Exception
            If uiTrace Then
                Logit.LogMulti("VisitDtl.Set_ProcsAdmined: Error - " & ex.Message)
            End If
        Finally
            progctrl = pflag
        End Try
    End Sub

    ''' <summary>
    ''' Returns LimeGreen when Visit_Meds already has rows for this student and medication key, and
    ''' ForestGreen otherwise.
    ''' </summary>
    Private Function Set_ProtocolColor(ByVal StudKy As Integer, ByVal MedKy As Integer) As Media.SolidColorBrush
        Dim newClr As Media.SolidColorBrush
        Dim criteria As String = "Student_Key = " & StudKy.ToString
        criteria &= " And Med_Key = " & MedKy.ToString
        If DB_Access.RowsExist(NA_Globals.DBType, "Visit_Meds", criteria) Then ',,,10,23/2023
            newClr = Media.Brushes.LimeGreen
        Else
            newClr = Media.Brushes.ForestGreen
        End If
        Return newClr
    End Function

    ''' <summary>
    ''' Walks docs2BDeleted from the end, so that RemoveAt does not shift entries not yet visited.
    ''' An entry is dropped when it is blank, when its file no longer exists, or when Delete_Rpt
    ''' returns 0. Other entries stay in the list.
    ''' </summary>
    Private Sub Delete_TempDocs()
        '
        ' Will be called when closing this form to delete rpts selected for printing but
        ' not subsequently selected for physical storage in the ExtDocs table/dir...
        '
        If docs2BDeleted.Count > 0 Then
            '
            Dim docnm As String
            Dim i As Integer
            '
            For i = docs2BDeleted.Count - 1 To 0 Step -1
                docnm = docs2BDeleted(i).Trim
                If docnm.Length > 0 Then
                    If IO.File.Exists(docnm) Then
                        If Delete_Rpt(docnm, False, False) = 0 Then
                            docs2BDeleted.RemoveAt(i)
                        End If
                    Else
                        docs2BDeleted.RemoveAt(i)
                    End If
                Else
                    docs2BDeleted.RemoveAt(i)
                End If
            Next
        End If
    End Sub


    Private Function extDocsFor(studKy As Integer) As Integer
        Dim retv As Integer
        Dim sqlz As String
        '
        ' Will return a min of "1" if there exists any external documents for this visit...
        ' New: will also search for newly created (unsaved) External Documents, based on seq_no's
        ' and assumption that VisitNo/RevNo still = what is recorded in Visit_Log...
        '
        Dim newDocs As Integer = cur_visit.Visit_No * 100 + cur_visit.Revision_No * 10
        sqlz = "Select count(*) From ExtDocuments Where Student_Key = " & cur_stud.Student_Key.ToString
        sqlz &= " And Document_Type = 'Visit Docus'" ',,,8, '23/2023
        sqlz &= " And Seq_No Between " & newDocs.ToString & " And " & (newDocs + 9).ToString
        sqlz = DB_Access.ScalarResult(NA_Globals.DBType, sqlz)
        ' The scalar count comes back as a string and is parsed into an integer.
        retv = ParseInt(sqlz, 0)
        Return retv
    End Function

    Private Sub Fill_IHPsList()
        ' With ihpNo 0, j starts at 0, so the first displayed entry is checked unless a later test
        ' sets j.
        Fill_IHPsList(0, -1)
    End Sub

    ''' <summary>
    ''' Rebuilds disp_IHPs with one entry per IHP number, taken from its highest-sequence record in
    ''' IHPz. Entries can be hidden by their end date, and one entry is checked as the default.
    ''' </summary>
    Private Sub Fill_IHPsList(ByVal ihpNo As Short, ByVal seqNo As Integer)
        '
        Dim saveProgCtrl As Boolean = prog_ctrl
        Try
            ' Clearing the bound list happens under prog_ctrl. The flag is then put back until the
            ' default check is set below.
            prog_ctrl = True
            disp_IHPs.Clear()
            prog_ctrl = saveProgCtrl
            '
            Dim i As Integer ' <- for storing current index...
            Dim j As Integer ' <- Staging location to index closest to ihpNo...
            Dim k As Integer ' <- Staging location for index where ihpNo matched and capture any seqNo...
            '
            i = -1
            j = -1
            k = -1
            If ihpNo = 0 Then j = 0
            ' ihpvals is a flat list of triples: IHPz index, IHP_No and Seq_No, with one triple
            ' for each distinct IHP_No.
            Dim ihpvals As New List(Of Integer)
            '
            If IHPz.Count = 0 Then
                ' The student's IHPs are loaded only when IHPz is still empty.
                IHPz.Get_IHPs(cur_visit.Student_Key)
            End If
            Dim dIHP As dispIHPDtl
            '
            Dim ihpNoSeen As Boolean ' <- True once this IHP_No is already in ihpvals...
            Dim loc1, loc2, ky As Integer
            For loc2 = 0 To IHPz.Count - 1 ' (loc2 is the staging location for the IHP record)...
                ihpNoSeen = False
                ' For example, records (IHP 4, seq 1) at index 0 and (IHP 4, seq 3) at index 1
                ' turn triple (0,4,1) into (1,4,3). A later record with a lower sequence leaves
                ' the triple as it is.
                For loc1 = 0 To ihpvals.Count - 3 Step 3
                    If IHPz(loc2).IHP_No = ihpvals(loc1 + 1) Then
                        ihpNoSeen = True
                        ' Now, see if seq is less than most recent recorded seq for this ihpno...
                        If ihpvals(loc1 + 2) < IHPz(loc2).Seq_No Then
                            ihpvals(loc1) = loc2 ' <- replacement of "old" (least recent) seqno w/most recent one
                            ihpvals(loc1 + 2) = IHPz(loc2).Seq_No
                            Exit For
                        End If
                    End If
                Next loc1
                If Not ihpNoSeen Then
                    ihpvals.Add(loc2)
                    ihpvals.Add(IHPz(loc2).IHP_No)
                    ihpvals.Add(IHPz(loc2).Seq_No)
                End If
            Next loc2
            '
            Dim seq_sts As Integer
            For loc1 = 0 To ihpvals.Count - 3 Step 3
                loc2 = ihpvals(loc1)
                With IHPz(loc2)
                    Dim tstr As String
                    tstr = .IHP_Name
                    ky = .Seq_No
                    ' A ToDate before 1/3/1900 means no end date and counts as current (2). A
                    ' ToDate before the recent start date counts as 0, a ToDate before today
                    ' counts as 1, and any later ToDate counts as 2.
                    If .ToDate < #1/3/1900# Then
                        seq_sts = 2
                    ElseIf .ToDate < Get_RecentStartDate() Then
                        seq_sts = 0
                    ElseIf .ToDate < Date.Today Then
                        seq_sts = 1
                    Else
                        seq_sts = 2
                    End If
                    ' Entries with status 0 are hidden by blanking their name, except IHP_No -1,
                    ' which always shows as "[New]". A record with an empty IHP_Name is hidden as
                    ' well.
                    If .IHP_No = -1 Then
                        tstr = "[New]"
                    ElseIf seq_sts = 0 Then
                        tstr = ""
                    End If
                    If tstr.Length > 0 Then
                        dIHP = New dispIHPDtl(IHPz(loc2))
                        dIHP.IHP_Name = tstr
                        ' <- Don't put in seq_no because it's confusing user re. default seq 
                        '    which elec-sigs, followups, etc inherit from...
                        If .FromDate < #1/3/1900# Then
                            ' A FromDate before 1/3/1900 is shown as "{no date}".
                            dIHP.FromDate = "{no date}"
                        End If
                        ' The creator is shown as the stored code followed by the user name found
                        ' for it in NA_Users.
                        tstr = .Created_By
                        tstr &= " - " & NA_Users.Find_Rec_Anywhere(-1, tstr).User_Name
                        dIHP.Created_By = tstr
                        '
                        i = i + 1
                        disp_IHPs.Add(dIHP)
                        '
                        If .IHP_No = ihpNo AndAlso .Seq_No = seqNo Then
                            j = i
                        ElseIf .IHP_No = ihpNo AndAlso k = -1 Then
                            k = i
                        End If
                    End If
                End With
            Next loc1
            ' Finally, choose default IHP displayed...
            prog_ctrl = True
            ' The default check goes to the exact match first, then to the same-IHP entry, then to
            ' the first entry.
            If j > -1 And j < disp_IHPs.Count Then
                disp_IHPs(j).IsChecked = True
            ElseIf k > -1 And k < disp_IHPs.Count Then
                disp_IHPs(k).IsChecked = True
            ElseIf disp_IHPs.Count > 0 Then
                disp_IHPs(0).IsChecked = True
            End If
            lv_IHPsList.ItemsSource = disp_IHPs
            '
        Catch ex As Exception
            If uiTrace Then
                Logit.LogMulti("VisitDtl.Fill_IHPsList: Error(0) - " & ex.Message)
            End If
        Finally
            prog_ctrl = saveProgCtrl
        End Try
    End Sub

    ''' <summary>
    ''' Maps the selected row of lv_IHPsList to an index in IHPz by matching IHP_No and Seq_No
    ''' through disp_IHPs, which Fill_IHPsList binds as the list's items. Returns -1 when the list
    ''' is empty, when nothing is selected, or when no record matches.
    ''' </summary>
    Public Function GetIHPIndex() As Integer
        '
        ' Finds index to the "main" IHPs list that corresponds to main which is displayed in View...
        '
        If lv_IHPsList.Items.Count = 0 Then
            Return -1
        End If
        Dim IHPNo_sel As Int32 = lv_IHPsList.SelectedIndex
        If IHPNo_sel = -1 Then
            Return -1
        Else
            For i As Integer = 0 To IHPz.Count - 1
                If IHPz(i).IHP_No = disp_IHPs(IHPNo_sel).IHP_No AndAlso
                                        IHPz(i).Seq_No = disp_IHPs(IHPNo_sel).Seq_No Then
                    Return i
                End If
            Next
        End If
        Return -1
    End Function

End Class
