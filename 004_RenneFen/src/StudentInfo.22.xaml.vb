' Code-behind helpers for the StudentInfo window: a grade-filtered teacher combo, the
' DOB/age/grade label, the student combo, a documents tab built on first use, and the save of the
' current student record. Saving checks and cleans the record's lists, checks for conflicts with
' newer database rows, writes the record, then repositions the renamed student in the sorted lists
' and tells other open windows. Shared state includes cur_stud, studlst_All/studlst_cur,
' Teacherlst_All and the prog_ctrl flag; each inProc.ProgStart is matched by a ProgStop in a
' Finally. Update_cboStudents and Update_Student_Rec can call each other, and the static savingKey
' stops the nested save from running twice. Option Compare Text makes the = string tests here
' ignore case.
Option Compare Text
Imports System.Windows
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports DorvaLor.Share_Rpts
Imports NAV4_DBAcc.SharedFns

Partial Public Class StudentInfo
    Inherits Window



    ''' <summary>
    ''' Rebuilds one of two teacher combos for grade i. Index 0 binds a Teachers collection headed
    ''' by an "(All)" entry. Any other index fills cbo_Teacher_1's Items with TxtNum pairs headed by
    ''' a blank entry. Both placeholders use key -1.
    ''' </summary>
    Private Sub Upd_Teacher_lb(ByVal index As Int32, ByVal i As Int16)
        Dim tchr_name As String = ""
        Dim k As Int32
        Dim w As Int32
        Dim nt As New Teacher
        Dim cbo As ComboBox = Nothing
        Dim prev_ctrl As Boolean

        Try
            inProc.ProgStart()

            If index = 0 Then
                cbo = cbo_Teacher_0
                If Not cbo.SelectedItem Is Nothing Then
                    ' The chosen teacher is captured only in this branch, so only combo 0 gets its
                    ' selection restored after the rebuild.
                    tchr_name = cbo.Get_cbo_SelectedText()
                End If
                cbo.BeginInit()
                Tchrlst_cur = New Teachers
                ' The placeholder's key of -1 keeps it apart from the real teacher keys carried by
                ' the other entries.
                nt.Teacher_Key = -1
                nt.Last_Name = "(All)"
                w = 1 ' we are going to have a teacher (All)
                Tchrlst_cur.Add(nt)
                For k = w To Teacherlst_All.Count() - 1
                    With Teacherlst_All(k)
                        ' For example, i = 3 keeps a teacher whose Grade or Grade_too is 3, while
                        ' i = 20 keeps every teacher. Teachers with a blank FullName are always
                        ' left out.
                        If i < CShort(-3) OrElse i > CShort(12) OrElse .Grade = i OrElse .Grade_too = i Then ' show teacher? (<-3 or >12 is signal to show all teachers)
                            If .FullName.Trim.Length > 0 Then
                                Tchrlst_cur.Add(Teacherlst_All(k))
                            End If
                        End If
                    End With
                Next
                ' A count under 2 means only the placeholder survived. For example, if no teacher
                ' has grade 5, every named teacher is appended so the combo is never empty.
                If Tchrlst_cur.Count < 2 AndAlso Teacherlst_All.Count() > 0 Then ' this shouldn't be!  We have no teachers!
                    For k = 0 To Teacherlst_All.Count - 1
                        If Teacherlst_All(k).FullName.Trim.Length > 0 Then
                            Tchrlst_cur.Add(Teacherlst_All(k))
                        End If
                    Next
                End If
                ' Clearing ItemsSource first makes WPF re-read Tchrlst_cur even when the same
                ' collection object is assigned again.
                cbo.ItemsSource = Nothing
                cbo.ItemsSource = Tchrlst_cur
                cbo.EndInit()
            Else
                Dim lst As New List(Of TxtNum)
                cbo = cbo_Teacher_1
                cbo.BeginInit()
                cbo.Items.Clear()
                lst.Add(New TxtNum("", -1))
                ' w is never assigned in this branch, so it is 0 and the scan starts at the first
                ' teacher.
                For k = w To Teacherlst_All.Count() - 1
                    With Teacherlst_All(k)
                        If i < CShort(-3) OrElse i > CShort(12) OrElse .Grade = i OrElse .Grade_too = i Then ' show teacher? (<-3 or >12 is signal to show all teachers)
                            If .FullName.Trim.Length > 0 Then
                                lst.Add(New TxtNum(.FullName, .Teacher_Key))
                            End If
                        End If
                    End With
                Next
                If lst.Count < 2 AndAlso Teacherlst_All.Count() > 0 Then ' this shouldn't be!  We have no teachers!
                    For k = 0 To Teacherlst_All.Count() - 1
                        With Teacherlst_All(k)
                            If Teacherlst_All(k).FullName.Trim.Length > 0 Then
                                lst.Add(New TxtNum(.FullName, .Teacher_Key))
                            End If
                        End With
                    Next
                End If
                ' The collected pairs are copied into the combo only after filtering and the
                ' fallback, inside the BeginInit/EndInit bracket.
                For k = 0 To lst.Count - 1
                    CntrlHelpers.Add_cbo_Item(cbo, lst(k).Text, lst(k).Number)
                Next
                cbo.EndInit()
            End If
        Catch ex As Exception
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235508, "Error updating teachers list.", ex, "No remedy is available.", "StudentInfo:Upd_Teacher_lb")
        End Try
        ' prog_ctrl is held True while the selection is set in code, and then restored to its
        ' prior value rather than forced to False.
        prev_ctrl = prog_ctrl
        Try
            prog_ctrl = True
            ' A teacher who is no longer in the filtered list makes set_cbo_Value fail, and that
            ' failure is swallowed by the empty Catch.
            If tchr_name.Trim.Length > 0 Then
                cbo.set_cbo_Value(tchr_name)
            End If
        Catch ex As Exception
            ' do nothing
        Finally
            ' ProgStop sits in this Finally, so it pairs with the ProgStart of the first Try even
            ' when that Try failed.
            inProc.ProgStop()
            prog_ctrl = prev_ctrl
        End Try

    End Sub

    ''' <summary>
    ''' Shows DOB, age and grade for cur_stud in one label and copies its Student_ID into the lookup
    ''' box. Errors are only logged, and only when uiTrace is on.
    ''' </summary>
    Private Sub Update_Age_Text()
        Try
            Dim AgeTxt As String
            With cur_stud
                ' A birth date before 1/3/1900 counts as no date, so the label shows the generic
                ' caption instead of numbers.
                If .Date_of_Birth < #1/3/1900# Then
                    AgeTxt = "DOB/Age/Grade/School"
                Else : AgeTxt = "DOB: " & .Date_of_Birth.ToString("M/dd/yy") & "     " & fmtAge(.Date_of_Birth).Trim _
                                & "     Grade: " & Convert_Grade(.Grade)
                    ' The school number is appended only when more than one school is configured.
                    If numSchools > 1 Then
                        AgeTxt = AgeTxt & "     School: " & .School_No.ToString
                    End If
                End If
                Me.lbl_DobAgeGrd.Content = AgeTxt
                Me.txt_StudID_LU.Text = .Student_ID
            End With
        Catch ex As Exception
            If uiTrace Then Logit.LogMulti("StudentInfo.Update_Age_Text: Error - " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Saves any pending edits, then rebinds the student combo to studlst_cur, rebuilds the search
    ''' index and tries to reselect the student who was showing.
    ''' </summary>
    Private Sub Update_cboStudents()
        Dim i As Int32
        Dim nm As String

        nm = Me.cbo_Students.Get_cbo_SelectedText
        ' The index is looked up before the save, because the save can reorder studlst_cur.
        i = studlst_cur.Find_Index(nm)
        If uiTrace Then Logit.LogMulti("StudentInfo.Update_cboStudents: calling Update_Student_Rec function")
        ' When this runs from inside Update_Student_Rec, the nested save sees the same savingKey
        ' and returns True at once.
        If cur_stud.Modified("Any") Then
            If Not Update_Student_Rec(cur_stud) Then
                ' If the save fails, a system sound plays and the combo is left unbound and
                ' unchanged.
                My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Hand) : Exit Sub
            End If
        End If
        cbo_Students.ItemsSource = Nothing
        cbo_Students.ItemsSource = studlst_cur
        studHdlr.BuildSearchIndex()
        If uiTrace Then Logit.LogNext("StudentInfo.Update_cboStudents: # students displayed = " & studlst_cur.Count().ToString)

        ' The selection is restored only when the earlier index was above 0. Do_Events then lets
        ' the selection change be processed.
        If i > 0 Then
            Me.cbo_Students.SelectedIndex = i : SafeNativeMethods.Do_Events()
        End If
    End Sub

    ''' <summary>
    ''' Builds the documents tab on first use and then hands it the current student whenever that
    ''' student changes.
    ''' </summary>
    Private Sub Update_DocsTab()
        Dim uc_d As uc_Docs

        ' Tab content that is still a plain string means the uc_Docs control has not been created
        ' yet.
        If Me.tab_SI_Documents.Content.GetType.ToString = "System.String" Then

            uc_d = New uc_Docs

            Me.tab_SI_Documents.Content = uc_d

            ' The control becomes read-only when the user's access to tSI_Documents is below
            ' WRITE.
            uc_d.NoChanges = (UserAccess.GetAccess("tSI_Documents") < NA3_Util.UserAccess_Type.WRITE)

        Else

            uc_d = DirectCast(Me.tab_SI_Documents.Content, uc_Docs)

        End If

        With uc_d
            ' The student is pushed only when the key differs from the one the control already
            ' holds, or when the key is -1, so switching back to this tab does not reload the same
            ' student.
            If .Student_Key <> cur_stud.Student_Key OrElse cur_stud.Student_Key = -1 Then
                .Student_Key = cur_stud.Student_Key
                .School_No = cur_stud.School_No
                .Document_Type = "External Docus"
                .displayArea = Me.DisplayInfo
                .docs2BDeleted = docs2BDeleted
                .Student_Rec = cur_stud
                .ParentForm = Me
                ' Remote_Cmd is assigned after the key, school, record and other settings, so the
                ' refresh command is given once the control holds this student's data.
                .Remote_Cmd = "Refresh"
            End If
        End With
    End Sub

    ''' <summary>
    ''' Overload for callers that do not need to know whether the form should stay on the record.
    ''' The flag is set and then dropped.
    ''' </summary>
    Private Function Update_Student_Rec(ByRef stdnt As Student) As Boolean
        Dim keepRecOpen As Boolean = False
        Return Update_Student_Rec(stdnt, keepRecOpen)
    End Function

    ''' <summary>
    ''' Static savingKey holds the key of the student being saved; 0 (its first value) or -99 means no save
    ''' is running. A second call for the same student returns True and a call for another student
    ''' returns False, without touching the record. A Return inside the Try skips the reset after
    ''' the Try, so each early exit there resets savingKey itself.
    ''' </summary>
    Private Function Update_Student_Rec(ByRef stdnt As Student, ByRef keepRecOpen As Boolean) As Boolean
        Static savingKey As Int32
        Dim ret_bool As Boolean
        Dim i As Int32
        Dim k As Int32
        Dim v As Int32
        Dim stdnt_key As Int32
        Dim stdnt_nm As String
        Dim si_itm As StudItem
        Dim seenTypes As Collections.Generic.List(Of String)

        ' Cleared first, so it is True only on the validation and conflict exits below that ask
        ' the caller to stay on this record.
        keepRecOpen = False

        If uiTrace Then Logit.LogMulti("StudentInfo.Update_Student_Rec: Entering")
        ' A null student counts as nothing to save and is reported as success.
        If stdnt Is Nothing Then
            If uiTrace Then Logit.LogMulti("StudentInfo.Update_Student_Rec: Exiting due to no student record")
            Return True
        End If

        Try

            inProc.ProgStart()

            stdnt_key = stdnt.Student_Key

            If savingKey = stdnt_key Then
                If uiTrace Then Logit.LogMulti("StudentInfo.Update_Student_Rec: Exiting, prior process request for this student.")
                Return True ' already done
            End If

            If savingKey = -99 OrElse savingKey = 0 Then
                savingKey = stdnt_key
            Else
                If uiTrace Then Logit.LogMulti("StudentInfo.Update_Student_Rec: Exiting, prior process request for another student.")
                Return False
            End If

            ' A nameless record with a negative key is an untouched blank and counts as success. A
            ' nameless saved record fails.
            If stdnt.FullName.Length = 0 Then
                savingKey = -99
                If stdnt_key < 0 Then
                    If uiTrace Then Logit.LogMulti("StudentInfo.Update_Student_Rec: Exiting, blank record.")
                    Return True
                Else
                    If uiTrace Then Logit.LogMulti("StudentInfo.Update_Student_Rec: Exiting, no name.")
                    Return False
                End If
            End If
            ret_bool = False
            k = -1

            ' StudRecModified is checked rather than stdnt.Modified. When nothing is flagged, the
            ' function returns True without writing.
            If StudRecModified("Any") Then
                If uiTrace Then Logit.LogMulti("StudentInfo:Update_Student_Rec-Checking Meds")
                ' ChkMed and ChkProc are called with True. A False from either stops the save
                ' before anything is cleaned or written.
                If Not ChkMed(True) Then
                    SafeNativeMethods.Do_Events()
                    savingKey = -99
                    If uiTrace Then Logit.LogMulti("StudentInfo.Update_Student_Rec: Exiting due to invalid Med.")
                    keepRecOpen = True
                    Return False ' we have to revert to prior menu item and do it again
                End If
                If Not ChkProc(True) Then
                    SafeNativeMethods.Do_Events()
                    savingKey = -99
                    If uiTrace Then Logit.LogMulti("StudentInfo.Update_Student_Rec: Exiting due to invalid Proc.")
                    keepRecOpen = True
                    Return False ' we have to revert to prior menu item and do it again
                End If
                ' These flags are read before the save, and later decide whether the lists are
                ' repositioned and whether the ControlPanel and DaysMedsProcs windows are told.
                Dim medsChgd As Boolean = StudRecModified("Medz")
                Dim procsChgd As Boolean = StudRecModified("Procs")
                Dim studChgd As Boolean = StudRecModified("Student")
                With stdnt
                    ' The list is walked backwards, so the last contact of each type survives. For
                    ' example, [Home A, Work B, HOME C] keeps HOME C and Work B and removes Home
                    ' A, because the types are compared after ToUpper. Contacts without
                    ' ContactData are removed too.
                    If .Modified("Contax") Then
                        seenTypes = New List(Of String)
                        For i = .Contax.Count - 1 To 0 Step -1
                            With .Contax(i)
                                If .ContactData Is Nothing OrElse seenTypes.Contains(.Contact_Type.ToUpper) Then
                                    stdnt.Contax.RemoveAt(i)
                                Else
                                    seenTypes.Add(.Contact_Type.ToUpper)
                                    ' The contact row's key is aligned with the key of its
                                    ' ContactData.
                                    If .Contact_Key <> .ContactData.Contact_Key Then
                                        .Contact_Key = .ContactData.Contact_Key
                                    End If
                                    ' A missing Source_Type defaults to "S".
                                    If String.IsNullOrEmpty(.Source_Type) Then
                                        .Source_Type = "S"
                                    End If
                                End If
                            End With
                        Next
                    End If
                End With
                ' The meds and procedures are validated on cur_stud, not on the stdnt argument.
                ValidateMeds(cur_stud.Medz)
                ValidateProcs(cur_stud.Procs)
                With stdnt
                    ' An alert survives only with a positive Student_Key and Alert_No and
                    ' non-blank type and allergy text. A kept alert's notes get its key and number
                    ' so they match their parent.
                    If .Modified("Alertz") Then
                        Dim aG As AlertGeneral
                        For i = .Alertz2.Count - 1 To 0 Step -1
                            aG = .Alertz2(i)
                            If aG.Student_Key > 0 AndAlso aG.Alert_No > 0 _
                                    AndAlso aG.Alert_Type.Trim.Length > 0 AndAlso aG.AlertAllergy.Trim.Length > 0 Then
                                For v = aG.Notes.Count - 1 To 0 Step -1
                                    ' Blank notes are dropped only if they were entered today.
                                    ' Older blank notes are kept.
                                    If aG.Notes(v).Notes.Trim.Length = 0 AndAlso aG.Notes(v).DateOfEntry = Date.Today Then
                                        aG.Notes.RemoveAt(v)
                                    Else
                                        aG.Notes(v).Student_Key = aG.Student_Key
                                        aG.Notes(v).Alert_No = aG.Alert_No
                                        If aG.Notes(v).Seq_No < 1 Then
                                            ' For example, a new note with Seq_No 0 gets one more
                                            ' than the value GetHighestSeq_No returns, such as 3
                                            ' when that value is 2.
                                            aG.Notes(v).Seq_No = aG.Notes.GetHighestSeq_No + CShort(1)
                                        End If
                                    End If
                                Next
                            Else
                                .Alertz2.RemoveAt(i)
                            End If
                        Next
                    End If
                End With
                ' Get_Records counts rows for this student that changed after the list's
                ' FetchTime. Any such row shows the conflict, clears that flag, keeps the record
                ' open and aborts the save before anything is written.
                If stdnt.Modified("ALERTZ") Then
                    TblsUpdated.Clear()
                    If 0 < TblsUpdated.Get_Records(stdnt.Student_Key, "AlertGeneral", stdnt.Alertz2.FetchTime) Then
                        ShowConflict(TblsUpdated, stdnt, "StudentInfo.Update_Student_Rec")
                        savingKey = -99
                        keepRecOpen = True
                        stdnt.Modified("ALERTZ") = False
                        Return False
                    End If
                End If
                ' concurrency testing
                With stdnt
                    ' Immunizations and screenings get the same conflict check as alerts, each
                    ' against its own FetchTime.
                    If .Modified("IMMUNZ") Then
                        TblsUpdated.Clear()
                        If 0 < TblsUpdated.Get_Records(stdnt.Student_Key, "Immunizations", .Immunz.FetchTime) Then
                            ShowConflict(TblsUpdated, stdnt, "StudentInfo.Update_Student_Rec")
                            savingKey = -99
                            keepRecOpen = True
                            stdnt.Modified("IMMUNZ") = False
                            Return False
                        End If
                    End If

                    If .Modified("MEDZ") Then
                    End If

                    If .Modified("PROCS") Then
                    End If

                    If .Modified("SCREENZ") Then
                        TblsUpdated.Clear()
                        If 0 < TblsUpdated.Get_Records(stdnt.Student_Key, "Screenings", .Screenz.FetchTime) Then
                            ShowConflict(TblsUpdated, stdnt, "StudentInfo.Update_Student_Rec")
                            savingKey = -99
                            keepRecOpen = True
                            stdnt.Modified("SCREENZ") = False
                            Return False
                        End If
                    End If

                    If .Modified("STUDENT") Then
                    End If
                End With
                ' Invalid immunization rows are removed backwards, so RemoveAt does not shift rows
                ' that are still to be checked.
                If stdnt.Modified("Immunz") Then
                    For i = cur_stud.Immunz.Count - 1 To 0 Step -1
                        If cur_stud.Immunz.RecordIsValid(cur_stud.Immunz(i)) = False Then
                            cur_stud.Immunz.RemoveAt(i)
                        End If
                    Next
                End If

                If stdnt.Modified("Screenz") Then
                    For i = 0 To cur_stud.Screenz.Count - 1
                        With cur_stud.Screenz(i)
                            ' A spinal screening with no value is stored as "N/A". The = test on
                            ' the type ignores case under Option Compare Text.
                            If .Screening_Type = "Spinal" AndAlso .Screening_Value.Trim.Length = 0 Then
                                .Screening_Value = "N/A"
                            End If
                        End With
                    Next
                End If

                ' New IHP rows with a blank name are removed only if they were changed today.
                For i = cur_stud.IHPz.Count - 1 To 0 Step -1
                    If cur_stud.IHPz(i).ChangeDate = Date.Today AndAlso cur_stud.IHPz(i).IsNew _
                        AndAlso cur_stud.IHPz(i).IHP_Name.Trim.Length = 0 Then
                        cur_stud.IHPz.RemoveAt(i)
                    End If
                Next

                ' StudentUpdate returns 0 on full success. A value of 1 or more leads to a new
                ' Student_ID and a second attempt.
                v = studHdlr.StudentUpdate(stdnt)

                If v >= 1 Then
                    If uiTrace Then Logit.LogMulti("StudentInfo.Update_Student_Rec: Creating required Student ID.")
                    ' The generated ID is "ID:" plus the current time as yyMMddhhmmss plus one
                    ' letter picked from the 52-letter string by GetRandomInt(52).
                    stdnt.Student_ID = "ID:" & Date.Now.ToString("yyMMddhhmmss") & "aAbBcCdDeEfFgGhHiIjJkKlLmMnNoOpPqQrRsStTuUvVwWxXyYzZ"(GenTools.GetRandomInt(52))
                    i = studHdlr.StudentUpdate(stdnt)
                    Me.txt_Student_ID.Opacity = 90
                    ' A code of 2 also empties the ID box and gives it focus.
                    If v = 2 Then
                        Me.txt_Student_ID.Text = ""
                        Me.txt_Student_ID.Focus()
                    End If
                    ' From here on, the result of the second attempt decides success.
                    v = i
                End If

                If v = 0 Then ' everything was updated
                    If uiTrace Then Logit.LogMulti("StudentInfo.Update_Student_Rec: Succeeded in updating the student record.")
                    ' After a full save, the "SI" backup copy for this student is deleted.
                    backupRec.Delete(cur_stud.Student_Key, "SI", "")
                    stdnt_key = stdnt.Student_Key
                    stdnt_nm = stdnt.FullName

                    If studChgd Then
                        k = studlst_All.Find_Index(stdnt_key)
                        ' A student missing from studlst_All is added through Add2StudList, and k
                        ' becomes the position that call returns.
                        If k = -1 Then
                            ' must add a name to the list
                            si_itm = New StudItem
                            With si_itm
                                .Student_Key = stdnt_key
                                .Student_Name = stdnt_nm
                                .Grade = stdnt.Grade
                                .Teacher_Key = stdnt.Teacher_Key
                            End With
                            k = Add2StudList(si_itm)
                            ret_bool = True
                        Else
                            ' String.Compare with False is case-sensitive, so a change only in
                            ' letter case also moves and renames the entry.
                            If String.Compare(studlst_All(k).Student_Name, stdnt.FullName, False) <> 0 Then
                                si_itm = studlst_All(k)
                                With si_itm
                                    If String.Compare(.Student_Name, stdnt.FullName, False) <> 0 Then
                                        ' We have gone to the effort of reordering our studlst_All list after the last student change
                                        ' but users are capable of editing one of the records so the list is out of order again.
                                        ' whether we delete this entry (and add that new) or just add it and delete the conflict
                                        ' we still have a problem because when the other one was added, we did a find each time 0->k
                                        ' and found this one first and that is why it was chosen as a conflict!  If there are
                                        ' multiple records that match, my logic always will put records where I want this one placed
                                        ' by adding it to the array wherever we find a match which is in the range (0<k-1>k+1..#records)
                                        For i = 0 To studlst_All.Count - 1
                                            ' The loop finds the first other entry whose name does
                                            ' not sort before the new name. For example, in
                                            ' [Adams, Baker, Cole, Diaz] with k = 3 renamed to
                                            ' "Brown", Cole at index 2 matches, the item is
                                            ' inserted there and the old copy is removed.
                                            If i <> k AndAlso -1 <> String.Compare(studlst_All(i).Student_Name, stdnt_nm, False) Then
                                                .Student_Name = stdnt_nm
                                                studlst_All.Insert(i, si_itm)
                                                ' An insert before k pushes the old copy to k + 1.
                                                ' An insert after k leaves it at k, and the moved
                                                ' item ends up at i - 1. For example, Adams at 0
                                                ' renamed "Carl" in [Adams, Baker, Cole] is inserted
                                                ' at 2 and then 0 is removed, giving k = 1.
                                                If i < k Then
                                                    studlst_All.RemoveAt(k + 1)
                                                    k = i
                                                Else
                                                    studlst_All.RemoveAt(k)
                                                    k = i - 1
                                                End If
                                                Me.cbo_Students.Items.Refresh()
                                                Exit For
                                            End If
                                        Next
                                        ' studlst_cur is repositioned the same way only when it is
                                        ' a non-empty subset of studlst_All. Otherwise it is
                                        ' treated as the same list.
                                        If studlst_cur.Count > 0 AndAlso studlst_cur.Count <> studlst_All.Count Then
                                            Dim cur_ix As Int32 = studlst_cur.Find_Index(stdnt_key)
                                            For i = 0 To studlst_cur.Count - 1
                                                If i <> cur_ix AndAlso -1 <> String.Compare(studlst_cur(i).Student_Name, stdnt_nm, False) Then
                                                    .Student_Name = stdnt_nm
                                                    studlst_cur.Insert(i, si_itm)
                                                    If i < cur_ix Then
                                                        studlst_cur.RemoveAt(cur_ix + 1)
                                                    Else
                                                        studlst_cur.RemoveAt(cur_ix)
                                                    End If
                                                    Me.cbo_Students.Items.Refresh()
                                                    Exit For
                                                End If
                                            Next
                                        End If
                                        ' If no later name was found, the entry stays where it is,
                                        ' and only its name is updated here.
                                        .Student_Name = stdnt_nm
                                        ' This nested call finds savingKey equal to this student
                                        ' and skips saving, so it only rebinds and reselects.
                                        Update_cboStudents()
                                        ret_bool = True
                                    End If
                                End With
                            End If
                        End If

                        ' The combo is reselected by the new name, because the student's index may
                        ' have moved.
                        If ret_bool Then
                            i = Me.cbo_Students.Get_cbo_index(stdnt_nm)
                            si_itm = Nothing
                            Me.cbo_Students.SelectedIndex = i
                        End If
                    End If

                    If k > -1 AndAlso studlst_All(k).Student_Key <> stdnt_key Then
                        ' this is likely to occur when we update the key is -99 and changing to the correct key
                        studlst_All(k).Student_Key = stdnt_key
                        If studlst_cur.Count > 0 Then
                            i = studlst_cur.Find_Index(stdnt_key)
                            If i <> -1 Then
                                studlst_cur(i).Student_Key = stdnt_key
                                Update_cboStudents()
                            End If
                        End If
                        i = Me.cbo_Students.SelectedIndex
                        ' The selected combo item is also given the new key, in case it is not the
                        ' same object as the list entry.
                        If i > -1 AndAlso DirectCast(Me.cbo_Students.Items(i), StudItem).Student_Key <> stdnt_key Then
                            DirectCast(Me.cbo_Students.Items(i), StudItem).Student_Key = stdnt_key
                        End If
                    End If
                    ' Other windows are told only when they are open. Get_Form_Index returns -1
                    ' when they are not.
                    If medsChgd OrElse procsChgd Then
                        If medsChgd Then
                            i = CntrlHelpers.Get_Form_Index("ControlPanel")
                            If i <> -1 Then
                                DirectCast(My.Application.Windows(i), ControlPanel)("Meds") = stdnt_key.ToString
                            End If
                        End If
                        i = CntrlHelpers.Get_Form_Index("DaysMedsProcs")
                        If i <> -1 Then
                            DirectCast(My.Application.Windows(i), DaysMedsProcs).Remote_Cmd = "ReLoad " & stdnt_key.ToString
                        End If
                    End If
                    ' Clearing every flag here makes a later call see nothing to save.
                    Me.StudRecModified("All") = False
                    ret_bool = True
                Else
                    If uiTrace Then Logit.LogMulti("StudentInfo.Update_Student_Rec: Failed to update the Student record.")
                    ret_bool = False
                End If
            Else
                If uiTrace Then Logit.LogMulti("StudentInfo.Update_Student_Rec: Nothing modified, so no update performed.")
                ret_bool = True
            End If
        Catch ex As Exception
            If uiTrace Then Logit.LogMulti("StudentInfo.Update_Student_Rec: Error - " & ex.Message)
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235501, "Error updating student record.", ex, "No remedy is available.", "StudentInfo:Update_Student_Rec")
            If rethrow Then Throw
        Finally
            inProc.ProgStop()
        End Try
        ' Early Returns inside the Try skip this line and reset savingKey themselves.
        savingKey = -99
        If uiTrace Then Logit.LogMulti("StudentInfo.Update_Student_Rec: Exiting with return code of " & ret_bool.ToString)
        Return ret_bool
    End Function

    ''' <summary>
    ''' Copies a student's new grade and teacher key into the matching entries of studlst_All and
    ''' studlst_cur. A list where Find_Index returns -1 is left unchanged, and errors are only
    ''' logged.
    ''' </summary>
    Private Sub Update_Student_Refs(ByVal ky As Int32, ByVal grd As Int16, ByVal tchr_ky As Int32)
        Try
            inProc.ProgStart()
            Dim k As Int32
            k = studlst_All.Find_Index(ky)
            If k > -1 Then
                With studlst_All(k)
                    .Grade = grd
                    .Teacher_Key = tchr_ky
                End With
            End If

            k = studlst_cur.Find_Index(ky)
            If k > -1 Then
                With studlst_cur(k)
                    .Grade = grd
                    .Teacher_Key = tchr_ky
                End With
            End If

        Catch ex As Exception
            If uiTrace Then Logit.LogMulti("StudentInfo.Update_Student_Refs: Error - " & ex.Message)
        Finally
            inProc.ProgStop()
        End Try
    End Sub

End Class
