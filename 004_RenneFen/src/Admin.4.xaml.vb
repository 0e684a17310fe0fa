' Handles the admin form's single action button, which applies one operation to the students
' selected in lst_Students. Which option button is checked picks the branch: a bulk field update
' through one SQL command, a group screening handed to a GrpScreen dialog, immunization records
' added one student at a time, or an export of the selected students to a file. Every branch first
' validates its inputs and, for updates, asks for a Yes/No confirmation that defaults to No.
' Option Compare Text makes string comparisons here, such as Select Case on the screening type and
' the "Y" and "SYS" tests, ignore case.
Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports NAV4_DBAcc

Partial Public Class Admin
    Inherits System.Windows.Window

#Region "Event Handlers"


    Private Sub cmd_DoIt_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles cmd_DoIt.Click

        ' AssignType serves three roles below: the selected field key in the update branch, the
        ' index of "(" in the screening branch, and the count of exported keys in the export
        ' branch.
        Dim AssignType As Integer
        Dim grp As Integer
        Dim Key As Integer
        Dim item As Integer
        ' sItemsText is reused as user message text, SQL text, screening type name, student list
        ' and export file path, so each branch sets it before reading it.
        Dim sItemsText As String = ""
        Dim msg As String
        Dim screen_date As Date
        Dim rc As Integer
        Dim records As Long
        Dim list_selected As Integer
        Dim student_key As Integer
        Dim ins_type As String
        Dim value As String
        Dim strPrompt As String
        Dim rslt As MessageBoxResult
        Dim screen_meas As String
        Dim screen_note As String
        Dim screener As String
        Dim scrn As Screening
        Dim group As GrpScreen
        Dim imm As Immunizations

        Try


            '-----------------------------------------------------------------------------------------------------
            list_selected = Me.lst_Students.SelectedItems.Count
            ' With nothing selected, no branch runs and nothing is changed.
            If list_selected = 0 Then
                sItemsText = "Please Select the students that you want to change."
                ShowMsg(sItemsText, "No students Selected")
                Exit Sub
            End If

            If uiTrace Then Logit.LogMulti("Admin.cmd_Doit: Entering")
            '-----------------------------------------------------------------------------------------------------
            If opt_Acts_0.IsChecked = True Then
                ' grp is read here only to detect an empty field selection (-1); later it is
                ' reused as a list index.
                grp = Me.cbo_Assign_0.SelectedIndex
                If grp = -1 Then
                    sItemsText = "Please select an item in the 'Value' listbox."
                    ShowMsg(sItemsText, "Value not Specified")
                    Exit Sub
                End If

                ' The selected item's key, not its position, chooses the Select Case branch, so
                ' the combo box keys must match the case numbers below.
                AssignType = CntrlHelpers.Get_cbo_SelectedKey(cbo_Assign_0)
                value = CntrlHelpers.Get_cbo_SelectedText(cbo_Assign_Value)

                msg = "Are you sure that you want to assign "

                Select Case AssignType
                    Case 0  ' School No
                        ' School numbers are written into the SQL without quotes, so only the
                        ' first word of the display text is kept. The old number is moved to
                        ' Last_School_No, and the teacher is cleared to -1 because it belongs to
                        ' the old school.
                        value = First_Word(value)
                        sItemsText = "Update Students Set Last_School_No = School_No, " &
                                     "School_No = " & value & ", Teacher_Key = -1"
                        msg &= "School Number: " & value

                    Case 1  ' Grade
                        ' Grade text is converted to a number, and the stored value is the year
                        ' the student started kindergarten for that grade. Key keeps the numeric
                        ' grade so the in-memory list can be updated after the SQL runs.
                        Key = SharedFns.Convert_Grade(value)
                        item = Get_Yr_Started_K(CShort(Key))
                        value = item.ToString
                        sItemsText = "Update Students Set Yr_Started_K = " & value
                        msg = msg & "Grade: " & SharedFns.Convert_Grade(Key)

                    Case 2  ' Teacher
                        ' Teacher uses the key of the chosen value, not its text; Key is reused
                        ' after the update to mirror the change into studlst_All.
                        Key = CntrlHelpers.Get_cbo_SelectedKey(cbo_Assign_Value)
                        sItemsText = "Update Students Set Teacher_Key = " & Key.ToString
                        msg = msg & "Teacher: '" & value & "'"

                    Case 3  ' Insurance Type
                        ' The prompt label comes from the "Custom2" list parameter and falls back
                        ' to "Insurance Type" when that parameter is blank.
                        ins_type = clsListParams.Value("Global", "Custom2").Trim
                        If ins_type.Length = 0 Then ins_type = "Insurance Type"
                        sItemsText = "Update Students Set Insurance_Type = '" & GenDB.Double_Quotes(value) & "'"
                        msg = msg & ins_type & ": '" & value & "'"

                    Case 4  ' Gender
                        ' Appending "?" guarantees one character: "Female" gives "F", and an empty
                        ' value gives "?".
                        value = (value & "?").Substring(0, 1)
                        sItemsText = "Update Students Set Gender = '" & GenDB.Double_Quotes(value) & "'"
                        msg = msg & "Gender: '" & value & "'"

                    Case 6, 7, 8, 9  ' Custom - Yes/No
                        ' The column number is AssignType - 5, so key 7 updates CustomYN_2 and key
                        ' 9 updates CustomYN_4.
                        sItemsText = "Update Students Set CustomYN_" & (AssignType - 5).ToString
                        sItemsText = sItemsText & " = " & _
                                     (GenDB.Prep_Fld(NA_Globals.DBType, ("Y" = (value & "N").Substring(0, 1))))
                        msg = msg & Get_cbo_SelectedText(cbo_Assign_0) & " as "
                        If "Y" = (value & "N").Substring(0, 1) Then
                            msg = msg & "Yes"
                        Else
                            msg = msg & "No"
                        End If

                    Case 10  ' Custom
                        sItemsText = "Update Students Set Custom = '" & GenDB.Double_Quotes(value) & "'"
                        msg = msg & Get_cbo_SelectedText(cbo_Assign_0) & " as '" & value & "'"

                    Case 11  ' Insurance Type
                        sItemsText = "Update Students Set Insurance_Type = '" & GenDB.Double_Quotes(value) & "'"
                        msg = msg & Get_cbo_SelectedText(cbo_Assign_0) & " as '" & value & "'"

                    Case 12  ' Custom2
                        sItemsText = "Update Students Set Custom2 = '" & GenDB.Double_Quotes(value) & "'"
                        msg = msg & Get_cbo_SelectedText(cbo_Assign_0) & " as '" & value & "'"

                    Case 13  ' Custom4
                        sItemsText = "Update Students Set Custom4 = '" & GenDB.Double_Quotes(value) & "'"
                        msg = msg & Get_cbo_SelectedText(cbo_Assign_0) & " as '" & value & "'"


                End Select

                ' The count is the number of selected list items, not the number of rows the
                ' command will touch.
                msg = msg & " for " & list_selected.ToString
                If list_selected = 1 Then
                    msg = msg & " student?"
                Else
                    msg = msg & " students?"
                End If
                If uiTrace Then Logit.LogMulti("Admin.cmd_Doit: Prompt -- " & msg)
                ' MessageBoxResult.No is the default, so pressing Enter cancels.
                rslt = MessageBox.Show(msg, "Verify Assignment", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No)

                If rslt = MessageBoxResult.No Then
                    Exit Sub
                End If
                ' The Where clause is added only after the user confirms, so cancelling leaves the
                ' statement unused.
                sItemsText = sItemsText & " Where " & GetStudentKeys("Students")
                If uiTrace Then Logit.LogMulti("Admin.cmd_Doit: SQL -- " & sItemsText)

                Try
                    ' Key 5 has no Case above and never runs a command. records then keeps its
                    ' initial 0, so the success message reports 0 records.
                    If AssignType <> 5 Then DB_Access.Run_SQL_Cmd(NA_Globals.DBType, sItemsText, rc, records)
                    If uiTrace Then Logit.LogMulti("Admin.cmd_Doit: rc=" & rc.ToString)

                    ' records is read here as the row count filled in by Run_SQL_Cmd.
                    If records = 1 Then
                        sItemsText = "One student record was updated."
                    Else
                        sItemsText = records.ToString & " student records were updated."
                    End If
                    ShowMsg(sItemsText, "Successful Update")

                    ' Only grade and teacher are copied into studlst_All, so the cached list
                    ' matches the database without a reload. Other fields stay as they were in
                    ' memory.
                    If AssignType = 1 OrElse AssignType = 2 Then
                        For item = 0 To lst_Students.Items.Count - 1
                            Dim lstitem As ListBoxItem = CType(lst_Students.Items(item), ListBoxItem)
                            If lstitem.IsSelected Then
                                ' Tags that do not parse give -1, and keys of 0 or less are
                                ' skipped, so Find_Index is only called with positive keys.
                                student_key = SharedFns.ParseInt(lstitem.Tag.ToString, -1)
                                If student_key > 0 Then
                                    grp = studlst_All.Find_Index(student_key)
                                    If AssignType = 1 Then
                                        ' For grade, Key holds the numeric grade from
                                        ' Convert_Grade, not the kindergarten year written to the
                                        ' database.
                                        studlst_All.Item(grp).Grade = CType(Key, Short)
                                    Else
                                        studlst_All.Item(grp).Teacher_Key = Key
                                    End If
                                End If
                            End If
                            lstitem = Nothing
                        Next
                    End If

                Catch ex As Exception
                    ' Failures are reported under code 235212, and HandleError's result decides
                    ' whether the exception also goes to the outer handler.
                    If uiTrace Then Logit.LogMulti("Admin.cmd_Doit(0): Error - " & ex.Message)
                    sItemsText = "Problem encountered trying to Update the Student data."
                    sItemsText = sItemsText & CRLF & "Student data not Changed!"
                    sItemsText = sItemsText & CRLF & CRLF & ex.Message
                    rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Report, 235212, _
                                        sItemsText, ex, "No remedy is available.", "Admin:cmd_Doit_Click")
                    If rethrow Then Throw
                End Try

            ElseIf opt_Acts_1.IsChecked = True Then
                sItemsText = Get_cbo_SelectedText(cbo_Assign_1)
                sItemsText = sItemsText.Trim
                If sItemsText.Length = 0 Then
                    sItemsText = "Please select the type of Screening."
                    ShowMsg(sItemsText, "Screening not Specified")
                    Exit Sub
                End If

                ' The screening name may carry a measure in brackets. For "Vision (Far)", "(" is
                ' at index 7, and the measure becomes "Far" once ")" is removed and the text
                ' trimmed. The type text is then cut back at index 7 and trimmed. A "(" in the
                ' last position gives an empty measure.
                AssignType = sItemsText.IndexOf("("c)
                If AssignType > -1 Then
                    If AssignType < sItemsText.Length - 1 Then
                        screen_meas = sItemsText.Substring(AssignType + 1)
                        screen_meas = screen_meas.Replace(")", "")
                        screen_meas = screen_meas.Trim
                    Else
                        screen_meas = ""
                    End If

                    sItemsText = MaxLength(sItemsText, AssignType)
                    sItemsText = sItemsText.Trim
                Else
                    screen_meas = ""
                End If

                value = txt_Assign_0.Text.Trim
                If value.Length = 0 Then
                    sItemsText = "Please enter a Screening date."
                    ShowMsg(sItemsText, "Screening Date Required")
                    Exit Sub
                End If
                ' IsDate is checked before CDate, so CDate never sees text it cannot convert.
                If Not IsDate(value) Then
                    sItemsText = "Please enter a valid Screening date."
                    ShowMsg(sItemsText, "Screening Date Invalid")
                    Exit Sub
                End If
                screen_date = CDate(value)
                ' Prep_Fld formats the date as a literal for the Delete statement below.
                value = GenDB.Prep_Fld(screen_date)

                ' This Delete statement is not run here; it is stored in the GrpScreen dialog as
                ' SQL_Statement.
                ins_type = "Delete From Screenings Where Student_Key = 999999 And Screening_Type = '"
                ins_type = ins_type & GenDB.Double_Quotes(sItemsText) & "' And Screening_Date = " & value

                ' Let's clean out previous screening measurements, if any
                Select Case sItemsText
                    ' Because of Option Compare Text, "vision" or "VISION" also match this case.
                    ' Vision filters on the bracketed measure.
                    Case "Vision"
                        ins_type = ins_type & " And Screening_Measure = '" & GenDB.Double_Quotes(screen_meas) & "'"
                        screen_note = screen_meas

                    Case "Hearing"
                        ' Hearing uses the "db_Level" list parameter as its measure and falls back
                        ' to "20" when that parameter is blank.
                        screen_note = clsListParams.Value("Global", "db_Level").Trim
                        If screen_note.Length = 0 Then screen_note = "20"
                        ins_type = ins_type & " And Screening_Measure = '" & GenDB.Double_Quotes(screen_note) & "'"

                    Case "Spinal"
                        screen_note = "Scoliometer"
                        ins_type = ins_type & " And Screening_Measure = 'Scoliometer'"

                    Case "Acanthosis", "Dental", "Head Lice"
                        screen_note = "Visual"
                        ins_type = ins_type & " And Screening_Measure = 'Visual'"

                    ' Other screening types add no measure filter and get an empty note.
                    Case Else
                        screen_note = ""
                End Select

                group = New GrpScreen
                group.SQL_Statement = ins_type

                strPrompt = "You have requested to record a " & sItemsText
                If screen_meas.Length > 0 Then strPrompt = strPrompt & " (" & screen_meas & ")"
                strPrompt = strPrompt & " Screening"
                strPrompt = strPrompt & " for " & "###"
                If list_selected = 1 Then
                    strPrompt = strPrompt & " student"
                Else
                    strPrompt = strPrompt & " students"
                End If
                strPrompt = strPrompt & " on " & screen_date.ToString("M/dd/yy") & "." & CRLF

                ' "SYS" (any case) means the login has no personal initials, so the school's nurse
                ' initials are used instead.
                If NA_Globals.NursesInitials = "SYS" Then
                    screener = Lcl_School.Nurse_Initials.Trim
                Else
                    screener = NA_Globals.NursesInitials.Trim
                End If
                ' The screening is refused without initials, before any dialog is shown, because
                ' Administered_By would otherwise be blank.
                If screener.Length = 0 Then
                    sItemsText = "No initials for the screener were found (school " & Lcl_School.School_No.ToString & ")."
                    ShowMsg(sItemsText, "Screening Initials Required")
                    Exit Sub
                End If
                strPrompt = strPrompt & "Administered by: " & screener
                group.DisplayText = strPrompt

                ' This record is a template shared by every selected student. Student_Key -1 marks
                ' it as not yet tied to a student, and it defaults to a completed, passed,
                ' unreferred screening.
                scrn = New Screening
                With scrn
                    .Student_Key = -1
                    .Screening_Type = sItemsText
                    .Screening_Date = screen_date
                    .Administered_By = screener
                    .Completed = True
                    .Referred = False
                    .Under_Care = ""
                    .Condition = ""
                    .Notes = "Group Screening"
                    .Result = "Pass"
                    .School_No = Lcl_School.School_No
                End With

                scrn = SetScrnTemplate(scrn, sItemsText, screen_note, "", "")
                ' The template is flattened to a tab-separated string with Text(Chr(9)) so the
                ' dialog receives it as plain text.
                group.ScrnTemplate = scrn.Text(CStr(Convert.ToChar(9)))

                ' The student list is built as "name|key" entries, each ending in a tab. For
                ' example, two students give "StudentA|42<tab>StudentB|57<tab>". Items whose
                ' displayed text is blank are left out.
                sItemsText = ""
                For item = 0 To lst_Students.Items.Count - 1
                    Dim lstitem As ListBoxItem = CType(lst_Students.Items(item), ListBoxItem)
                    If lstitem.IsSelected Then
                        value = lstitem.Content.ToString.Trim
                        If value.Length > 0 Then
                            sItemsText = sItemsText & value & "|"
                            sItemsText = sItemsText & lstitem.Tag.ToString & vbTab
                        End If
                    End If
                    lstitem = Nothing
                Next
                group.StudentList = sItemsText
                ' The dialog is modal, so this handler waits for it to close before the outer
                ' Finally resets the cursor.
                group.ShowDialog()


            ElseIf opt_Acts_2.IsChecked = True Then
                sItemsText = Get_cbo_SelectedText(cbo_Assign_2)
                sItemsText = sItemsText.Trim
                If sItemsText.Length = 0 Then
                    sItemsText = "Please select the type of Immunization."
                    ShowMsg(sItemsText, "Immunization not Specified")
                    Exit Sub
                End If

                value = txt_Assign_1.Text.Trim
                If value.Length = 0 Then
                    sItemsText = "Please enter an Immunization date."
                    ShowMsg(sItemsText, "Immunization Date Required")
                    Exit Sub
                End If
                If Not IsDate(value) Then
                    sItemsText = "Please enter a valid Immunization date."
                    ShowMsg(sItemsText, "Immunization Date Invalid")
                    Exit Sub
                End If
                screen_date = CDate(value)

                msg = "Are you sure that you want to record a '" & sItemsText & "' Immunization "
                msg = msg & " for " & list_selected.ToString
                If list_selected = 1 Then
                    msg = msg & " student"
                Else
                    msg = msg & " students"
                End If
                msg = msg & " on " & screen_date.ToString("M/dd/yy") & "?"
                rslt = MessageBox.Show(msg, "Verify Immunization", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No)

                If rslt = MessageBoxResult.No Then
                    Exit Sub
                End If
                ' Make sure we've got the immunization Key before setting the wait cursor.
                Key = CntrlHelpers.Get_cbo_SelectedKey(cbo_Assign_2)

                Me.Cursor = Cursors.Wait
                imm = New Immunizations

                ' records counts only successful adds and is used both for the final summary and
                ' for the error messages.
                records = 0
                Try
                    For item = 0 To lst_Students.Items.Count - 1
                        Dim lstitem As ListBoxItem = CType(lst_Students.Items(item), ListBoxItem)
                        If lstitem.IsSelected Then
                            student_key = SharedFns.ParseInt(lstitem.Tag.ToString, -1)
                            If student_key > 0 Then
                                ' DB_AddNext returns 0 on success, 1 when the student has an
                                ' exemption for the series, and any other code for a failure.
                                rc = imm.DB_AddNext(student_key, CType(Key, Short), screen_date)
                                If rc = 0 Then
                                    records = records + 1
                                Else
                                    ' An exemption skips only this student and the loop goes on. A
                                    ' student with a non-positive key is skipped without any
                                    ' message.
                                    If rc = 1 Then  ' duplicate exemption code
                                        sItemsText = Get_lst_ItemText(lst_Students, item) & " could not be recorded as immunized" & CRLF
                                        sItemsText = sItemsText & "since this student has an exemption for this series." & CRLF & CRLF
                                        sItemsText = sItemsText & "You will have to add this record in the 'Student Info' form." & CRLF & CRLF
                                        sItemsText = sItemsText & "The process will continue for other students."
                                        ShowMsg(sItemsText, "Exemption Record Found")
                                    Else
                                        ' numberth is given records + 1, which counts successful
                                        ' adds only, so earlier exempted students do not shift it.
                                        ' Exit Sub still runs the Finally blocks, so the cursor is
                                        ' restored.
                                        sItemsText = "A problem was encountered when trying to update the "
                                        sItemsText = sItemsText & numberth(records + 1) & " student." & CRLF
                                        sItemsText = sItemsText & "The process will terminate."
                                        MessageBox.Show(sItemsText, "Database Update Error", _
                                                       MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
                                        Exit Sub
                                    End If
                                End If
                            End If
                        End If
                        lstitem = Nothing
                    Next
                Catch ex As Exception
                    ' The cursor is reset before the message box so the user does not see a wait
                    ' cursor over the dialog. The error is logged under code 235213.
                    If uiTrace Then Logit.LogMulti("Admin.cmd_Doit(2): Error - " & ex.Message)
                    Me.Cursor = Cursors.Arrow
                    sItemsText = "A problem was encountered when trying to update the "
                    sItemsText = sItemsText & numberth(records + 1) & " student." & CRLF
                    sItemsText = sItemsText & "Error: " & ex.Message & CRLF & CRLF
                    sItemsText = sItemsText & "The process will terminate."
                    MessageBox.Show(sItemsText, "Database Update Error", _
                                   MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
                    rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Log, 235213, _
                                        sItemsText, ex, "No remedy is available.", "Admin:cmd_Doit_Click")
                    If rethrow Then Throw
                    ' Leaving here skips the summary, so a partial run reports only through the
                    ' error message.
                    Exit Sub
                Finally
                    Me.Cursor = Cursors.Arrow
                End Try

                ' Zero added records is shown as a failure, even when every selected student was
                ' skipped as exempt.
                If records > 0 Then
                    If records = 1 Then
                        sItemsText = "1 student immunization record was added."
                    Else
                        sItemsText = records.ToString & " student immunization records were added."
                    End If
                    ShowMsg(sItemsText, "Successful Group Immunization")
                Else
                    sItemsText = "No Student immunization records were added!"
                    MessageBox.Show(sItemsText, "Group Immunization Failed", _
                                   MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
                End If

            ElseIf opt_Acts_3.IsChecked = True OrElse opt_Acts_4.IsChecked = True Then
                '--------------------------------------------------------------------------------------------
                If opt_Acts_3.IsChecked = True Then
                    ' Option 3 and option 4 each read the file name from their own text box.
                    sItemsText = Me.txt_Export2_0.Text.Trim
                Else
                    sItemsText = Me.txt_Export2_1.Text.Trim
                End If
                If sItemsText.Length = 0 Then
                    sItemsText = "Please enter a filename in which to save these student records."
                    ShowMsg(sItemsText, "No File Specified")
                    Exit Sub
                End If
                If System.IO.File.Exists(sItemsText) Then
                    ins_type = "That filename already exists." & CRLF
                    ins_type = ins_type & "Do you want to over-write the contents of this file?"
                    rslt = MessageBox.Show(ins_type, "Over-write File?", MessageBoxButton.YesNo, _
                                          MessageBoxImage.Question, MessageBoxResult.No)
                    If rslt = MessageBoxResult.No Then
                        Exit Sub
                    End If
                    ' The existing file is handed to Kill_Rpt only after the user agrees to
                    ' overwrite it. Its return code is not checked.
                    rc = SharedFns.Kill_Rpt(sItemsText, True)
                End If

                Me.Cursor = Cursors.Wait

                ' Form Student Key list
                ins_type = ""
                ' AssignType now counts the keys collected, and that count is used in the success
                ' message.
                AssignType = 0
                For item = 0 To lst_Students.Items.Count - 1
                    Dim lstitem As ListBoxItem = CType(lst_Students.Items(item), ListBoxItem)
                    If lstitem.IsSelected Then
                        student_key = SharedFns.ParseInt(lstitem.Tag.ToString, -1)
                        If student_key > 0 Then
                            If ins_type.Length > 0 Then ins_type = ins_type & ", "
                            ins_type = ins_type & student_key.ToString
                            AssignType = AssignType + 1
                        End If
                    End If
                    lstitem = Nothing
                Next
                ' The keys become an IN list such as " IN(42, 57)". With no positive keys,
                ' ins_type stays empty when passed to Export_Students.
                If ins_type.Length > 0 Then ins_type = " IN(" & ins_type & ")"

                ' screen_meas is reused as the "Yes"/"No" HIPAA flag passed to Export_Students.
                If opt_Acts_4.IsChecked = True Then ' HIPAA-compliant Export
                    screen_meas = "Yes"
                Else
                    screen_meas = "No"
                End If
                If Export_Students(ins_type, sItemsText, screen_meas) Then
                    ' The count shown is the number of keys collected, not a count returned by
                    ' Export_Students. For 1 the plural "s" is dropped.
                    sItemsText = AssignType.ToString & " student record" & (If(AssignType = 1, "", "s")).ToString & " written to file."
                    ShowMsg(sItemsText, "Data Export Successful!")
                    ' After a HIPAA export, a rebuild is signalled with "RBld". Administrators
                    ' send it through the open AdminCP window's Remote_Cmd. Other users send it
                    ' through the StartUp window, used as a ControlPanel. Nothing is sent if that
                    ' window is not open.
                    If opt_Acts_4.IsChecked = True Then
                        If NA_Globals.IsAdministrator Then
                            grp = CntrlHelpers.Get_Form_Index("AdminCP")
                            If grp > -1 Then DirectCast(My.Application.Windows(grp), AdminCP).Remote_Cmd = "RBld"

                        Else
                            grp = CntrlHelpers.Get_Form_Index("StartUp")
                            If grp > -1 Then DirectCast(My.Application.Windows(grp), ControlPanel)("RBld") = ""
                        End If

                        ' The student list is then retrieved again, as if the Retrieve button had
                        ' been clicked.
                        cmd_Retrieve_Click(cmd_Retrieve, New RoutedEventArgs)

                    End If
                Else
                    sItemsText = "No student records were put to file."
                    MessageBox.Show(sItemsText, "Data Export Failed", _
                    MessageBoxButton.OK, MessageBoxImage.Exclamation, MessageBoxResult.OK)
                End If


                '--------------------------------------------------------------------------------------------
                ' Else - no option selected 
                ' Cannot fall to this point unless option is selected
            End If

        Catch ex As Exception
            ' Errors not handled by an inner Try end up here under code 235551, including any an
            ' inner handler chose to rethrow.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Report, 235551, _
                                        "Error updating database.", ex, "No remedy is available.", _
                                        "Admin:cmd_DoIt_Click")
            If rethrow Then Throw
            Exit Sub
        Finally
            ' This Finally runs on every exit, including the early Exit Sub validation returns, so
            ' the wait cursor is never left on.
            Me.Cursor = Cursors.Arrow
        End Try

    End Sub

#End Region    ' Event Handlers Methods

End Class
