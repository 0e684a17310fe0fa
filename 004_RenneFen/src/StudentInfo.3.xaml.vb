' Handles the buttons on the Students tab that archive or un-archive the selected student, choose
' a picture, swap the contact in a relationship slot, delete a contact, and add or open
' alert/allergy records. Each handler blocks re-entry with a Static busy flag that is cleared in
' Finally. Errors go to errhdlr.HandleError, which decides whether to rethrow. The handlers share
' the window's cur_stud, the Pass_Data field that carries values into and out of the modal dialogs
' (Loc8Pict, Loc8Cntx), and prog_ctrl, which is raised around selection changes made in code.
' Option Compare Text makes the caption and relation string comparisons below ignore case.
Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Markup
Imports System.Windows.Controls.Primitives

Imports NAV4_DBAcc.DB_Access
Imports NAV4_DBAcc.Error_Handler
Imports NAV4_DBAcc.LogFile
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.CntrlHelpers
Imports DorvaLor.Share_Rpts

Imports System.IO
Imports System.Data.SqlClient

Imports System.Windows.Media.Imaging
Imports NAV4_DBAcc

Partial Class StudentInfo
    Inherits Window

#Region "Student - Contact - Global Vars & Create functions =================================="




#End Region

#Region "Students tab _______________________________________________________________________"

#Region "Form ctls - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - -"

#Region "Top Line + Pix"
    ''' <summary>
    ''' Archives the current student by exporting the records to a backup text file, or un-archives
    ''' by moving the row back into a school with an UPDATE. It then drops the student from the
    ''' in-memory lists, clears the Visits window's student, and reselects the entry just before the
    ''' old position.
    ''' </summary>
    Private Sub cmd_DelStudent_Click(sender As Object, e As RoutedEventArgs) Handles cmd_DelStudent.Click
        ' Static keeps the flag between clicks, so a second click while the first is still running
        ' (for example, while a message box is open) returns at once.
        Static lbusy As Boolean
        If lbusy Then Return
        lbusy = True
        Try
            Dim ans As String
            Dim myTitle As String

            ' Any caption other than these two means the button is in its un-archive state.
            Dim bArchive As Boolean = cmd_DelStudent.Content.ToString = "_Archive Student" OrElse
                                      cmd_DelStudent.Content.ToString = "_Delete Student"


            ' A Student_Key below 1 means no student is loaded, so nothing is attempted.
            If cur_stud.Student_Key < 1 Then
                ans = "Please select a student to " & If(bArchive, "archive.", "un-archive.")
                ShowMsg(ans, "No Student Selected")
                Return
            End If

            If bArchive Then
                If tab_SI_Medications.Foreground.Equals(brush_Error) Then 'this is red if cur stud has un-expired medications
                    ans = "This student has un-expired medications." & CRLF & CRLF
                    ans &= "If you want to handle this now, press the 'Cancel' button." & CRLF
                    ans &= "To continue with this operation, press the 'OK' button."
                    ' Cancel is the default button here, so only an explicit OK goes on past the
                    ' open medications.
                    If MessageBox.Show(ans, "Deal with Medications", MessageBoxButton.OKCancel,
                                        MessageBoxImage.Question, MessageBoxResult.Cancel) = MessageBoxResult.Cancel Then Return
                End If
                'The allowRecordsDel property only impacts the verbiage in the prompt and the extent of the export.
                'The ability to click delete in the UC or to archive in the UC BUTTON is not dependent
                'upon allowRecordsDel property.

                If allowRecordsDel Then
                    ans = "Are you sure you want to completely remove from the database '" & cur_stud.FullName(True) & "'?"
                    ans &= CRLF & CRLF & "This will remove all Immunization, Screening and Visit"
                    ans &= CRLF & "records that have been entered for this student." & CRLF & CRLF
                    ans &= "A backup of this student's records will be kept in the 'Backup' directory."
                    myTitle = "Verify Complete Delete of Student Records"
                Else
                    ans = "Are you sure you want to archive '" & cur_stud.FullName(True) & "' within the database?"
                    ans &= CRLF & CRLF & "This will remove all Immunization, Screening and Visit"
                    ans &= CRLF & "records that have been entered for this student." & CRLF & CRLF
                    ans &= "A backup of this student's records will be kept in the 'Backup' directory"
                    ans &= " and in your 'Archived' school."
                    myTitle = "Verify Archive of Student Records"
                End If
            Else
                ans = "Are you sure you want to un-archive '" & cur_stud.FullName(True) & "' within the database?"
                ans &= CRLF & CRLF & "This will restore all Immunization, Screening and Visit"
                ans &= CRLF & "records to the regular database for this student."
                myTitle = "Verify Un-Archive of Student Records"
            End If

            ' No is the default button, so only an explicit Yes carries on.
            If MessageBox.Show(ans, myTitle, MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.No Then Return

            If uiTrace Then Logit.LogMulti("StudentInfo.cmd_DelStudent: Proceeding to delete student record.")

            ' Both values are captured before the lists change, because the removal below shifts
            ' combo indexes.
            Dim idx As Integer = cbo_Students.SelectedIndex 'save current cbo Rec # to reload when done
            Dim ikey As Integer = cur_stud.Student_Key 'save current student key to reload when done

            If bArchive Then 'Archive rec: export student to text
                ' Strips characters that would be awkward in a file name, e.g. "Doe, J. R."
                ' becomes "Doe,_J._R.", then "Doe_J_R" after the dots and comma are removed.
                Dim FN As String = cur_stud.FullName.Replace(" ", "_")
                FN = FN.Replace(".", "")
                FN = FN.Replace(",", "")
                FN = FN.Replace("'", "")
                FN = FN.Replace("""", "")
                FN = FN.Replace("/", "")    'proper family names OCCASIONALLY can have "/" in them
                ' The name is followed by today's date as yyMMdd and the school number, e.g.
                ' "Doe_J_R_<yyMMdd>_Deleted_12", stored under the BackUp folder of uiAppPath_data.
                Dim BKf As String = FN & "_" & Date.Today.ToString("yyMMdd") & _
                                    "_Deleted_" & cur_stud.School_No.ToString
                BKf = uiAppPath_data & "BackUp\" & BKf & ".txt"
                ' The backup folder is created on first use.
                If Not (Directory.Exists(uiAppPath_data & "BackUp\")) Then
                    Directory.CreateDirectory(uiAppPath_data & "BackUp\")
                End If
                ' ans is reused as the export mode: "Complete" when allowRecordsDel is set,
                ' otherwise "Yes".
                ans = If(allowRecordsDel, "Complete", "Yes") 'whether just this student's active stuff (immun, screen, visits) or all
                If uiTrace Then Logit.LogMulti("StudentInfo.cmd_DelStudent: Begin export to file '" & BKf & "'.")
                ' The filter is passed as the fragment " = <key>". On failure the handler returns
                ' before the student lists or selection are touched.
                If Export_Students(" = " & ikey.ToString, BKf, ans) Then
                    SoundBeep()
                    Me("All") = False
                    If uiTrace Then Logit.LogMulti("StudentInfo.cmd_DelStudent: Successfully exported student record.")
                Else
                    If uiTrace Then Logit.LogMulti("StudentInfo.cmd_DelStudent: Failed to export student record.")
                    Return
                End If

            Else
                'here we are un-archiving this student
                Dim ans2 As String
                ' Asks for a target school when the local school number is outside 1 to 998, or
                ' when the active-school list holds more than one entry (it contains a comma, e.g.
                ' "1, 5").
                If Not (Lcl_School.School_No > 0 AndAlso Lcl_School.School_No < 999) OrElse
                    allSchls.ListofActiveSchools.Contains(",") Then
                    'sans school no in global or is not active school OR db has multiple active schools, need to ask where to move to
                    ans = "Please enter the school # for this new student." & CRLF
                    ans &= "Valid school(s) include: " & allSchls.ListofActiveSchools & "."

                    ans2 = ""
                    ' Repeats until a valid number is entered; an empty or blank reply (which
                    ' includes Cancel) ends the handler.
                    Do While ans2.Length = 0
                        ans2 = InputBox(ans, "Student's School Number")
                        ans2 = ans2.Trim

                        If ans2.Length = 0 Then
                            '"Cancel was selected"
                            Return
                        ElseIf ParseInt(ans2, -1) = -1 Then
                            ' ParseInt returns the -1 fallback for non-numeric text, so that reply
                            ' is rejected and the loop asks again.
                            ans2 = "That is not a valid school #"
                            ShowMsg(ans2, "Invalid School # Entry")
                            ans2 = ""
                        ElseIf (", " & allSchls.ListofActiveSchools & ",").Contains(", " & ans2 & ",") = False Then
                            ' Reached when the entry is numeric but not in the list. The list is
                            ' wrapped as ", list," and searched for ", entry,", so "5" matches
                            ' within "1, 5, 12" but "1" does not match "12".
                            ans2 = "That entry is not in the list of valid school #s."
                            ShowMsg(ans2, "Invalid School # Entry")
                            ans2 = ""
                        End If
                    Loop

                    ' An accepted number longer than three characters ends the handler without an
                    ' update.
                    If ans2.Trim.Length <= 3 Then
                        ' Keeps the current school in Last_School_No and moves the student to the
                        ' chosen school.
                        ans = "Update Students Set Last_School_No = School_No, School_No = " & ans2
                    Else
                        Return
                    End If

                Else
                    ans = "Update Students Set Last_School_No = School_No, School_No = " & Lcl_School.School_No.ToString
                End If

                ' Limits the update to the saved student key.
                ans &= " Where Student_Key = " & ikey.ToString
                If uiTrace Then Logit.LogMulti("StudentInfo.cmd_DelStudent: Attempting to add student back into school: " & ans)
                Try
                    DB_Access.Run_SQL_Cmd(NA_Globals.DBType, ans)
                    SoundBeep()
                    If uiTrace Then Logit.LogMulti("StudentInfo.cmd_DelStudent: Student added back into school.")
                Catch ex As Exception
                    If uiTrace Then Logit.LogMulti("StudentInfo.cmd_DelStudent: Failed to add student back in: " & ex.Message)
                    ' When HandleError does not ask for a rethrow, the handler returns and the
                    ' lists are left unchanged.
                    rethrow = errhdlr.HandleError(ErrActions.Log_Msg_Rethrow, 235345,
                                "Error deleting/undeleting a student's records.",
                                ex, "No remedy is available.", "StudentInfo:cmd_DelStudent_Click")
                    If rethrow Then Throw
                    Return
                End Try
            End If

            'Remove the student from the student listS
            Dim i As Integer = studlst_All.Find_Index(ikey)
            ' Find_Index gives -1 when the key is not in the list; that case is only logged.
            If i = -1 Then
                If uiTrace Then Logit.LogMulti("StudentInfo.cmd_DelStudent: Student not found in student list (???).")
            Else
                ' In "Both" mode the student is left in both lists and the combo is not refreshed.
                If NA_Globals.WhichSchool = "Both" Then
                    If uiTrace Then Logit.LogMulti("StudentInfo.cmd_DelStudent: Student stays in list.")
                Else
                    studlst_All.RemoveAt(i)
                    ' studlst_cur is searched only when it holds entries, and removal happens only
                    ' if the key is found.
                    If studlst_cur.Count > 0 Then
                        i = studlst_cur.Find_Index(ikey)
                        If i <> -1 Then
                            studlst_cur.RemoveAt(i)
                        End If
                    End If
                    Update_cboStudents() 'renumber the first col (student idx) and remove all selected stuff
                    If uiTrace Then Logit.LogMulti("StudentInfo.cmd_DelStudent: Student removed from student list.")
                End If
            End If

            ' Get_Form_Index gives an index into My.Application.Windows, or -1 when no Visits
            ' window is open.
            i = Get_Form_Index("Visits")
            If i <> -1 Then
                CType(My.Application.Windows(i), Visits)("Students") = ""
            End If

            ' Moves the selection to the entry before the old one: old index 3 selects 2, while 0
            ' or -1 selects 0.
            If idx < 1 Then idx = 1
            idx -= 1
            Try
                ' prog_ctrl is True while cur_stud is replaced and the selection is cleared, and
                ' is set False only for the final assignment of idx.
                prog_ctrl = True
                cur_stud = New Student 'need to do this to pickup change in not-archived-status.

                ' If the list has shrunk below idx, for example to empty, no student is left
                ' selected.
                If idx >= cbo_Students.Items.Count Then
                    cbo_Students.SelectedIndex = -1
                Else
                    ' When the combo already sits on idx, it is first cleared so that the
                    ' assignment below is a real change of SelectedIndex.
                    If cbo_Students.SelectedIndex = idx Then cbo_Students.SelectedIndex = -1
                    prog_ctrl = False
                    cbo_Students.SelectedIndex = idx
                End If
            Catch ex As Exception
                Put2LogFile("StudentInfo.cmd_DelStudent(1): Error - " & ex.Message)
            Finally
                prog_ctrl = False
            End Try

            Return

        Catch ex As Exception
            Logit.LogMulti("StudentInfo.cmd_DelStudent: Error encountered: " & ex.Message)
            rethrow = errhdlr.HandleError(ErrActions.Log_Msg_Rethrow, 235542,
                        "Error removing a student record.",
                        ex, "No remedy is available.", "StudentInfo:cmd_DelStudent")
            If rethrow Then Throw
            Return
        Finally
            lbusy = False
        End Try

    End Sub
    ''' <summary>
    ''' Opens Loc8Pict with the current picture location in Pass_Data and reads the chosen path back
    ''' from it. A changed path is stored in cur_stud and the image is reloaded.
    ''' </summary>
    Private Sub cmd_LocatePix_Click(sender As Object, e As RoutedEventArgs) Handles cmd_LocatePix.Click
        Static lbusy As Boolean
        If lbusy Then Return
        lbusy = True
        Try
            Dim s As String
            Pass_Data = cur_stud.Picture_Loc
            Dim loc8pic As New Loc8Pict
            loc8pic.ShowDialog()

            'Pass_Data returns selected object
            ' If it's "Cancel", return unchanged
            If String.Compare(Pass_Data, "Cancel", True) = 0 Then
                Return
            End If
            ' Stores the path with the app data folder replaced by a token, e.g. uiAppPath_data &
            ' "Pix\a.jpg" becomes "[App_Path]\Pix\a.jpg".
            s = Pass_Data.Replace(uiAppPath_data, "[App_Path]\")
            ' Picking the stored path again changes nothing and does not set the "Student" flag.
            If cur_stud.Picture_Loc = s Then 'yeah, I know they could re-pick the same pix
                Return
            End If
            cur_stud.Picture_Loc = s
            Me("Student") = True
            ' The image is built from the full path in Pass_Data, not the tokenised one, because
            ' the Uri must be absolute; an empty selection removes the picture.
            If Pass_Data.Length > 0 Then
                img_Picture.Source = New BitmapImage(New Uri(Pass_Data, UriKind.Absolute))
            Else
                img_Picture.Source = Nothing
            End If
            Pass_Data = ""    'clear to avoid unintended execution of other code

        Catch ex As Exception
            Logit.LogMulti("StudentInfo.cmd_LocatePix_Click: Error _ " & ex.Message)
            rethrow = errhdlr.HandleError(ErrActions.Log_Msg_Rethrow, 235545,
                        "Error updating student picture.",
                        ex, "No remedy is available.", "StudentInfo:cmd_LocatePix_Click")
            If rethrow Then Throw
            Return
        Finally
            lbusy = False
        End Try
    End Sub


#End Region

#Region "Parent/Contact fields"

    ''' <summary>
    ''' Replaces whichever contact fills the current relationship slot with one chosen in Loc8Cntx,
    ''' then re-runs that slot's option handler to show the new contact.
    ''' </summary>
    Private Sub cmd_ContactSameAs_Click(sender As Object, e As RoutedEventArgs) Handles cmd_ContactSameAs.Click
        Static lbusy As Boolean
        Dim newly_selected_contact As Integer
        Dim relation As String = ""
        Dim altRel As String = ""
        Dim isFamily As Boolean
        If lbusy Then Return
        lbusy = True
        Try
            ' relation, as set by Find_Contact, drives both the search text and the option-button
            ' match below.
            Find_Contact(altRel, relation, isFamily)

            ' The search text is "name|relation". A blank name becomes the student's last name for
            ' Mother or Father (e.g. "Doe|Mother"), and "-" otherwise (e.g. "-|Aunt").
            Pass_Data = txt_RelName_0.Text
            If Pass_Data.Length = 0 AndAlso (relation = "Mother" Or relation = "Father") Then
                If cur_stud.Last_Name.Length > 0 Then
                    Pass_Data = cur_stud.Last_Name.Trim
                Else
                    Pass_Data = "-"
                End If
            ElseIf Pass_Data.Length = 0 Then
                Pass_Data = "-"
            End If
            Pass_Data &= "|" & relation
            Dim loc8cntx As New Loc8Cntx
            loc8cntx.ShowDialog()

            ' Loc8Cntx hands back the chosen contact key in Pass_Data; an empty value means
            ' nothing was chosen.
            If Pass_Data.Length = 0 Then Return
            newly_selected_contact = ParseInt(Pass_Data)
            Pass_Data = ""

            'Now we have the identity of a different contact for THIS contact
            '   to occupy this contact's
            '   current relationship space to this student. DO IT!!!
            GetOrCreateContact()
            ' Points the slot's contact at the chosen key and reloads its data with Get_Data.
            With GetOrCreateContact()
                .Contact_Key = newly_selected_contact
                .ContactData = .Get_Data
            End With
            Me("Contax") = True
            ' Matches relation against the option-button captions, ignoring case, and calls the
            ' checked handler directly with the matching button. If no caption matches, no handler
            ' runs.
            Select Case relation
                Case Me.opt_Relation_0.Content.ToString
                    opt_Contacts_Checked(opt_Relation_0, New RoutedEventArgs)

                Case Me.opt_Relation_1.Content.ToString
                    opt_Contacts_Checked(opt_Relation_1, New RoutedEventArgs)

                Case Me.opt_Relation_2.Content.ToString
                    opt_Contacts_Checked(opt_Relation_2, New RoutedEventArgs)

                Case Me.opt_Relation_3.Content.ToString
                    opt_Contacts_Checked(opt_Relation_3, New RoutedEventArgs)

                Case Me.opt_Relation_4.Content.ToString
                    opt_Contacts_Checked(opt_Relation_4, New RoutedEventArgs)

                Case Me.opt_DocType_0.Content.ToString
                    opt_Contacts_Checked(opt_DocType_0, New RoutedEventArgs)

                Case Me.opt_DocType_1.Content.ToString
                    opt_Contacts_Checked(opt_DocType_1, New RoutedEventArgs)

                Case Me.opt_DocType_2.Content.ToString
                    opt_Contacts_Checked(opt_DocType_2, New RoutedEventArgs)

                Case Me.opt_DocType_3.Content.ToString
                    opt_Contacts_Checked(opt_DocType_3, New RoutedEventArgs)

                Case Me.opt_DocType_4.Content.ToString
                    opt_Contacts_Checked(opt_DocType_4, New RoutedEventArgs)

            End Select
            Return
        Catch ex As Exception
            Logit.LogMulti("StudentInfo.cmd_Search_Click: Error - " & ex.Message)
            rethrow = errhdlr.HandleError(ErrActions.Log_Msg_Rethrow, 235546,
                        "Error searching for contact record.",
                        ex, "No remedy is available.", "StudentInfo:cmd_Search_Click")
            If rethrow Then Throw
            Return
        Finally
            lbusy = False
        End Try

    End Sub
    ''' <summary>
    ''' All the work is done by Del_ContactRec.
    ''' </summary>
    Private Sub cmd_DelContact_Click(sender As Object, e As RoutedEventArgs) Handles cmd_DelContact.Click
        Del_ContactRec()
    End Sub

#End Region

#Region "Allerts & Allergies"

    ''' <summary>
    ''' Adds a new alert to cur_stud.Alertz2, refreshes the counts and the list, and unlocks the
    ''' edit controls. The alert type, read before the busy check, decides whether focus goes to the
    ''' date box (types above 1) or to an emptied cbo_AA2.
    ''' </summary>
    Private Sub cmd_AA2Add_Click(sender As Object, e As RoutedEventArgs) Handles cmd_AA2Add.Click
        Static lbusy As Boolean
        Dim alert_type As Integer = Get_AlertType()
        If lbusy Then Return
        lbusy = True
        Try
            Dim new_aa2 As AlertGeneral
            cmd_AA2Add.FontWeight = FontWeights.Normal

            new_aa2 = Cre8NewAlert2()

            cur_stud.Alertz2.Add(new_aa2)
            cmd_AA2Chg.Visibility = Visibility.Hidden

            Set_AlertCounts()

            ' An index of 0 in cbo_ShowAA2s means no filter, so the list is simply refilled around
            ' the new alert.
            If cbo_ShowAA2s.SelectedIndex = 0 Then   'no filtering done
                Fill_AA2slv(new_aa2.Alert_No, False)
            Else 'currently filtered
                ' Clears the filter so the new alert can appear, then selects it by its position
                ' in disp_AlertsAllergies. If that position is out of range, the first item is
                ' selected instead.
                cbo_ShowAA2s.SelectedIndex = 0  'remove all previous filtering and show all
                Dim oldidx As Integer = disp_AlertsAllergies.FindIndex(new_aa2.Alert_No)
                ' The previous prog_ctrl value is restored rather than cleared, so a caller that
                ' had already raised it keeps it raised.
                Dim old_prog_ctrl As Boolean = prog_ctrl
                prog_ctrl = True
                Try
                    Set_Access_AA2s(False)
                    lv_AA2sList.SelectedIndex = -1
                    If alert_type > 1 Then
                        'don't try to repos to last one selected if enterring these
                    Else
                        If oldidx > -1 And oldidx < lv_AA2sList.Items.Count Then
                            lv_AA2sList.SelectedIndex = oldidx
                            lv_AA2sList.ScrollIntoView(lv_AA2sList.Items(oldidx))
                        ElseIf lv_AA2sList.Items.Count > 0 Then
                            lv_AA2sList.SelectedIndex = 0
                            lv_AA2sList.ScrollIntoView(lv_AA2sList.Items(0))
                        End If
                    End If
                    ' Now that the ctls all get entered into the
                    '   right order, make sure the last one selected is in view.
                Catch ex As Exception
                    If uiTrace Then Logit.LogMulti("StudentInfo.cmd_AA2Add_Click: Error - " & ex.Message)
                Finally
                    prog_ctrl = old_prog_ctrl
                End Try
            End If

            ' Hiding cmd_AA2Chg both before and after Set_Access_AA2s(True) keeps it hidden
            ' whatever that call does.
            cmd_AA2Chg.Visibility = Visibility.Hidden 'set by code above, but save code there
            Set_Access_AA2s(True)
            cmd_AA2Chg.Visibility = Visibility.Hidden

            If alert_type > 1 Then
                txt_AA2_Date_0.Focus()
            Else
                ' cbo_AA2 is made editable and emptied so a new allergy can be typed or picked.
                If cbo_AA2.IsReadOnly Then cbo_IsReadOnly(cbo_AA2, False)
                cbo_AA2.SelectedIndex = -1
                cbo_AA2.Text = ""
                cbo_AA2.Focus()
            End If

        Catch ex As Exception
            rethrow = errhdlr.HandleError(ErrActions.Log_Msg_Rethrow, 235516,
                        "Error creating a new Alert record for this student.",
                        ex, "No remedy is available.", "StudentInfo:cmd_AA2Add_Click")
            If rethrow Then Throw
        Finally
            lbusy = False


        End Try
    End Sub
    ''' <summary>
    ''' Opens an alert for editing. For type 2 (health history) or 3 (comment) it uses the first
    ''' alert of that kind and creates one if none exists; otherwise it uses the item selected in
    ''' the list. It then makes sure the alert has a note and selects the last note line.
    ''' </summary>
    Private Sub cmd_AA2Chg_Click(sender As Object, e As RoutedEventArgs) Handles cmd_AA2Chg.Click
        'Setttin' and findin' variables
        'fields on the screen that CAN be updated: 
        '  a) comments $ observations ("Notes"), 
        '  b) Allergy/HH cbo, 
        '  c) Health Histoy's relation to student
        Dim i As Integer = -1   'index of alert_2 being changed in cur_stud.alerts2
        Dim alert_type As Integer = Get_AlertType()
        Static lbusy As Boolean

        ' Without a selected student the handler returns before the busy flag is set.
        If lbusy OrElse StudentSelected() = False Then Return
        lbusy = True
        Try
            If alert_type > 1 Then 'changing notes/descript only, get index of first of that type w/o it in sel_alert

                i = -1 'new code indicator for not-found
                ' Takes the first match, e.g. with [allergy, health history, health history] and
                ' type 2, i becomes 1.
                For idx As Integer = 0 To cur_stud.Alertz2.Count - 1
                    If (alert_type = 2 AndAlso cur_stud.Alertz2(idx).isHealthHist) OrElse
                       (alert_type = 3 AndAlso cur_stud.Alertz2(idx).isComment) Then
                        i = idx
                        Exit For
                    End If
                Next

                If i = -1 Then 'create this type of aa2 & add it
                    Dim sel_alert As AlertGeneral = Cre8NewAlert2()
                    ' i is taken as Count before Add, so it indexes the new alert.
                    i = cur_stud.Alertz2.Count
                    cur_stud.Alertz2.Add(sel_alert)
                    Fill_AA2slv(sel_alert.Alert_No, True)
                    cmd_AA2Chg.Visibility = Visibility.Hidden
                    Set_AlertCounts()
                End If
            Else    'changing entire AA2 - get existing selected item
                If lv_AA2sList.Items.Count = 0 Then
                    Return
                ElseIf lv_AA2sList.SelectedItems.Count = 0 Then
                    ShowMsg("Please select the Allert/Allergy that you want to change.", "Alert/Allergy not Selected")
                    Return
                Else    'Get index of selected item
                    i = GetCurrentAlert2Index()
                    ' An index outside Alertz2 ends the handler with only a trace log entry.
                    If i < 0 OrElse i >= cur_stud.Alertz2.Count Then
                        If uiTrace Then Logit.LogMulti("StudentInfo:cmd_AA2Chg: Could not locate Alert selected.")
                        Return
                    End If
                End If
            End If

            'At this point, we know which alert_2 is getting changed

            'now to add a note if alert doesn't already have notes to edit
            If cur_stud.Alertz2(i).Notes.Count = 0 Then
                ' Seeds a first note with Seq_No 1, the alert's keys, the local school, the
                ' nurse's initials and today's date, so that an empty alert still has a line to
                ' edit.
                cur_stud.Alertz2(i).Notes.Add(New AlertNote)
                With cur_stud.Alertz2(i).Notes(0)
                    .Student_Key = cur_stud.Alertz2(i).Student_Key
                    .Alert_No = cur_stud.Alertz2(i).Alert_No
                    .Seq_No = 1
                    .School_No = Lcl_School.School_No
                    .NurseInitials = NA_Globals.NursesInitials
                    .DateOfEntry = Today
                End With
            End If

            cmd_AA2Chg.Visibility = Visibility.Hidden
            If alert_type > 1 Then
                ' For health history and comment types, the description grid is read-only unless
                ' OK2ChangeAA2s allows changes.
                dg_AA2_Descrip.IsReadOnly = OK2ChangeAA2s() = False
            End If

            'with changing of an aa2, set focus programatically to first note line:
            Dim aa2_descrip As New dispAA2Note

            ' Uses the selected note when there is one; otherwise aa2_descrip stays a new
            ' dispAA2Note.
            Dim sel_note_idx As Integer = disp_AA2_Descrip.FirstSelectedIndex
            If sel_note_idx > -1 Then aa2_descrip = disp_AA2_Descrip.Item(sel_note_idx)

            'This makes the current version of the note available to future updates.
            AssureAA2Additions()

            Set_Access_AA2s(True)
            ' i now indexes disp_AA2_Descrip. Only its last line is left selected, and the grid is
            ' positioned on that line with 1.
            i = disp_AA2_Descrip.Count - 1
            If i > -1 Then
                disp_AA2_Descrip.deSelectAll()
                disp_AA2_Descrip.Item(i).IsSelected = True
                dg_AA2_Descrip_LocationSet(disp_AA2_Descrip(i), 1)
            End If

            cmd_AA2Chg.Visibility = Visibility.Hidden

        Catch ex As Exception
            rethrow = errhdlr.HandleError(ErrActions.Log_Msg_Rethrow, 235517,
                        "Error updating Alert record to allow changes.",
                        ex, "No remedy is available.", "StudentInfo:cmd_AA2Chg")
            If rethrow Then Throw

        Finally
            ' The cursor is reset to the arrow on every exit path, including errors.
            Cursor = Cursors.Arrow
            lbusy = False
        End Try
    End Sub

#End Region

#End Region

#End Region

End Class
