' Part of the visit-detail window: it handles the urinary/bowel output toggles, the peak-flow zone
' help labels, a one-shot alert timer and a label double-click. It also holds helpers that rebuild
' the visit's short description from medication and procedure text, merge a saved backup file into
' the visit and its lists, validate visit, medication and procedure times, and load every control
' from cur_visit and its meds, procs and specials lists. These members share the window's fields:
' cur_visit, meds_lst, procs_lst, spcls_lst, vstr_key, visit_key, visit_revno, is_editable and
' progctrl. Option Compare Text makes every =, <> and Select Case string test in the file
' case-insensitive, so "urinary" matches "Urinary". IndexOf and StartsWith are not affected by it.
Option Compare Text

#Region " Imports "

Imports System.Collections.Generic
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Media.Animation
Imports System.Windows.Threading
Imports NAV4_DBAcc.Visit_Procs
Imports DorvaLor.Share_Rpts
Imports NAV4_DBAcc

Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.CntrlHelpers
Imports System.Windows.Controls

#End Region

Partial Public Class VisitDtl
    Inherits System.Windows.Window

#Region " Event Handlers for Controls "

    ''' <summary>
    ''' Switches the output tab to urinary mode. The two urine checkboxes show and the three bowel
    ''' ones collapse. Grid columns 0 and 1 split the width 1:2 and columns 2 and 3 shrink to zero
    ''' star width, so only the urinary columns take space. It then finds or builds the "Urinary"
    ''' record for this visit and revision and shows it.
    ''' </summary>
    Private Sub opt_OutputType_0_Checked(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles opt_OutputType_0.Checked
        chk_Urine_0.Visibility = System.Windows.Visibility.Visible
        chk_Urine_1.Visibility = System.Windows.Visibility.Visible
        chk_Bowel_0.Visibility = System.Windows.Visibility.Collapsed
        chk_Bowel_1.Visibility = System.Windows.Visibility.Collapsed
        chk_Bowel_2.Visibility = System.Windows.Visibility.Collapsed
        grd_Output.ColumnDefinitions(0).Width = New GridLength(1, GridUnitType.Star)
        grd_Output.ColumnDefinitions(1).Width = New GridLength(2, GridUnitType.Star)
        grd_Output.ColumnDefinitions(2).Width = New GridLength(0, GridUnitType.Star)
        grd_Output.ColumnDefinitions(3).Width = New GridLength(0, GridUnitType.Star)

        ' Get_Index is asked for this student, visit and current revision. A negative result means
        ' the current revision has no urinary record in the loaded list yet.
        Dim indx As Integer = spcls_lst.Get_Index(vstr_key, visit_key, visit_revno, "Urinary")
        Dim cur_rec As Visit_Spcl
        If indx < 0 Then
            'Check if this was entered prior to revision
            For ndx As Integer = 0 To spcls_lst.Count - 1
                ' Only a record whose revision is exactly one below the current one counts. For
                ' example, with visit_revno = 3 a revision-2 entry is reused, but a revision-1
                ' entry is not, and the code falls through to building a new record.
                If spcls_lst(ndx).Revision_No = visit_revno - 1 AndAlso
                    spcls_lst(ndx).Visit_Type = "Urinary" Then
                    'Found one just before this revision ... need to copy it.
                    indx = ndx
                    Exit For
                End If
            Next ndx
            If indx < 0 Then
                'Nope, create a new blank record.
                cur_rec = New Visit_Spcl
                cur_rec.Student_Key = vstr_key
                cur_rec.Visit_No = visit_key
                cur_rec.Revision_No = visit_revno
                cur_rec.Visit_Type = "Urinary"
                Dim spclsR As New Visit_Spcls
                ' A fresh Visit_Spcls list is loaded with revision -1 for this visit and type. Its
                ' first entry may supply the Notes of an earlier assessment.
                indx = spclsR.Get_Spcls(vstr_key, visit_key, -1, "Urinary")
                ' Notes are carried over only when Get_Spcls returns more than zero and the
                ' current revision is above the revision of spclsR(0). A result of exactly 0
                ' carries nothing.
                If indx > 0 Then
                    'Add in previous Assessment
                    If visit_revno > spclsR(0).Revision_No Then
                        cur_rec.Notes = spclsR(0).Notes
                    End If
                End If
            Else
                'Found it. Just copy it.
                cur_rec = spcls_lst(indx)
            End If
        Else
            'The Visit Spcl was found in the list of records retrieved for this visit.
            ' Grab it.
            cur_rec = spcls_lst(indx)
        End If

        ' Whichever record was chosen (current, previous-revision or new) is what the output tab
        ' displays.
        Fill_OutputTab(cur_rec)

    End Sub
    ''' <summary>
    ''' Mirror of the urinary handler for bowel output. Urine checkboxes collapse, the three bowel
    ''' checkboxes show, and columns 2 and 3 take the width in a 1:2 ratio while columns 0 and 1 go
    ''' to zero. The record lookup is the same but keyed on "Bowel".
    ''' </summary>
    Private Sub opt_OutputType_1_Checked(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles opt_OutputType_1.Checked
        chk_Urine_0.Visibility = System.Windows.Visibility.Collapsed
        chk_Urine_1.Visibility = System.Windows.Visibility.Collapsed
        chk_Bowel_0.Visibility = System.Windows.Visibility.Visible
        chk_Bowel_1.Visibility = System.Windows.Visibility.Visible
        chk_Bowel_2.Visibility = System.Windows.Visibility.Visible
        grd_Output.ColumnDefinitions(0).Width = New GridLength(0, GridUnitType.Star)
        grd_Output.ColumnDefinitions(1).Width = New GridLength(0, GridUnitType.Star)
        grd_Output.ColumnDefinitions(2).Width = New GridLength(1, GridUnitType.Star)
        grd_Output.ColumnDefinitions(3).Width = New GridLength(2, GridUnitType.Star)

        Dim indx As Integer = spcls_lst.Get_Index(vstr_key, visit_key, visit_revno, "Bowel")
        Dim cur_rec As Visit_Spcl
        If indx < 0 Then
            'Check if this was entered prior to revision
            For ndx As Integer = 0 To spcls_lst.Count - 1
                ' As with urinary, only the revision immediately before visit_revno is reused from
                ' the loaded list.
                If spcls_lst(ndx).Revision_No = visit_revno - 1 AndAlso
                    spcls_lst(ndx).Visit_Type = "Bowel" Then
                    'Found one just before this revision ... need to copy it.
                    indx = ndx
                    Exit For
                End If
            Next ndx
            If indx < 0 Then
                'Nope, create a new blank record.
                cur_rec = New Visit_Spcl
                cur_rec.Student_Key = vstr_key
                cur_rec.Visit_No = visit_key
                cur_rec.Revision_No = visit_revno
                cur_rec.Visit_Type = "Bowel"
                Dim spclsR As New Visit_Spcls
                indx = spclsR.Get_Spcls(vstr_key, visit_key, -1, "Bowel")
                ' The earlier bowel Notes are copied only when the reload returns more than zero
                ' and the current revision is newer than spclsR(0).
                If indx > 0 Then
                    'Add in previous Assessment
                    If visit_revno > spclsR(0).Revision_No Then
                        cur_rec.Notes = spclsR(0).Notes
                    End If
                End If
            Else
                'Found it. Just copy it.
                cur_rec = spcls_lst(indx)
            End If
        Else
            'The Visit Spcl was found in the list of records retrieved for this visit.
            ' Grab it.
            cur_rec = spcls_lst(indx)
        End If

        Fill_OutputTab(cur_rec)

    End Sub

    ''' <summary>
    ''' Shows the help text for one of the three peak-flow zone labels, chosen by index 0, 1 or 2.
    ''' Any other index leaves DisplayInfo unchanged.
    ''' </summary>
    Private Sub lbl_PFR_Click(ByRef index As Integer)
        Select Case index
            Case 0
                Me.DisplayInfo.Text = "Shows the green zone range (91-100%) based on the student's personal best peak flow."
            Case 1
                Me.DisplayInfo.Text = "Shows the yellow zone range (51-90%) based on the student's personal best peak flow."
            Case 2
                Me.DisplayInfo.Text = "Shows the red zone range (0-50%) based on the student's personal best peak flow."
        End Select
    End Sub
    ''' <summary>
    ''' Focus and mouse hover share the same help text. ResolveControlIndex maps the sending label
    ''' to its 0–2 index.
    ''' </summary>
    Private Sub lbl_PFR_GotFocus(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles lbl_PFR_0.GotFocus, lbl_PFR_1.GotFocus, lbl_PFR_2.GotFocus
        Dim tmp_Obj As System.Windows.Controls.Label = Nothing
        Dim index As Integer = ResolveControlIndex(sender, tmp_Obj)

        lbl_PFR_Click(index)
    End Sub
    Private Sub lbl_PFR_MouseEnter(sender As System.Object, e As System.Windows.Input.MouseEventArgs) Handles lbl_PFR_0.MouseEnter, lbl_PFR_1.MouseEnter, lbl_PFR_2.MouseEnter
        Dim tmp_Obj As System.Windows.Controls.Label = Nothing
        Dim index As Integer = ResolveControlIndex(sender, tmp_Obj)

        lbl_PFR_Click(index)
    End Sub

    Private Sub lbl_Student_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles lbl_Student.MouseDoubleClick
        Update_Visit_Recs(False)
    End Sub

    ''' <summary>
    ''' One-shot timer: the first tick shows the confidential alert only when opt_Type_0 is checked,
    ''' then disables the timer so it does not fire again. A Nothing (indeterminate) IsChecked
    ''' counts as not checked.
    ''' </summary>
    Private Sub tmr_Alerts_Tick(sender As System.Object, e As System.EventArgs) Handles tmr_Alerts.Tick
        If opt_Type_0.IsChecked Then
            Show_Confid()
        End If
        Me.tmr_Alerts.IsEnabled = False
    End Sub
#End Region 'Event Handlers
#Region " Other Subs and Functions used by Other Pages "

    ''' <summary>
    ''' Rebuilds cur_visit.ShortDescrip. It first strips every "Med given(", "Daily med (" and
    ''' "Procedure(" segment, then appends fresh text from MedProcText. Because the segments are
    ''' removed first, repeated calls do not pile up duplicate medication or procedure entries.
    ''' </summary>
    Private Sub AssureNotesSet()
        'Compile details on this visit from Meds and Procs to enter into the Short Description for this visit.
        Dim shortDesc As String = cur_visit.ShortDescrip.Trim
        Dim explNotes As String
        Dim medProcTxt As String

        If shortDesc.Trim.Length > 0 Then
            Dim indx As Integer

            Dim chk As Integer = 0
            Dim looktxt As String
            Dim endndx As Integer
            ' Runs twice: chk = 0 removes "Med given(" entries and chk = 1 removes "Daily med ("
            ' entries.
            Do  '0 to 1
                ' First look for Medication and daily med
                If chk = 0 Then
                    looktxt = "Med given("
                Else
                    looktxt = "Daily med ("
                End If

                'Remove "Med given(xxx)  y; Daily med(xxx)  y; Procedure(xxx)  y" from Short Descrip 
                '  since it will be recreated below as needed (xxx is the med code, y is Intervention)
                indx = shortDesc.IndexOf(looktxt)
                Do While indx > -1
                    ' The search starts at the opening parenthesis. "Med given(" is 10 characters,
                    ' so indx + 9 is its "(". "Daily med (" is 11 characters, so with chk = 1 the
                    ' start is indx + 10.
                    endndx = FindClosingParen(shortDesc, indx + 9 + chk, "~")
                    ' With no closing parenthesis found, everything from the marker to the end of
                    ' the text is dropped.
                    If endndx = -1 Then
                        endndx = shortDesc.Length - 1
                    End If
                    ' Keeps the text before the marker and the text after the closing parenthesis.
                    ' The slice is taken from a space-padded copy, so a marker that ends the
                    ' string still leaves a valid start index. Example: "Cough Med given(AB) 1;
                    ' rest" with the ")" at index 18 becomes "Cough " + " 1; rest".
                    shortDesc = shortDesc.Substring(0, indx) & (shortDesc & " ").Substring(endndx + 1)
                    indx = shortDesc.IndexOf(looktxt)
                Loop
                chk += 1
            Loop While chk < 2

            'Remove "Procedure(xxx)" from Short Descrip since it will be recreated below as needed  
            indx = shortDesc.IndexOf("Procedure(")
            Do While indx > -1
                ' "Procedure(" is 10 characters, so indx + 9 is its "(", matching the medication
                ' case with chk = 0.
                endndx = FindClosingParen(shortDesc, indx + 9, "~")
                If endndx = -1 Then
                    endndx = shortDesc.Length - 1
                End If
                shortDesc = shortDesc.Substring(0, indx) & (shortDesc & " ").Substring(endndx + 1)
                indx = shortDesc.IndexOf("Procedure(")
            Loop
        End If
        shortDesc = shortDesc.Trim

        ' Clears any run of leading semicolons left behind after removal, e.g. "; ; rest" becomes
        ' "rest".
        Do While shortDesc.StartsWith(";")
            shortDesc = (shortDesc & " ").Substring(1).Trim
        Loop

        explNotes = cur_visit.Student_Explanation.Trim & cur_visit.Notes.Trim
        medProcTxt = MedProcText(shortDesc, explNotes)

        ' With no explanation, notes, generated text or remaining description but at least one
        ' medication record, the first medication's Interventions supply the text. Brackets are
        ' removed and each "]" becomes "; ".
        If explNotes.Length = 0 AndAlso medProcTxt.Length = 0 AndAlso shortDesc.Length = 0 AndAlso
            meds_lst.Count > 0 Then
            'Not short descrip. Must be revision
            If Not meds_lst(0).Interventions.Length = 0 Then
                medProcTxt = meds_lst(0).Interventions
                medProcTxt = StrDeb(medProcTxt.Replace("[", "").Replace("]", "; "))
            End If
        End If

        ' Writes and sets the "Log" flag only when the rebuilt text differs. The comparison is
        ' case-insensitive under Option Compare Text, so a change of case alone is not logged.
        If cur_visit.ShortDescrip <> (shortDesc & "  " & medProcTxt.Trim).Trim Then
            cur_visit.ShortDescrip = (shortDesc & "  " & medProcTxt.Trim).Trim
            Me("Log") = True
        End If

    End Sub

    ''' <summary>
    ''' Looks through the student's backup file list for a file belonging to this visit and restores
    ''' it into the ByRef visit and lists. It returns True when a restore succeeds, and then
    ''' ChangedElements receives whatever Restore left in backfld.
    ''' </summary>
    Private Function Check4BackupRec(ByRef cur_visit As Visit_Log,
                                          ByRef meds_lst As Visit_Meds,
                                          ByRef procs_lst As Visit_Procs,
                                          ByRef spcls_lst As Visit_Spcls,
                                         ByRef impass_lst As Visit_ImpAsses) As Boolean

        Dim backfld As String = ""
        Dim retVal As Boolean = False
        Dim lst() As String = backupRec.GetFileList(cur_stud.Student_Key)

        For ndx As Integer = 0 To lst.Length - 1

            backfld = lst(ndx)
            ' The visit number is matched between "-" and "_VL_". For visit 42, a name containing
            ' "-42_VL_" matches, while "-142_VL_" and "-4_VL_" do not.
            If backfld.Contains("-" & cur_visit.Visit_No.ToString & "_VL_") Then
                If uiTrace Then Logit.LogMulti("VisitDtl.Check4BackupRec: Merging data from " & backfld)
                If backupRec.Restore(lst(ndx),
                                     cur_visit,
                                     meds_lst,
                                     procs_lst,
                                     spcls_lst,
                                     impass_lst,
                                     backfld) Then
                    ChangedElements = backfld
                    Me("Log") = True
                    retVal = True
                    ' Stops after the first successful restore. A match whose Restore returns
                    ' False lets the loop go on to later files.
                    Exit For
                End If
            End If
        Next ndx

        Return retVal

    End Function

    Private Sub Chk_Alarms()

        ' Alarms are set for every visitor type except 2.
        If Not vstr_typ = 2 Then
            Set_Alarms(vstr_key)
        End If
    End Sub
    ''' <summary>
    ''' Returns False and shows a message at the first problem found, switching tabs and focusing
    ''' the field involved. Times are compared as plain numbers and must lie in 1–2400. It also
    ''' stamps Student_Key and Visit_No onto each med and procedure record it passes, so records are
    ''' changed even when validation fails.
    ''' </summary>
    Private Function Chk4ValidData(ByRef vst As Visit_Log) As Boolean
        'Make sure Time in and out entered and are valid
        If visit_key <= 0 OrElse vst.Time_In >= 1 OrElse vst.Time_Out >= 1 Then

            If vst.Time_In < 1 OrElse vst.Time_In > 2400 Then
                Dim msg As String = "Please enter a start time for this visit."
                If Not CType(tab_VisDtl.SelectedItem, TabItem).Name = "tab_VisDtl_General" Then
                    tab_VisDtl.SelectedItem = tab_VisDtl_General
                End If
                ShowMsg(msg, "Visit Info Missing")
                txt_AdmitTimes_0.Focus()
                Return False
            End If

            If vst.Time_Out < 1 OrElse vst.Time_Out > 2400 Then
                Dim msg As String = "Please enter an end time for this visit."
                If Not CType(tab_VisDtl.SelectedItem, TabItem).Name = "tab_VisDtl_General" Then
                    tab_VisDtl.SelectedItem = tab_VisDtl_General
                End If
                ShowMsg(msg, "Visit Info Missing")
                txt_AdmitTimes_1.Focus()
                Return False
            End If

            ' Equal start and end times pass; only a start after the end is rejected.
            If vst.Time_In > vst.Time_Out Then
                Dim msg As String = "The start time of this visit must be before or the same as the end time of the visit." & CRLF &
                     "Please change one of these times to be consistent."
                If Not CType(tab_VisDtl.SelectedItem, TabItem).Name = "tab_VisDtl_General" Then
                    tab_VisDtl.SelectedItem = tab_VisDtl_General
                End If
                ShowMsg(msg, "Visit Info Inconsistent")
                txt_AdmitTimes_0.Focus()
                Return False
            End If
            Dim temprec As Visit_Med
            Dim visitnum As Short = vst.Visit_No
            Dim revnum As Short = vst.Revision_No
            Dim indx As Integer
            For indx = 0 To meds_lst.Count - 1
                temprec = meds_lst(indx)
                temprec.Student_Key = cur_visit.Student_Key
                temprec.Visit_No = visitnum
                ' Only records of the visit's own revision with a positive Med_Key are checked.
                ' Records from other revisions are stamped but not validated.
                If temprec.Revision_No = revnum Then
                    If temprec.Med_Key > 0 Then
                        ' Example: a visit from 900 to 1000 rejects a Med_Time of 1030. Two cases
                        ' are let through: a Med_Time of 0 on a revision (visit_revno > 0), and a
                        ' Med_Time of 0 whose interventions begin "Missed Med:". StartsWith here
                        ' is case-sensitive.
                        If vst.Time_In > temprec.Med_Time OrElse
                           vst.Time_Out < temprec.Med_Time Then
                            If Not (temprec.Med_Time = 0 AndAlso visit_revno > 0) Then
                                If Not (temprec.Med_Time = 0 AndAlso temprec.Interventions.StartsWith("Missed Med:")) Then
                                    Dim msg As String = "The time given for a medication is not within the times specified for this visit." & CRLF &
                                            "Please change the time given to be consistent."
                                    If Not CType(tab_VisDtl.SelectedItem, TabItem).Name = "tab_VisDtl_Meds" Then
                                        tab_VisDtl.SelectedItem = tab_VisDtl_Meds
                                    End If
                                    ShowMsg(msg, "Visit Info Inconsistent")
                                    txt_AdminTime.Focus()
                                    Return False
                                End If
                            End If
                        End If
                    End If
                End If
            Next indx
            Dim tempproc As Visit_Proc
            For indx = 0 To procs_lst.Count - 1
                tempproc = procs_lst(indx)
                tempproc.Student_Key = cur_visit.Student_Key
                tempproc.Visit_No = visitnum
                If tempproc.Revision_No = revnum Then
                    If tempproc.Proc_No > 0 Then
                        ' On a revision, a procedure start time of 0 is accepted as unset.
                        ' Otherwise it must be in 1–2400.
                        If Not (tempproc.Proc_Start = 0 AndAlso visit_revno > 0) Then
                            If tempproc.Proc_Start < 1 OrElse tempproc.Proc_Start > 2400 Then
                                Dim msg As String = "Please enter a start time for this procedure."
                                If Not CType(tab_VisDtl.SelectedItem, TabItem).Name = "tab_VisDtl_General" Then
                                    tab_VisDtl.SelectedItem = tab_VisDtl_General
                                End If
                                ShowMsg(msg, "Visit Info Missing")
                                txt_ProcStart.Focus()
                                Return False
                            End If
                        End If

                        If Not (tempproc.Proc_End = 0 AndAlso visit_revno > 0) Then
                            If tempproc.Proc_End < 1 OrElse tempproc.Proc_End > 2400 Then
                                Dim msg As String = "Please enter an end time for this procedure."
                                If Not CType(tab_VisDtl.SelectedItem, TabItem).Name = "tab_VisDtl_General" Then
                                    tab_VisDtl.SelectedItem = tab_VisDtl_General
                                End If
                                ShowMsg(msg, "Visit Info Missing")
                                txt_ProcEnd.Focus()
                                Return False
                            End If
                        End If

                        ' On a revision where both procedure times are 0, the ordering and
                        ' within-visit checks are skipped entirely.
                        If Not (visit_revno > 0 AndAlso tempproc.Proc_Start = 0 AndAlso tempproc.Proc_End = 0) Then
                            If tempproc.Proc_Start > tempproc.Proc_End Then
                                Dim msg As String = "The start time of a procedure must be before or the same as the end time of the procedure." & CRLF &
                                     "Please change one of these times to be consistent."
                                If Not CType(tab_VisDtl.SelectedItem, TabItem).Name = "tab_VisDtl_General" Then
                                    tab_VisDtl.SelectedItem = tab_VisDtl_General
                                End If
                                ShowMsg(msg, "Visit Info Inconsistent")
                                txt_ProcStart.Focus()
                                Return False
                            End If

                            ' The start and the end must each fall inside the visit's
                            ' Time_In..Time_Out, inclusive at both ends.
                            If vst.Time_In > tempproc.Proc_Start OrElse
                                vst.Time_Out < tempproc.Proc_Start Then
                                Dim msg As String = "The start time given for a procedure is not within the times specified for this visit." & CRLF &
                                        "Please change the start time given to be consistent."
                                If Not CType(tab_VisDtl.SelectedItem, TabItem).Name = "tab_VisDtl_Meds" Then
                                    tab_VisDtl.SelectedItem = tab_VisDtl_Meds
                                End If
                                ShowMsg(msg, "Visit Info Inconsistent")
                                txt_ProcStart.Focus()
                                Return False
                            End If

                            If vst.Time_In > tempproc.Proc_End OrElse
                                vst.Time_Out < tempproc.Proc_End Then
                                Dim msg As String = "The end time given for a procedure is not within the times specified for this visit." & CRLF &
                                        "Please change the end time given to be consistent."
                                If Not CType(tab_VisDtl.SelectedItem, TabItem).Name = "tab_VisDtl_Meds" Then
                                    tab_VisDtl.SelectedItem = tab_VisDtl_Meds
                                End If
                                ShowMsg(msg, "Visit Info Inconsistent")
                                txt_ProcEnd.Focus()
                                Return False
                            End If
                        End If
                    End If
                End If
            Next indx
        End If

        Return True
    End Function

    ''' <summary>
    ''' Overload that loads the form with isStarting = False.
    ''' </summary>
    Private Sub Fill_Form()

        Fill_Form(False)

    End Sub

    ''' <summary>
    ''' Copies cur_visit and the current med, procedure and specials records into the controls.
    ''' is_editable and progctrl are saved here and put back in Finally, so a failure or a nested
    ''' call cannot leave them changed. Errors are only logged when uiTrace is on, so a failure can
    ''' leave the form partly filled.
    ''' </summary>
    Private Sub Fill_Form(ByVal isStarting As Boolean)
        Dim tmp_str As String
        Dim teacher_index As Integer

        Dim hold_is_editable As Boolean = is_editable
        Dim keepProg2 As Boolean = progctrl

        Try
            inProc.ProgStart()
            ' progctrl stays True for the whole load; the caller's earlier value is restored in
            ' Finally.
            progctrl = True

            With cur_visit
                cbo_Teacher.set_cbo_Value(.SentFrom, True)

                If uiTrace Then Logit.LogMulti("VisitDtl.Fill_Form: Teacher set as item # " & teacher_index.ToString)

                If Me.txt_VisitDate.Visibility = Visibility.Visible Then
                    txt_VisitDate.Text = .Visit_Date.ToString("M/dd/yy")
                Else
                    cbo_VisitDate.set_cbo_Value(Get_Visit_Date(cur_visit).ToString("M/dd/yy"))
                End If

                ' Temperatures below 85.0 show as blank. Others use one decimal, e.g. 98.6 shows
                ' "98.6" and 99 shows "99.0".
                If .Temperature < 85.0 Then
                    tmp_str = ""
                Else
                    tmp_str = .Temperature.ToString("#00.0")
                End If
                txt_Temperature_0.Text = tmp_str

                cbo_VisitType.set_cbo_Value(.Visit_Type, False, "", True)
                cbo_Contacted.set_cbo_Value(.Contacted, False, "", True)
                txt_AdmitTimes_0.Text = FmtTime(.Time_In)
                txt_AdmitTimes_1.Text = FmtTime(.Time_Out)
                'This Or something else is screwing up visit directions. Retyping forces it to take. may want to try making selection and setting selection.
                txt_ShortDescrip.Text = .ShortDescrip & " "
                teacher_index = cbo_NurseInitials.Get_cbo_index(.Admitted_By.ToUpper, False, "", False)
                ' The found item is selected directly only if its text starts with the initials
                ' followed by a space. For initials "ab", that means an item beginning "AB ".
                ' Otherwise set_cbo_Value is left to match.
                If cbo_NurseInitials.Get_cbo_Text(teacher_index).ToUpper.StartsWith(.Admitted_By.ToUpper & " ") Then
                    cbo_NurseInitials.SelectedIndex = teacher_index
                Else
                    cbo_NurseInitials.set_cbo_Value(.Admitted_By.ToUpper, False, "", True)
                End If

                ' is_editable is forced True while the student's explanation is split into the
                ' complaints list and text box, then set back right after.
                is_editable = True

                'Fill complaints after reason dropdown fll 
                Split_Combined_TextLV(.Student_Explanation,
                            Me.lv_Complaints_1, Me.txt_Explained_1)

                is_editable = hold_is_editable

                'This code added to handle Admitted from field which do not show in the cbo ... allows this to be activated.
                teacher_index = cbo_ReleaseTo.Get_cbo_index(.ReleaseTo)
                cbo_ReleaseTo.set_cbo_Value(.ReleaseTo, teacher_index)
                ' An unmatched release-to value on a visit with visit_key below 1 defaults to the
                ' first list item. This only happens when the form is editable and the list has
                ' items.
                If teacher_index = -1 AndAlso
                    is_editable AndAlso
                    cbo_ReleaseTo.Items.Count > 0 AndAlso
                    Me.visit_key < 1 Then
                    cbo_ReleaseTo.SelectedIndex = 0
                End If
                lv_SelectItems(Me.disp_SL_VisitResult, .VisitResult)
                Me.disp_SL_VisitResult.SortBySelected()

                lv_Sort(Me.lv_VisitRes, "Put_Checks2Top")
                txt_ShortDescrip.Text = .ShortDescrip
            End With

            'Set up following code from Home.vb - Cur_Visit_Changed()
            teacher_index = Set_Aux_Data()

            ' Set_Aux_Data's return value picks which opt_Type radio button to check.
            Dim rbutt As RadioButton = CntrlHelpers.GetControl(Me.opt_Type_0, teacher_index)
            ' A WPF RadioButton raises Checked only when its state changes. Clearing it first
            ' makes the handler run even if this button was already checked.
            rbutt.IsChecked = False
            rbutt.IsChecked = True 'This will execute the Code which empties list box items

            SafeNativeMethods.Do_Events()

            ' On_Going maps onto the three-state checkbox: 0 is unchecked, 1 is checked, and 2 is
            ' indeterminate (Nothing). Any other value leaves the checkbox as it was.
            Select Case cur_visit.On_Going
                Case 0
                    Me.chk_OnGoing.IsChecked = False
                Case 1
                    Me.chk_OnGoing.IsChecked = True
                Case 2
                    Me.chk_OnGoing.IsChecked = Nothing
            End Select

            Split_Combined_TextLV(cur_visit.Notes,
                            Me.lv_Complaints_0, Me.txt_Explained_0)
            ' A pain level outside the dropdown's item range clears the selection (-1) instead of
            ' throwing.
            If cur_visit.Pain_Level_In > -1 AndAlso cur_visit.Pain_Level_In < Me.cbo_PainLevel_0.Items.Count Then
                Me.cbo_PainLevel_0.SelectedIndex = cur_visit.Pain_Level_In
            Else
                Me.cbo_PainLevel_0.SelectedIndex = -1
            End If
            If cur_visit.Pain_Level_Out > -1 AndAlso cur_visit.Pain_Level_Out < Me.cbo_PainLevel_1.Items.Count Then
                Me.cbo_PainLevel_1.SelectedIndex = cur_visit.Pain_Level_Out
            Else
                Me.cbo_PainLevel_1.SelectedIndex = -1
            End If

            ' The first specials record's type decides the assessment tab. With no specials, the
            ' first procedure's number is used instead: 10, 11 and 6 each select a tab, and
            ' anything else falls back to the general assessments tab.
            If spcls_lst.Count > 0 Then
                Select Case spcls_lst(0).Visit_Type
                    Case "Diabetes"
                        Me.tab_Assessments.SelectedItem = Me.tabPg_Gluco
                        AssessmentTabSelect("tabPg_Gluco")

                    Case "Asthma"
                        Me.tab_Assessments.SelectedItem = Me.tabPg_Flow
                        AssessmentTabSelect("tabPg_Flow")
                    Case "Blood Pressure"
                        Me.tab_Assessments.SelectedItem = Me.tabPg_Vitals
                        AssessmentTabSelect("tabPg_Vitals")
                    Case "Pulse Ox"
                        Me.tab_Assessments.SelectedItem = Me.tabPg_PO
                        AssessmentTabSelect("tabPg_PO")
                    Case Else
                        AssessmentTabSelect("tab_Assessments")
                End Select
            Else
                Dim hasDone As Boolean = False
                If procs_lst.Count > 0 Then
                    If procs_lst(0).Proc_No = 10 Then
                        Me.tab_Assessments.SelectedItem = Me.tabPg_Gluco
                        AssessmentTabSelect("tabPg_Gluco")
                        hasDone = True
                    ElseIf procs_lst(0).Proc_No = 11 Then
                        Me.tab_Assessments.SelectedItem = Me.tabPg_Vitals
                        AssessmentTabSelect("tabPg_Vitals")
                        hasDone = True
                    ElseIf procs_lst(0).Proc_No = 6 Then
                        Me.tab_Assessments.SelectedItem = Me.tabPg_PO
                        AssessmentTabSelect("tabPg_PO")
                        hasDone = True
                    End If
                End If
                If Not hasDone Then AssessmentTabSelect("tab_Assessments")
            End If

            'Get Med Record for current med number
            Dim temp_rec As Visit_Med
            ' Get_CurrentMed(False) supplies the medication record whose code and interventions
            ' are shown. The same record then drives Set_MedsAdmined.
            temp_rec = Get_CurrentMed(False)

            With temp_rec
                cbo_MedCode.set_cbo_Value(.Spec_Code, True, "", False)
                Split_Combined_TextLV(.Interventions, Me.lv_Interventions, Me.txt_Interventions)
            End With
            setNoticeText()

            SafeNativeMethods.Do_Events()
            ' Row 3 of the meds grid is collapsed to zero height, and both assessment buttons are
            ' hidden each time the form fills.
            grd_Meds.RowDefinitions.Item(3).Height = New GridLength(0, GridUnitType.Star)
            Me.cmd_Med_Ass.Visibility = Visibility.Collapsed
            Me.cmd_Proc_Ass.Visibility = Visibility.Collapsed

            Set_MedsAdmined(temp_rec)

            Get_NumMedRecs()

            'New code re clearing weird tabs
            Dim CurProcRec As Visit_Proc = Get_CurrentProc(False)

            Set_ProcsAdmined(CurProcRec)
            Set_ProcMeds(CurProcRec, True)

            ' Under Option Compare Text, "y" and "n" match too. Any other Assisted value clears
            ' the dropdown.
            Select Case CurProcRec.Assisted
                Case "Y"
                    Me.cbo_ProcAssisted.SelectedIndex = 1
                Case "N"
                    Me.cbo_ProcAssisted.SelectedIndex = 2
                Case Else
                    Me.cbo_ProcAssisted.SelectedIndex = -1
            End Select


            Fill_IHPsList()

            ' Every list view is re-sorted after filling so checked items appear at the top.
            lv_Sort(Me.lv_Complaints_1, "Put_Checks2Top")
            lv_Sort(Me.lv_Complaints_0, "Put_Checks2Top")
            lv_Sort(Me.lv_Interventions, "Put_Checks2Top")
            lv_Sort(Me.lv_Medication, "Put_Checks2Top")
            lv_Sort(Me.lv_Procedure, "Put_Checks2Top")

            Set_TabTextWt_VD()
            Set_TabTextWt_VDAssessments()

        Catch e As Exception

            If uiTrace Then Logit.LogMulti("VisitDtl.FillForm: Error - " & e.Message)

        Finally

            ' is_editable is restored before cmd_Cancel is enabled from it, so Cancel follows the
            ' caller's editable state and not the temporary True set during the load.
            is_editable = hold_is_editable

            inProc.ProgStop()
            Me.cmd_Cancel.IsEnabled = is_editable
            progctrl = keepProg2

        End Try

    End Sub

#End Region 'Other Subs and Functions

End Class
