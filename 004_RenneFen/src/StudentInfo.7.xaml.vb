Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.CntrlHelpers
Imports RenneFen.projstuf
Imports RenneFen.GenTools
Imports DorvaLor.Share_Rpts

Partial Public Class StudentInfo
    Inherits Window





    Private Sub cbo_Students_SelectionChanged(sender As Object, e As Controls.SelectionChangedEventArgs) Handles cbo_Students.SelectionChanged

        ' Both statics persist across calls. inMethod makes nested SelectionChanged events return
        ' at once, so the SelectedIndex resets made below never start a second load. myIdxPos is
        ' the index of the student currently on display.
        Static myIdxPos As Integer
        Static inMethod As Boolean

        ' make sure we don't reenter the method.
        If inMethod Then Return

        Dim backupRestored As Boolean
        Dim Ret_Stat As Boolean
        Dim Err_Msg As String
        Dim loc As Integer = 0
        Try
            inMethod = True
            loc = 1
            If uiTrace Then
                Logit.LogMulti("StudentInfo.cbo_Students_SelectionChanged: Entering.")
            End If

            backupRestored = False
            e.Handled = True

            ' This is a single-pass block. Exit Do skips the title and tab refill but still runs
            ' the closing steps, including the backup deletion. Exit Try skips straight to
            ' Finally.
            Do
                If cbo_Students.Items.Count = 0 Then
                    ' there are no students to display or select - I don't think this should ever happen.
                    loc = 2
                    ' With an empty list, myIdxPos is -1 so the next pick always counts as a
                    ' change. Exit Sub during startup or shutdown still runs Finally.
                    myIdxPos = -1
                    cur_stud = New Student
                    If StartUp_Shutdown Then
                        Exit Sub
                    End If
                Else
                    loc = 3

                    inProc.ProgStart()

                    ' get the cbo item that was selected
                    Dim ddx As Integer = cbo_Students.SelectedIndex
                    If ddx = myIdxPos Then
                        ' the currently selected student was re-selected.
                        loc = 4
                        Exit Try
                    Else

                        ' The student that was selected is different from the last selected student
                        ' (or this is the first time a student was selected after the page was first loaded).

                        loc = 5

                        If uiTrace Then
                            Logit.LogMulti("StudentInfo.cbo_Students_SelectionChanged: Entering with " &
                                           "SelectedIndex = " & ddx.ToString)
                        End If

                        ' The student list was refreshed somehow - just exit.
                        If tab_SI.SelectedItem Is Nothing Then
                            ' this happens when this function is called the 2nd through nth time during this program's execution.
                            loc = 6
                            If uiTrace Then
                                Logit.LogMulti("StudentInfo.cbo_Students_SelectionChanged: Exiting because no tab selected.")
                            End If
                            Exit Try
                        End If

                        loc = 7
                        If tab_SI.SelectedItem.Equals(tab_SI_Medications) Then
                            ' the Medication tab was selected.
                            loc = 8
                            If uiTrace Then
                                Logit.LogMulti("StudentInfo:cbo_Students_SelectionChanged-Checking Meds")
                            End If
                            ' ChkMed returns True when the tab has no pending entry. False keeps
                            ' the current student by restoring the previous index below.
                            If ChkMed(True) Then
                                ' no student data was entered on this tab yet.
                            Else
                                ' make sure we do not move to a new student yet.
                                loc = 9
                                SafeNativeMethods.Do_Events()
                                ' reset the index of the selected student to be the last index- before this update.
                                loc = 10
                                ' Fall back to the first item when myIdxPos is -1 (nothing shown
                                ' yet) or lies past the end of a shortened list.
                                If myIdxPos > -1 AndAlso myIdxPos < cbo_Students.Items.Count Then
                                    cbo_Students.SelectedIndex = myIdxPos
                                ElseIf cbo_Students.Items.Count > 0 Then
                                    cbo_Students.SelectedIndex = 0
                                End If
                                SafeNativeMethods.Do_Events()
                                Exit Do
                            End If

                        ElseIf tab_SI.SelectedItem.Equals(tab_SI_Procedures) Then
                            ' the procedures tab was selected.
                            loc = 11
                            If ChkProc(True) Then
                                ' no student data was entered on this tab yet.
                            Else
                                ' make sure we do not move to a new student yet.
                                loc = 12
                                SafeNativeMethods.Do_Events()
                                ' reset the index of the selected student to be the last index- before this update.
                                loc = 13
                                If myIdxPos > -1 AndAlso myIdxPos < cbo_Students.Items.Count Then
                                    cbo_Students.SelectedIndex = myIdxPos
                                ElseIf cbo_Students.Items.Count > 0 Then
                                    cbo_Students.SelectedIndex = 0
                                End If
                                SafeNativeMethods.Do_Events()
                                Exit Do
                            End If

                        ElseIf tab_SI.SelectedItem.Equals(tab_SI_IHPs) Then
                            ' the IHPs tab was selected (aka Plans).
                            loc = 14
                            Dim ResetTabCntrls As Boolean = True
                            If Not ChkIHP(ResetTabCntrls) Then
                                ' make sure we do not move to a new student yet.
                                loc = 15
                                SafeNativeMethods.Do_Events()
                                ' reset the index of the selected student to be the last index- before this update.
                                If myIdxPos > -1 AndAlso myIdxPos < cbo_Students.Items.Count Then
                                    cbo_Students.SelectedIndex = myIdxPos
                                ElseIf cbo_Students.Items.Count > 0 Then
                                    cbo_Students.SelectedIndex = 0
                                End If
                                SafeNativeMethods.Do_Events()
                                Exit Do
                            End If
                        End If

                        loc = 16
                        ' On the screenings tab, a date of today or later allows entry. An empty,
                        ' past or unparseable date gives view-only. StudRecModified("Screenz") is
                        ' saved and restored so this setup does not mark the tab as edited.
                        If cur_stud.Student_Key > 0 AndAlso
                            tab_SI.SelectedItem IsNot Nothing AndAlso
                                DirectCast(tab_SI.SelectedItem, TabItem).Name = "tab_SI_Screenings" Then
                            ' if the screenings tab is the current tab, we need to set the screening type so the student's last screening information is displayed.
                            loc = 17
                            ' get the current state of the 'DataChanged' property; we need this to remain unaffected.
                            Dim saveDtaChgd As Boolean = StudRecModified("Screenz")

                            Dim sDate As String = txt_ScrnDate.Text.Trim
                            If sDate.Length = 0 Then
                                loc = 18
                                Set_ScreeningType("None")
                            ElseIf IsDate(sDate) Then
                                If CDate(sDate) < DateTime.Today Then
                                    loc = 19
                                    Set_ScreeningType("None")
                                Else
                                    loc = 20
                                    Set_ScreeningType("Allow")
                                End If
                            Else
                                loc = 21
                                Set_ScreeningType("None")
                            End If
                            ' reset the 'data changed' property.
                            StudRecModified("Screenz") = saveDtaChgd
                        End If

                        ' this is the index of the item that is going to be made the current student.
                        loc = 22
                        ' This is recorded before the prog_ctrl exit, so a program-driven
                        ' selection becomes the remembered index even though nothing is loaded.
                        myIdxPos = ddx

                        ' when 'prog_ctrl' is true then a program initiated selection is being handled.
                        loc = 23
                        If prog_ctrl Then
                            ' when 'prog_ctrl' is true then a program initiated selection is being handled (i.e., not a user initiated student selection).
                            loc = 24
                            If uiTrace Then
                                Logit.LogMulti("StudentInfo.cbo_Students: Exiting due to being called under program control.")
                            End If
                            Exit Do
                        End If

                        If uiTrace Then
                            Logit.LogMulti("StudentInfo.cbo_Students_SelectionChanged: Processing item at index position " & ddx.ToString)
                        End If

                        ' What is the current student now selected.
                        If ddx = 0 OrElse ddx = -1 Then
                            ' if we ended up in this routine twice, the student list combo is empty.
                            loc = 25
                            If cbo_Students.Items.Count = 0 Then
                                ' rebuild the student list for the current teacher and grade values.
                                loc = 26
                                studlst_cur = studlst_All
                                Update_cboStudents()
                                loc = 27
                                If uiTrace Then
                                    Logit.LogMulti("StudentInfo.cbo_Students_SelectionChanged: Re-load student list")
                                End If
                            End If
                            ' default control back to the first student on the list.
                            ddx = 0
                        Else
                            loc = 28
                            Dim tSI As StudItem = cbo_Students.Items(ddx)
                            ' Re-selecting the displayed student needs both the name and the key
                            ' to match. The same name with a different key still switches.
                            If cur_stud.FullName = tSI.Student_Name Then
                                loc = 29
                                If cur_stud.Student_Key = tSI.Student_Key Then
                                    ' the current student was selected
                                    loc = 30
                                    Exit Do
                                End If
                            End If
                        End If

                        ' update if needed, whatever the currently displayed student record is.
                        loc = 31
                        Dim keepStud As Boolean = False
                        ' A student with no key and a blank last name has nothing to save, so this
                        ' counts as a successful save.
                        If cur_stud.Student_Key <= 0 AndAlso cur_stud.Last_Name.Trim.Length = 0 Then
                            ' no current student, as when a page is first loaded.
                            Ret_Stat = True
                            Err_Msg = ""
                        Else
                            ' prog_ctrl is forced to True while the record saves, so handlers here
                            ' that test it ignore control changes the save causes. Finally
                            ' restores it even if Update_Student_Rec throws.
                            Dim pc_svd As Boolean = prog_ctrl
                            Try
                                ' save the current state of 'prog_ctrl' so the upd_student proc is called correctly.
                                loc = 32
                                prog_ctrl = True
                                If uiTrace Then
                                    Logit.LogMulti("StudentInfo.cbo_Students_SelectionChanged: calling Update_Student_Rec function")
                                End If
                                Ret_Stat = Update_Student_Rec(cur_stud, keepStud)
                                ' Err_Msg is only shown when Ret_Stat is False. This text covers a
                                ' failed save that raised no exception. If the call throws,
                                ' Ret_Stat keeps its default False and the Catch puts the
                                ' exception message here instead.
                                Err_Msg = "Unknown update error."
                            Catch ex As Exception
                                loc = 33
                                Err_Msg = ex.Message
                                If uiTrace Then
                                    Logit.LogMulti("StudentInfo.cbo_Students_SelectionChanged: " &
                                                   "Failure to update student record. Error - " & Err_Msg)
                                End If
                            Finally
                                ' return 'prog_ctrl' to its original state.
                                prog_ctrl = pc_svd
                            End Try
                            If uiTrace Then
                                Logit.LogMulti("StudentInfo.cbo_Students_SelectionChanged: Student Update " &
                                               If(Ret_Stat, "was Successful", "Failed"))
                            End If
                        End If
                        SafeNativeMethods.Do_Events()

                        loc = 34
                        ' The save failed, so the switch is abandoned. With keepStud the current
                        ' student is quietly re-selected. Otherwise the user chooses: Yes keeps
                        ' the record open, No drops its unsaved edits and moves to index 0. Either
                        ' index change returns at the reentry guard.
                        If Ret_Stat = False Then
                            loc = 35
                            If uiTrace Then
                                Logit.LogMulti("StudentInfo.cbo_Students_SelectionChanged: Exiting due to update failure.")
                            End If
                            If keepStud Then
                                ddx = get_cbo_index(cbo_Students, cur_stud.FullName)
                                cbo_Students.SelectedIndex = ddx
                            Else
                                Dim msg As String = "An eror was encountered while trying to update the student record:" &
                                    CRLF & CRLF & "      " & Err_Msg

                                msg &= CRLF & CRLF & "The data for this student cannot be saved." & CRLF
                                msg &= "To keep this student's record open, press 'Yes'." & CRLF
                                msg &= "To close this student's record (without saving), press 'No'."
                                If MessageBox.Show(msg, "Keep Student's Record Active?",
                                            MessageBoxButton.YesNo, MessageBoxImage.Warning, MessageBoxResult.Yes) =
                                                                                MessageBoxResult.Yes Then
                                    ddx = get_cbo_index(cbo_Students, cur_stud.FullName)
                                    cbo_Students.SelectedIndex = ddx
                                Else
                                    cur_stud = New Student
                                    cbo_Students.SelectedIndex = 0
                                    ' load controls with this empty student record.
                                    SafeNativeMethods.Do_Events()
                                End If
                            End If
                            loc = 36
                            Exit Do
                        End If

                        ' loop thorugh the open windows, and if one is a 'ToDo_Clock' display, make 
                        ' sure that it properly displays any changes to the current student's ToDos, and
                        ' if not make it refresh itself with this student's data so that thee right ToDos will be displayed.
                        ' If the ToDo display window is open, make it refresh itself to include this student.
                        For i = 0 To My.Application.Windows.Count - 1
                            If My.Application.Windows(i).GetType().Name = "ToDo_Clock" Then
                                DirectCast(My.Application.Windows(i), ToDo_Clock)("Refresh") = ""
                                Exit For
                            End If
                        Next

                        ' delete local work table records for the current student.
                        Delete_TempDocs()

                        ' The save and temp-document deletion above still run during startup or
                        ' shutdown. Only the load of the new student is cancelled.
                        If StartUp_Shutdown Then
                            ' move to new student is cancelled if we are just starting up, or shutting down the program.
                            Exit Do
                        End If

                        ' close any open subforms.
                        CloseSubForms()

                        ' get the key for this student list
                        Dim fndKey As Integer = DirectCast(cbo_Students.Items(ddx), StudItem).Student_Key

                        ' if we want to display the same student (even though we leave and came back to the page.
                        If fndKey = cur_stud.Student_Key Then
                            ' this student is already highlighted.
                            loc = 37
                            If uiTrace Then
                                Logit.LogMulti("StudentInfo.cbo_Students_SelectionChanged: Student already selected")
                            End If
                            Exit Do
                        End If

                        ' Retrieve the selected student record.

                        If NA_Globals.IsAdministrator = False AndAlso
                                    (-1 < ControlPanel.disp_StudRecs.GetIndex(fndKey.ToString)) Then
                            loc = 38
                            ddx = get_cbo_index(cbo_Students, cur_stud.FullName)
                            cbo_Students.SelectedIndex = ddx
                            myIdxPos = ddx
                            ControlPanel.disp_StudRecs.ShowItem(ControlPanel.disp_StudRecs.GetIndex(fndKey.ToString))
                            loc = 39
                            Exit Do
                        End If

                        ' reset all display and private data items to their structures for a student.
                        disp_Meds.Clear()
                        disp_MedDoses.Clear()
                        disp_MedTracks.Clear()
                        disp_ScrnRecs.Clear()
                        disp_IHPs.Clear()
                        disp_IHPDtls.Clear()

                        loc = 40
                        ' Index 0 or below means no student. The form gets a blank record, access
                        ' level 0 and an empty screening.
                        If ddx <= 0 Then
                            ' deselect the selected student.
                            loc = 41
                            cur_stud = New Student

                            loc = 42
                            Set_Access(0)

                            ' clear form data if no student record is selected.
                            loc = 43
                            Dim scrn As New Screening
                            Fill_Screening(scrn)
                            loc = 44
                            ShowScrnHistory(Get_ScreenTypeNum())

                            If uiTrace Then
                                Logit.LogMulti("StudentInfo.cbo_Students_SelectionChanged: No student selected (" & ddx.ToString & ")")
                            End If

                        Else
                            loc = 45
                            ' non-zero index position. If index position changed then update data
                            ' in the current student in this tab instance. 
                            ' get the index of the currently selected student.
                            Dim curIdx As Integer = cbo_Students.SelectedIndex
                            ' SelectedIndex is read again because Do_Events and earlier steps may
                            ' have changed it. A different value replaces ddx for StudentSelect.
                            If curIdx = -1 Then
                                loc = 46
                                If uiTrace Then
                                    Logit.LogMulti("StudentInfo.cbo_Students_SelectionChanged: " &
                                                   "No selected student")
                                End If
                                Exit Do
                            End If
                            ' be sure that the index posistion of the selected item is the value we just got.
                            If ddx <> curIdx Then
                                loc = 47
                                ddx = curIdx
                                If uiTrace Then
                                    Logit.LogMulti("StudentInfo.cbo_Students_SelectionChanged: Called-with index <> current index")
                                End If
                            End If

                            loc = 48
                            ' identify new student
                            If fndKey > 0 Then
                                ' Fill in details for this student.
                                loc = 49
                                If studHdlr.StudentSelect(ddx, fndKey, cur_stud) Then
                                    loc = 50
                                    If uiTrace Then
                                        Logit.LogMulti("StudentInfo.cbo_Students_SelectionChanged: " &
                                                       "Retrieved student: '" & cur_stud.FullName & "'")
                                    End If
                                Else
                                    loc = 51
                                    If uiTrace Then
                                        Logit.LogMulti("StudentInfo.cbo_Students_SelectionChanged: " &
                                                       "Failed to retrieve student")
                                    End If
                                End If
                                SafeNativeMethods.Do_Events()
                            Else
                                loc = 52
                                cur_stud = New Student
                                If uiTrace Then
                                    Logit.LogMulti("StudentInfo.cbo_Students_SelectionChanged: Initialize a student record")
                                End If
                            End If

                            loc = 53
                            ' make sure that any undeleted record is restored
                            backupRestored = Check4BackupRec(cur_stud)

                            Set_Access(NA_Globals.UserLevel)

                            loc = 54
                            ' With School_No 999, adding is disabled and the button offers Delete
                            ' or Un-Archive depending on allowRecordsDel.
                            If cur_stud.School_No = 999 Then
                                ' Allow student archival/deletion.
                                loc = 55
                                cmd_AddStudent.IsEnabled = False
                                If allowRecordsDel Then
                                    cmd_DelStudent.Content = "_Delete Student"
                                    cmd_DelStudent.ToolTip = "Completely deletes the currently selected student from the database."
                                Else
                                    cmd_DelStudent.Content = "Un-_Archive Student"
                                    cmd_DelStudent.ToolTip = "Adds this student back into the database."
                                End If
                                cmd_DelStudent.IsEnabled = True
                                cmd_Print.IsEnabled = True
                                txt_StudID_LU.Opacity = 0.95
                            Else
                                loc = 56
                                If allowRecordsDel Then
                                    cmd_DelStudent.Content = "_Delete Student"
                                    cmd_DelStudent.ToolTip = "Completely deletes the currently selected student from the database."
                                ElseIf allowArchStudent Then
                                    cmd_DelStudent.Content = "_Archive Student"
                                    cmd_DelStudent.ToolTip = "Archives the currently selected student in the database."
                                End If
                                txt_StudID_LU.Opacity = 100.0
                            End If
                            If uiTrace Then
                                Logit.LogMulti("StudentInfo.cbo_Students_SelectionChanged: Form access set.")
                            End If

                        End If

                        ' if the new record has yet to be assigned a school no, and augmenting data has 
                        ' been entered for that record, then we need to obtain this data from the user.
                        ' Should we close the dialog without entering an entry, we default the school # to that
                        ' of the current logged on teacher/administrator.
                        loc = 57
                        ' A named student with no school number needs one before the record is
                        ' shown.
                        If cur_stud.School_No < 1 AndAlso cur_stud.Last_Name.Trim.Length > 0 Then
                            loc = 58
                            ' Any comma left after removing ", 999" means two or more school
                            ' numbers remain. For example, "12, 34, 999" becomes "12, 34" and the
                            ' user is prompted. "12, 999" becomes "12" and the student gets the
                            ' local school number.
                            If allSchls.ListofActiveSchools.Replace(", 999", "").Contains(",") Then
                                ' we have more than one actual school listed here.
                                Err_Msg = "Please enter the school # for this new student." & CRLF
                                Err_Msg &= "Valid schools include: " & allSchls.ListofActiveSchools & "."
                                Dim sval As String = ""
                                Do
                                    ' get the school #
                                    sval = InputBox(Err_Msg, "Student's School Number").Trim
                                    ' An empty entry, including a cancelled InputBox, falls back
                                    ' to the local school number. An invalid entry clears sval so
                                    ' the loop asks again.
                                    If sval.Length = 0 Then
                                        ' no value was selected, so we set the school # to the current logged on school value.
                                        sval = Lcl_School.School_No.ToString
                                    ElseIf (ParseInt(sval, -1) = -1) Then
                                        ' school # entered was invalid (i.e., not an integer value).
                                        sval = "That is not a valid school #"
                                        ShowMsg(sval, "Invalid School # Entry")
                                        sval = ""
                                    ElseIf Not String.Concat(", ", allSchls.ListofActiveSchools, ",").Contains(String.Concat(", ", sval, ",")) Then
                                        ' school # entered is not valid as it is not in the list of known school #s here.
                                        sval = "That entry is not in the list of valid school #s."
                                        ShowMsg(sval, "Invalid School # Entry")
                                        sval = ""
                                    End If
                                Loop While sval.Length = 0
                                ' if we get here we have a valid school # number entry.
                                cur_stud.School_No = ParseInt(sval, Lcl_School.School_No)
                            Else
                                ' If there is only one school, it becomes the student's school #.
                                cur_stud.School_No = Lcl_School.School_No
                            End If
                        End If

                        ' this is done as the student is made current so that all medications are normally displayed.
                        If cur_stud.Medz.Count > 0 Then
                            loc = 59
                            cur_stud.Medz.SetInUse()
                        End If

                    End If

                End If
                If uiTrace Then
                    Logit.LogMulti("StudentInfo.cbo_Students_SelectionChanged: Start updating form with student data.")
                End If

                ' set the form's title information.
                Dim wTtl As String = cur_stud.FullName.Trim
                If wTtl.Length = 0 Then
                    Title = "Student Information"
                Else
                    Title = wTtl & ": Student Records"
                End If

                loc = 60
                Update_Age_Text()

                Set_TabTextWt_SI()

                ' An existing student gets view-only screenings. A new student gets group entry
                ' with the date cleared under prog_ctrl, so handlers here that test it ignore the
                ' cleared text.
                If cur_stud.Student_Key > 0 Then
                    loc = 61
                    ' This function is utilized for both existing students and the addition of new ones.
                    ' Set the screening type to only permit viewing of screening data.
                    ' A new screening cannot be added on same date as screening of same type.
                    Set_ScreeningType("None")
                Else
                    loc = 62
                    ' if we have loaded up the 'add a student' page and are subsquently adding students,
                    ' clear out all screening data and date displayed and allow for data entry.
                    Set_ScreeningType("Group")
                    Dim pc_svd As Boolean = prog_ctrl
                    Try
                        prog_ctrl = True
                        txt_ScrnDate.Text = ""
                    Catch ex As Exception
                        loc = 63
                    Finally
                        prog_ctrl = pc_svd
                    End Try
                End If

                loc = 64
                ' added here since the text needs to be replaced on a student change.
                txt_Name_0.Text = ""

                ' Load up new data into the current tab.
                If uiTrace Then
                    Logit.LogMulti("StudentInfo.cbo_Students_SelectionChanged: Fill in current tab with student data.")
                End If
                Fill_Tab(DirectCast(tab_SI.SelectedItem, TabItem))

                loc = 65
                ' This marks the whole form as changed only when a backup record was restored into
                ' it.
                StudRecModified("All") = backupRestored
            Loop While False

            If uiTrace Then
                Logit.LogMulti("StudentInfo.cbo_Students_SelectionChanged: Now in section to exit procedure.")
            End If

            ' The guard is cleared before the Do_Events call below. Any selection change pumped
            ' there runs as a full pass, not a nested no-op.
            inMethod = False

            SafeNativeMethods.Do_Events()

            loc = 66
            ' reset all changed values in the current tab, deleting local backup data.
            If Not backupRestored Then
                If uiTrace Then
                    Logit.LogMulti("StudentInfo.cbo_Students_SelectionChanged: Deleting local backup record.")
                End If
                backupRec.Delete(cur_stud.Student_Key, "SI", "")
            End If
            loc = 67

        Catch ex As Exception
            Logit.LogMulti("StudentInfo.cbo_Students_SelectionChanged: Error - " & ex.Message)
            ' HandleError decides whether the exception is rethrown after the user is told. loc in
            ' the message shows the last step reached.
            ProjStuf.rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Tell_User, 235369,
                                                   "Error updating student record (location = " & loc.ToString & ").",
                                                   ex, "No remedy is available.", "StudentInfo:cbo_Students_SelectionChanged")
            If rethrow Then Throw

        Finally
            ' ProgStop pairs with ProgStart above and also runs after Exit Try and Exit Sub.
            Me.Cursor = Input.Cursors.Arrow

            inProc.ProgStop()
            ' Every exit path records the displayed student in disp_StudRecs for
            ' non-administrators, including early exits. The check above relies on this.
            If NA_Globals.IsAdministrator = False AndAlso cbo_Students.Items.Count <> 0 Then
                ControlPanel.disp_StudRecs.AddItem(Me, cur_stud.Student_Key.ToString, cur_stud.FullName)
            End If
            ' make sure we do not reenter this method.
            inMethod = False
        End Try

        If uiTrace Then
            Logit.LogMulti("StudentInfo.cbo_Students_SelectionChanged: Exiting.")
        End If

    End Sub

    ''' <summary>
    ''' Changing the teacher filter saves the current student first. If that fails, the current
    ''' student is re-selected and the list is left as it is.
    ''' </summary>
    Private Sub cbo_Teacher_0_SelectionChanged(sender As Object, e As Controls.SelectionChangedEventArgs) Handles cbo_Teacher_0.SelectionChanged

        Static in_proc As Boolean

        Dim loc As Integer = 0
        Dim ddx As Integer
        Dim tkey As Integer
        Dim StdGrd As Integer
        Dim grd As String

        e.Handled = True
        ' Program-driven changes, startup and shutdown, and nested calls do not rebuild the list.
        If in_proc OrElse StartUp_Shutdown OrElse prog_ctrl Then
            Exit Sub
        End If

        Try
            in_proc = True
            loc = 1
            ' get the index of the currently selected teacher.
            ddx = cbo_Teacher_0.SelectedIndex
            ' use this index to get the currently selected teacher's record id number.
            If ddx >= 0 Then
                tkey = DirectCast(cbo_Teacher_0.Items(ddx), Teacher).Teacher_Key
            Else
                tkey = -1
            End If
            loc = 2
            If uiTrace Then
                Logit.LogMulti("StudentInfo.cbo_Teacher_0_SelectionChanged: calling Update_Student_Rec function")
            End If
            Dim updOK As Boolean = Update_Student_Rec(cur_stud)
            loc = 3
            SafeNativeMethods.Do_Events()
            If Not updOK Then
                ' Exit Sub inside Try still runs Finally, which clears in_proc.
                cbo_Students.SelectedIndex = get_cbo_index(cbo_Students, cur_stud.FullName)
                loc = 4
                Exit Sub
            End If
            ' if a teacher is selected, get the students of that teacher, else if no teacher selected,
            ' get the student list of all students for the currently selected grade.

            ' get the currently selected grade.
            grd = First_Word(get_cbo_SelectedText(cbo_Grade_0))
            loc = 5
            ' With no teacher and "(All)" or no grade, the full list is used; its blank first item
            ' comes with it. Any filtered list gets one from addBlankStudItem.
            If tkey = -1 Then
                ' no teacher selected, load up all students in this grade or the whole school.
                If grd = "(All)" OrElse grd.Length = 0 Then
                    studlst_cur = studlst_All
                    loc = 6
                Else
                    StdGrd = Convert_Grade(grd)
                    studlst_cur = studlst_All.InGrade(StdGrd)
                    loc = 7
                    addBlankStudItem(studlst_cur)
                End If
            Else
                StdGrd = Convert_Grade(grd)
                studlst_cur = studlst_All.TeacherGrade(tkey, StdGrd)
                loc = 8
                addBlankStudItem(studlst_cur)
            End If

            loc = 9
            ' update the student control listing with names of students fitting the current criteria.
            Update_cboStudents()

            loc = 10
            If cbo_Students.SelectedIndex > -1 Then
                loc = 11
                ' The student selection is cleared so the next pick from the new list always
                ' counts as a change.
                cbo_Students.SelectedIndex = -1
            End If
            loc = 12
            loc = 13

            loc = 14
            ' If not an administrator, we only permit access to screening data.
            cbo_IsReadOnly(cbo_Screen_by, NA_Globals.UserLevel = 2)

            loc = 15
            Set_Screening(-1)

        Catch ex As Exception
            ProjStuf.rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Tell_User, 235361,
                                                   "Error validating teacher selection (location=" & loc.ToString & ").",
                                                   ex, "No remedy is available.", "StudentInfo:cbo_Teacher_0_SelectedIndexChanged")
            If rethrow Then Throw

        Finally
            Me.Cursor = Input.Cursors.Arrow
            in_proc = False
        End Try
    End Sub

    ''' <summary>
    ''' ResolveControlIndex gives 0 for the grade filter and 1 for the student's own grade. -1 for
    ''' an unknown sender leaves the hint unchanged.
    ''' </summary>
    Private Sub cbo_Grade_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles cbo_Grade_0.GotFocus, cbo_Grade_1.GotFocus
        Dim wcbo As ComboBox = Nothing
        Dim idx As Integer = ResolveControlIndex(eventSender, wcbo)
        If idx = -1 Then Return

        If idx = 0 Then
            DisplayInfo.Text = "To see the students in one grade only, select the grade level here."
            Return
        End If

        DisplayInfo.Text = "Select this student's current grade level."
    End Sub

    ''' <summary>
    ''' idx 0 is the grade filter, which rebuilds the student list. idx 1 is the current student's
    ''' own grade, which updates and saves that student.
    ''' </summary>
    Private Sub cbo_Grade_SelectionChanged(sender As Object, e As Controls.SelectionChangedEventArgs) Handles cbo_Grade_0.SelectionChanged, cbo_Grade_1.SelectionChanged

        Static in_proc As Boolean

        e.Handled = True
        If StartUp_Shutdown OrElse prog_ctrl OrElse in_proc Then Return

        ' in_proc is set before Try, and Finally clears it on every exit, including the early
        ' Return and Exit Sub.
        in_proc = True
        Try

            ' if the user cbo_Grade_0 to see all students and that then chose a teacher whose class
            ' is in only one grade, while processing their info, the grade value changes and this
            ' function gets called. This is the reason we do not reset cbo_Grade_1 when called 
            ' as a result of changing the focus to a new cbo_Grade_0 value.

            Dim wcbo As ComboBox = Nothing
            Dim idx As Integer = ResolveControlIndex(sender, wcbo)
            If idx = -1 Then Return

            Dim grd As String = First_Word(get_cbo_SelectedText(wcbo))
            Dim CurGrade As Short = Convert_Grade(grd)

            If uiTrace Then
                Logit.LogNext("StudentInfo.cbo_Grade_SelectedIndexChanged: Selecting grade '" & grd & "', number = " & CurGrade.ToString)
            End If

            If idx = 0 Then
                ' in the cbo_Grade control being used to select a student teacher.
                If uiTrace Then
                    Logit.LogMulti("StudentInfo.cbo_Grade_SelectionChanged(0): calling Update_Student_Rec function")
                End If
                ' The current student is saved before the filter changes. If the save fails, the
                ' student is re-selected and the filter change is not applied.
                Dim updOK As Boolean = Update_Student_Rec(cur_stud)
                SafeNativeMethods.Do_Events()
                If updOK = False Then
                    cbo_Students.SelectedIndex = get_cbo_index(cbo_Students, cur_stud.FullName)
                    Exit Sub
                End If
                ' -9 is handled the same way as "(All)", so every teacher is listed and the
                ' teacher filter is cleared.
                If grd = "(All)" OrElse CurGrade = -9 Then
                    ' nothing selected - get all students and teachers.
                    studlst_cur = studlst_All
                    Upd_Teacher_lb(idx, -9)
                    cbo_Teacher_0.SelectedIndex = -1

                Else ' a specific grade selected - get all students and teachers for that grade.
                    ' students in this grade.
                    Upd_Teacher_lb(idx, CurGrade)

                    ' get only name entries for this grade.
                    Dim tkey As Integer
                    Dim tndx As Integer = cbo_Teacher_0.SelectedIndex
                    If tndx >= 0 Then
                        tkey = DirectCast(cbo_Teacher_0.Items(tndx), Teacher).Teacher_Key
                    Else
                        tkey = -1
                    End If

                    studlst_cur = studlst_All.TeacherGrade(tkey, CurGrade)
                    addBlankStudItem(studlst_cur)
                End If

                ' update the student combo box to reflect any newly selected grade value.
                Update_cboStudents()

                cbo_Students.SelectedIndex = -1

                cbo_Screen_by.IsReadOnly = NA_Globals.UserLevel = 2
                Set_Screening(-1)

            ElseIf idx = 1 Then
                ' in the cbo_Grade control being used to alter a student's grade level.
                If cur_stud.Grade = CurGrade Then Exit Sub

                ' update student's grade and any associate values.
                cur_stud.Grade = CurGrade
                Update_Age_Text()

                Dim ts As Teacher = Teacherlst_All.Get_Teacher_Rec(cur_stud.Teacher_Key)
                ' A teacher grade of -9 is not checked. The student's teacher is cleared only when
                ' the teacher has a grade set and neither teacher grade matches the new grade.
                If (ts.Grade > -9 OrElse ts.Grade_too > -9) AndAlso
                    ts.Grade <> CurGrade AndAlso ts.Grade_too <> CurGrade Then
                    ' since this student is not in this teacher's grade, we need to reset the student's
                    ' teacher flag to no teacher.
                    cur_stud.Teacher_Key = -1
                    cbo_Teacher_1.SelectedIndex = -1
                End If
                ' The references, change flag and save all follow the grade change before the
                ' teacher list is rebuilt for the new grade.
                Update_Student_Refs(cur_stud.Student_Key, CurGrade, cur_stud.Teacher_Key)

                StudRecModified("Student") = True
                If uiTrace Then
                    Logit.LogMulti("StudentInfo.cbo_Grade_SelectionChanged(1): calling Update_Student_Rec function")
                End If
                Update_Student_Rec(cur_stud)

                Upd_Teacher_lb(idx, CurGrade)

                ' reset screening data
                Det_MaxInSeries(-1)
            End If

        Catch ex As Exception
            ProjStuf.rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Tell_User, 235357,
                                                   "Error validating grade level field.",
                                                   ex, "No remedy is available.", "StudentInfo:cbo_Grade_SelectedIndexChanged")
            If rethrow Then Throw

        Finally
            Me.Cursor = Input.Cursors.Arrow
            in_proc = False
        End Try
    End Sub

    ''' <summary>
    ''' idx 0 is the teacher filter and idx 1 is the student's own teacher. -1 leaves the hint
    ''' unchanged.
    ''' </summary>
    Private Sub cbo_Teacher_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles cbo_Teacher_0.GotFocus, cbo_Teacher_1.GotFocus
        Dim wcbo As ComboBox = Nothing
        Dim idx As Integer = ResolveControlIndex(eventSender, wcbo)
        If idx = -1 Then Return

        If idx = 0 Then
            DisplayInfo.Text = "To see the students of just one teacher, select the teacher's name here."
            Return
        End If

        DisplayInfo.Text = "Select the student's current (home room) teacher."
    End Sub

End Class
