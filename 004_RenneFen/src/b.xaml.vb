' Handles the Admin window's staff and immunization buttons, and Option Compare Text makes string
' comparisons here, such as the button caption and "[New Imm.]" tests, ignore case. Adding a staff
' member writes a placeholder Teacher to the database first and only then puts it in
' Teacherlst_All and selects it in cbo_Teachers. Archiving and deleting both refuse while students
' are assigned, change the Teachers table, and then remove the teacher from Teacherlst_All and
' rebind the combo so the selection falls on a neighbour. The immunization edit button switches
' between edit and save modes; on save it keeps the grid rows (disp_ImmReqs) and the records
' (Immunz_All) matched by index, writes them in a transaction and reloads the records through
' LoadImms. Every handler uses a Static Busy flag that ignores re-entry and is cleared in Finally,
' so it is cleared even after an Exit Sub inside the Try.
Option Compare Text
Imports System.Data.OleDb
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports NAV4_DBAcc
Imports ProjStuf
Partial Public Class Admin
    Inherits System.Windows.Window



#Region "Staff Tab Data and Controls"


#Region "Adding/Deleting Staff"

    ''' <summary>
    ''' Builds a placeholder teacher named "(New Teacher)" with one teacher contact; because the
    ''' database insert comes before Teacherlst_All.Add, a failed insert leaves both the list and
    ''' the combo unchanged.
    ''' </summary>
    Private Sub cmd_StaffAdd_Click(eventSender As Object, eventArgs As RoutedEventArgs) Handles cmd_StaffAdd.Click

        ' Static locals in an instance method keep their value between calls on the same window,
        ' so a second click while this runs, or while one of its message boxes is open, returns at
        ' once.
        Static Busy As Boolean
        If Busy Then Exit Sub
        Busy = True

        Try
            'this process is run by clicking the Add Teacher button

            'all new teachers are assumed to be active!
            current_Teacher = New Teacher

            'get school id (CLevel_No) as chosen by user from the school combo.
            If NA_Globals.IsAdministrator Then
                Dim st As String
                ' The school number must be non-empty and numeric before CShort converts it; a
                ' number outside the Short range makes CShort throw, and the outer Catch reports
                ' that.
                st = First_Word(cbo_School_No.Text)
                If st.Length = 0 Then
                    st = "Please select a School number on the 'School Info' tab."
                    st = st & CRLF & "Every teacher must be associated with a school."
                    SharedFns.ShowMsg(st, "No School Selected")
                    Exit Sub
                End If
                If Not IsNumeric(st) Then
                    st = "Please select a Valid School number on the 'School Info' tab."
                    st = st & CRLF & "Every teacher must be associated with a school number."
                    SharedFns.ShowMsg(st, "No School Selected")
                    Exit Sub
                End If
                current_Teacher.School_No = CShort(st)
            Else
                ' Users who are not administrators always add teachers to their own school,
                ' tLcl_School.
                current_Teacher.School_No = tLcl_School.School_No
            End If
            current_Teacher.Last_Name = "(New Teacher)"

            'assign and add new contact info (to list and db)
            current_Contact = New ContLink
            ' The contact is marked as a teacher contact and added to Contax before DB_AddRec, so
            ' it is part of the record written to the database.
            With current_Contact
                .Source_Type = "T"
                .Contact_Type = "Teacher"
            End With

            current_Teacher.Contax.Add(current_Contact)

            'now add to archives
            Try
                ' On failure the handler reports error 235203 and exits, so the new teacher never
                ' reaches Teacherlst_All; the rethrow flag returned by HandleError decides whether
                ' the exception also propagates.
                Teacherlst_All.DB_AddRec(current_Teacher)

            Catch ex As Exception
                Dim st As String
                st = "Problem encountered when adding Teacher record." & CRLF
                st = st & "Error:" & ex.Message & CRLF & CRLF
                st = st & "This teacher has not been Added!"
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.No_Remedy, 235203, st, ex,
                                "No remedy is available.", "Admin:cmd_AddDel_Click")
                If rethrow Then Throw

                Exit Sub
            End Try

            'add teacher record to the Teacherlst_All
            Teacherlst_All.Add(current_Teacher)
            'last but not least, add to list on forms and select current teacher
            cbo_Teachers.Items.Refresh()
            ' Items.Refresh makes the combo re-read Teacherlst_All, so the new teacher is in its
            ' items by the time it is selected here.
            cbo_Teachers.SelectedItem = current_Teacher

            'don't always need to do this, internally checks focus
            txt_RelName_0.Focus()

        Catch ex As Exception
            ' Catches anything outside the insert step, such as a CShort overflow, and reports it
            ' as error 235205.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.No_Remedy, 235205,
                                "Error adding a teacher record.", ex,
                                "No remedy is available.", "Admin:cmd_StaffAdd_Click")
            If rethrow Then Throw

        Finally
            Busy = False
        End Try

    End Sub

    ''' <summary>
    ''' Archiving marks a teacher with School_No 999 and keeps the same Teacher_Key; the teacher
    ''' then leaves the active list unless school 999 is itself listed in allSchls.
    ''' </summary>
    Private Sub cmd_StaffArchive_Click(eventSender As Object, eventArgs As RoutedEventArgs) Handles cmd_StaffArchive.Click

        ' Same re-entry guard as the add handler; the early Exit Sub statements below sit inside
        ' the Try, so Finally still clears Busy.
        Static Busy As Boolean
        If Busy Then Exit Sub
        Busy = True

        'this process is run by clicking the Archive Staff member button  when >>unchecked<<
        Dim st As String
        Dim result As Integer
        Dim deleted_rec As Boolean = False

        Try
            'don't try to delete an invalid record
            If cbo_Teachers.SelectedIndex = -1 Then Exit Sub

            'don't try to 'delete' an archived record
            If current_Teacher.School_No = 999 Then
                st = "This staff member has already been archived." & CRLF
                st = st & "This staff member cannot be archived again."
                SharedFns.ShowMsg(st, "No Operation to Perform")
                Exit Sub
            End If

            'get user confirmation to archive
            st = CType(cbo_Teachers.SelectedItem, Teacher).FullName
            st = "Are you sure you want to archive '" & st & "'?"
            ' MessageBoxResult.No is the default result, so pressing Enter declines the archive.
            If MessageBox.Show(st, "Verify Archive", MessageBoxButton.YesNo,
                               MessageBoxImage.Question,
                               MessageBoxResult.No) = MessageBoxResult.No Then
                Exit Sub
            End If

            'determine if active students are assigned to staff member
            'if any, then let user know that they need to re-assign before
            'archiving 
            result = Teacherlst_All.NumStudents(current_Teacher.Teacher_Key)
            ' NumStudents returns -1 when the database lookup fails and a count otherwise; for
            ' example 1 gives "1 student" and 3 gives "3 students" in the message below.
            If result = -1 Then
                'database error
                st = "Problem encountered when verifying that this teacher" & CRLF
                st = st & "has no assigned students." & CRLF
                st = st & "This teacher cannot be archived at this time."
                SharedFns.ShowMsg(st, "Database retrieval error")
                Exit Sub
            End If
            If result > 0 Then
                st = "This teacher has " & result.ToString & " student"
                If result > 1 Then st = st & "s"
                st = st & " associated with him/her." & CRLF
                st = st & "You must replace this teacher with another one for" & CRLF
                st = st & "each of his/her students." & CRLF & CRLF
                st = st & "This teacher cannot be archived at this time."
                SharedFns.ShowMsg(st, "Teacher has Students")
                Exit Sub
            End If

            'delete or 'archive' (alter school_no) depending on whether an
            'archived record already exists.
            'Archived teachers must retain same teacher_key
            Try
                'determine if archived table has the record we want to delete.
                'If so, then we don't need to change its the school_no. Just delete
                'the record. Otherwise, we need to change the school_no.
                st = "Teacher_Key = " & current_Teacher.Teacher_Key.ToString & " And School_No = 999"
                ' Two paths keep Teacher_Key unchanged for the archived copy. For a teacher with
                ' key 57 at school 12, if a row (57, 999) already exists then row (57, 12) is
                ' deleted and deleted_rec is set; otherwise row (57, 12) is updated in place to
                ' (57, 999).
                If DB_Access.RowsExist(NA_Globals.DBType, "Teachers", st) Then
                    'the archived record exists, now use the generalized DB_Delete method.
                    'So, we simply delete the "current" record, leaving the matching
                    'archived record in place.
                    Teacherlst_All.DB_Delete(NA_Globals.DBType, current_Teacher.Teacher_Key, current_Teacher.School_No)
                    deleted_rec = True
                Else
                    'the archived record does not exist so change school_no 
                    'in the current record. The record must have the original
                    'teacher_key!

                    Dim Succ As Integer = 0
                    Dim rows As Long = 0
                    st = "Update Teachers Set School_No = 999"
                    st = st & " Where Teacher_Key = " & current_Teacher.Teacher_Key.ToString
                    st = st & " And School_No = " & current_Teacher.School_No.ToString
                    DB_Access.Run_SQL_Cmd(NA_Globals.DBType, st, Succ, rows)
                    ' Success needs a zero result code and exactly one affected row; in every
                    ' other case the message is shown and the in-memory teacher keeps its old
                    ' School_No.
                    If Succ <> 0 OrElse rows <> 1 Then
                        st = "Problem encountered when archiving this teacher." & CRLF
                        st = st & "Error code is " & Succ.ToString & "." & CRLF
                        st = st & "This teacher cannot be archived at this time."
                        SharedFns.ShowMsg(st, "Database Update error")
                        Exit Sub
                    End If

                    ' Keeps the in-memory teacher in step with the row that was just updated.
                    current_Teacher.School_No = 999
                End If

            Catch ex As Exception
                st = "Problem encountered when archiving this teacher." & CRLF
                st = st & "Error" & ex.Message & CRLF & CRLF
                st = st & "This teacher has not been archived!"
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.No_Remedy, 235204, st, ex,
                        "No remedy Is available.", "Admin:Admin_cmd_StaffArchive_Click")
                If rethrow Then Throw

                Exit Sub
            End Try

            ' The teacher leaves the list when its row was deleted, or when school 999 is not
            ' among allSchls; otherwise it stays listed with School_No 999, and the error brush on
            ' txt_RelName_0 marks it.
            If deleted_rec OrElse Not allSchls.Contains(999) Then

                'delete from "current" collection Teacherlst_All
                result = Teacherlst_All.Get_Index(current_Teacher.Teacher_Key)
                ' Looks up the teacher's position by key and keeps that position in result, which
                ' picks the row selected next.
                Teacherlst_All.RemoveAt(result)

                ' Setting ItemsSource to Nothing and then back forces the combo to rebuild its
                ' items from the changed collection.
                cbo_Teachers.ItemsSource = Nothing
                cbo_Teachers.ItemsSource = Teacherlst_All

                ' When the list is now empty, a blank teacher for the local school and an empty
                ' contact take its place, and Fill_Teacher_Info refreshes the form from them.
                If cbo_Teachers.Items.Count() = 0 Then
                    current_Teacher = New Teacher
                    current_Teacher.School_No = tLcl_School.School_No

                    current_Contact = New ContLink

                    Fill_Teacher_Info()
                Else
                    ' Keeps the selection in range: with 5 teachers, removing the one at index 4
                    ' leaves 4, so result 4 becomes 3, the new last item. Setting -1 first makes
                    ' sure the selection changes even when the index stays the same.
                    If result >= cbo_Teachers.Items.Count() Then result = cbo_Teachers.Items.Count() - 1
                    cbo_Teachers.SelectedIndex = -1
                    cbo_Teachers.SelectedIndex = result
                End If
            Else
                Me.txt_RelName_0.Background = brush_Error
            End If

        Catch ex As Exception

            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.No_Remedy, 235205,
                                "Error archiving a teacher record.", ex,
                                "No remedy is available.", "Admin:cmd_StaffArchive_Click")
            If rethrow Then Throw

        Finally
            Busy = False
        End Try
    End Sub

    ''' <summary>
    ''' Permanently removes the Teachers row for this key and the current school; besides the
    ''' student check it also refuses while visit log entries exist.
    ''' </summary>
    Private Sub cmd_StaffDelete_Click(sender As Object, e As RoutedEventArgs) Handles cmd_StaffDelete.Click

        Static Busy As Boolean
        If Busy Then Exit Sub
        Busy = True

        'this process is run by clicking the Delete Staff button when >>checked<<
        Dim st As String
        Dim result As Integer
        Dim numvisits As String

        Try
            'don't try to delete an invalid record
            If cbo_Teachers.SelectedIndex = -1 Then Exit Sub

            'get user confirmation to delete (permanently remove)
            st = CType(cbo_Teachers.SelectedItem, Teacher).FullName
            st = "Are you sure you want to permanently remove '" & st & "' from the database?"
            ' As with archiving, No is the default answer, so nothing is removed unless the user
            ' picks Yes.
            If MessageBox.Show(st, "Verify Delete", MessageBoxButton.YesNo,
                               MessageBoxImage.Question,
                               MessageBoxResult.No) = MessageBoxResult.No Then
                Exit Sub
            End If

            'determine if students are assigned to staff member
            'if any, then let user know that they need to re-assign before
            'deleting the teacher.
            result = Teacherlst_All.NumStudents(current_Teacher.Teacher_Key)
            If result = -1 Then
                'database error
                st = "Problem encountered when verifying that this teacher" & CRLF
                st = st & "has no assigned students." & CRLF
                st = st & "This teacher cannot be deleted at this time."
                SharedFns.ShowMsg(st, "Database retrieval error")
                Exit Sub
            End If
            If result > 0 Then
                st = "This teacher has " & result.ToString & " student"
                If result > 1 Then st = st & "s"
                st = st & " associated with him/her." & CRLF
                st = st & "You must replace this teacher with another one for" & CRLF
                st = st & "each of his/her students." & CRLF & CRLF
                st = st & "This teacher cannot be deleted at this time."
                SharedFns.ShowMsg(st, "Teacher has Students")
                Exit Sub
            End If

            'determine if visit log entries are associated
            'with this staff member
            st = "Select Count(*) From Visit_Log Where"
            st = st & " Student_Key = " & current_Teacher.Teacher_Key.ToString
            st = st & " And Revision_No = 0"
            ' ScalarResult returns the count as a string, so any value other than "0" blocks the
            ' delete.
            numvisits = DB_Access.ScalarResult(NA_Globals.DBType, st)
            If numvisits <> "0" Then
                st = "This staff member has " & numvisits & " Visit record"
                If numvisits > "1" Then st = st & "s"
                st = st & " in the database." & CRLF
                st = st & "This staff member cannot be deleted."
                SharedFns.ShowMsg(st, "Staff member has Visit records")
                Exit Sub
            End If

            'delete the staff member's record
            Try
                Dim succ As Integer = 0
                Dim rows As Long = 0

                ' Both Teacher_Key and School_No are in the Where clause, so only the row for the
                ' current school is removed; an archived row with the same key and School_No 999
                ' stays in the table.
                st = "Delete From Teachers"
                st = st & " Where Teacher_Key = " & current_Teacher.Teacher_Key.ToString
                st = st & " And School_No = " & current_Teacher.School_No.ToString
                DB_Access.Run_SQL_Cmd(NA_Globals.DBType, st, succ, rows)
                ' A nonzero succ is a database error code; the check that follows handles a
                ' statement that ran but matched no row.
                If succ <> 0 Then
                    st = "Problem encountered when deleting this staff member." & CRLF
                    st = st & "Error code is " & succ.ToString & "." & CRLF
                    st = st & "This staff member cannot be deleted at this time."
                    SharedFns.ShowMsg(st, "Database Update error")
                    Exit Sub
                End If
                If rows = 0 Then
                    st = "Problem encountered when deleting this staff member." & CRLF
                    st = st & "Staff member at school  " & current_Teacher.School_No.ToString & " may not have been deleted."
                    SharedFns.ShowMsg(st, "Database Update error")
                    Exit Sub
                End If

            Catch ex As Exception
                st = "Problem encountered when deleting this staff member." & CRLF
                st = st & "Error" & ex.Message & CRLF & CRLF
                st = st & "This staff member has not been deleted!"
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.No_Remedy, 235204, st, ex,
                        "No remedy Is available.", "Admin:Admin_cmd_StaffDelete_Click")
                If rethrow Then Throw

                Exit Sub
            End Try

            'delete from "live" collection
            result = Teacherlst_All.Get_Index(current_Teacher.Teacher_Key)
            Teacherlst_All.RemoveAt(result)

            cbo_Teachers.ItemsSource = Nothing
            cbo_Teachers.ItemsSource = Teacherlst_All

            If cbo_Teachers.Items.Count() = 0 Then
                current_Teacher = New Teacher
                current_Teacher.School_No = tLcl_School.School_No

                current_Contact = New ContLink

                Fill_Teacher_Info()
            Else
                If result >= cbo_Teachers.Items.Count() Then result = cbo_Teachers.Items.Count() - 1
                cbo_Teachers.SelectedIndex = -1
                cbo_Teachers.SelectedIndex = result
            End If


        Catch ex As Exception

            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.No_Remedy, 235205,
                                "Error deleting a staff member record.", ex,
                                "No remedy is available.", "Admin:cmd_StaffDelete_Click")
            If rethrow Then Throw

        Finally
            Busy = False
        End Try

    End Sub

#End Region

#End Region

#Region "Immunization Tab Data and Controls"


    ''' <summary>
    ''' The button's caption records the mode: "Allow _Changes" enters edit mode and "Save _Changes"
    ''' saves. The underscore marks the access key, and Option Compare Text makes the caption test
    ''' ignore case.
    ''' </summary>
    Private Sub cmd_ChgImms_Click(sender As Object, e As RoutedEventArgs) Handles cmd_ChgImms.Click

        Static Busy As Boolean
        If Busy Then Exit Sub
        Busy = True

        Dim i As Integer
        Dim t_Imm As St_Immun
        Dim st As String

        Try
            ' Entering edit mode adds a blank row, shows the move buttons and lets the name column
            ' be edited; the Else branch saves.
            If cmd_ChgImms.Content.ToString() = "Allow _Changes" Then
                cmd_ChgImms.Content = "Save _Changes"

                'add a blank record for a new immunization
                AddBlankImmRec()


                ' The move buttons are visible only in edit mode and are hidden again when saving.
                cmd_MoveUp.Visibility = Visibility.Visible
                cmd_MoveDown.Visibility = Visibility.Visible

                'renable changing names
                dg_ImmReqs.Columns(0).IsReadOnly = False

                ' Scrolls the grid to its last row so the blank entry can be seen.
                dg_ImmReqs.ScrollIntoView(disp_ImmReqs(disp_ImmReqs.Count() - 1))
            Else
                cmd_ChgImms.Content = "Allow _Changes"


                cmd_MoveUp.Visibility = Visibility.Hidden
                cmd_MoveDown.Visibility = Visibility.Hidden

                'disable changing names
                dg_ImmReqs.Columns(0).IsReadOnly = True


                ' These two loops trim whichever list is longer down to the other's length, so the
                ' indexes match below; for example, with 12 grid rows and 10 records the second
                ' loop removes grid rows 11 and 10.
                For i = Immunz_All.Count() - 1 To disp_ImmReqs.Count() Step -1
                    Immunz_All.RemoveAt(i)
                Next
                For i = disp_ImmReqs.Count() - 1 To Immunz_All.Count() Step -1
                    disp_ImmReqs.RemoveAt(i)
                Next

                ' Runs backwards so RemoveAt never shifts an index still to be visited; a row with
                ' blank text or the "[New Imm.]" placeholder is removed from both lists at the
                ' same index.
                For i = disp_ImmReqs.Count() - 1 To 0 Step -1
                    If disp_ImmReqs(i).Text.Trim().Length = 0 OrElse disp_ImmReqs(i).Text = "[New Imm.]" Then
                        disp_ImmReqs.RemoveAt(i)
                        Immunz_All.RemoveAt(i)
                    Else
                        t_Imm = Immunz_All(i)
                        t_Imm.Immuniz_Name = disp_ImmReqs(i).Text
                        ' The required count becomes Series, and Required follows from it: a count
                        ' of 3 makes the immunization required, and 0 makes it optional.
                        t_Imm.Series = CShort(disp_ImmReqs(i).Num_Required)

                        t_Imm.Required = If(t_Imm.Series > 0, True, False)
                        ' A record with a code below 1 has not been saved yet and gets the next
                        ' free key before DB_Update.
                        If t_Imm.Immuniz_Code < 1 Then t_Imm.Immuniz_Code = Immunz_All.Get_Next_Key()

                    End If
                Next
                'now insert/udate/delete as necessary
                Try

                    ' DB_Update runs inside a transaction; any exception rolls it back before
                    ' reporting error 235208, so the saved list is never half applied.
                    DB_Access.Transaction("Begin")

                    Immunz_All.DB_Update()
                    'no mods to Required Immun or P_Imm_Link tables because
                    '"key" data can't change when an immun name is changed
                    'and record deletion has already been handled. Performance
                    'is much more important here than ability to handle
                    'unusual circumstances.


                    DB_Access.Transaction("Commit")

                Catch ex As Exception
                    DB_Access.Transaction("Rollback")
                    rethrow = errhdlr.HandleError(Error_Handler.ErrActions.No_Remedy, 235208,
                                  "Error encountered while updating immunizations.", ex,
                                  "No remedy is available.", "Admin:cmd_ChgImms_Click")
                    If rethrow Then Throw

                End Try

                'has the effect of resetting globals() as well
                Open_IRpts.Share_Data = DB_Access.Share_Acc_DB
                Open_IRpts.Share_Rpts = Open_IRpts

                'reload the entire immuniz list. Needed for the immun list to work!
                LoadImms()

                'any open Student Information form must be re-opened to show the changes
                If CntrlHelpers.Get_Form_Index("StudentInfo") > -1 Then
                    ' Shown only when a StudentInfo form is open, because such forms do not pick
                    ' up the reloaded immunization list themselves.
                    st = "Please note that you should close, then re-open," & CRLF
                    st = st & " any Student Information forms in order to see the changes made" & CRLF
                    st = st & " to your immunizations."
                    SharedFns.ShowMsg(st, "Immunizations Changed")
                End If
            End If

        Catch ex As Exception
            ' Catches failures outside the transaction, such as the reload, and reports them as
            ' error 235209.
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.No_Remedy, 235209,
                          "Error encountered while accessing Immunization Requirements.", ex,
                          "No remedy is available.", "Admin:cmd_ChgImms_Click")
            If rethrow Then Throw
        Finally
            Busy = False
        End Try

    End Sub

    ''' <summary>
    ''' Swaps the selected immunization with the one below it in both Immunz_All and disp_ImmReqs,
    ''' then renumbers Presentation_Order to match the new order.
    ''' </summary>
    Private Sub cmd_MoveDown_Click(eventSender As Object, eventArgs As RoutedEventArgs) Handles cmd_MoveDown.Click

        Static Busy As Boolean
        ' Busy is set only inside the Try, so this early return and the guard below both leave it
        ' cleared by Finally.
        If Busy Then Exit Sub

        Dim i As Integer
        Dim tImm As St_Immun

        Try
            Busy = True
            Dim t_dispImm As New dispImmReq
            i = disp_ImmReqs.FirstSelectedIndex()

            ' Nothing selected (-1) or the last row cannot move down; with 5 records, index 4
            ' exits here.
            If i < 0 OrElse i >= Immunz_All.Count() - 1 Then Exit Sub

            ' Removing at i and inserting at i + 1 swaps the record with its neighbour; for
            ' example, the record at index 2 moves to index 3.
            tImm = Immunz_All(i)
            Immunz_All.RemoveAt(i)
            i += 1
            If cur_Imm > Immunz_All.Count() - 1 Then
                Immunz_All.Add(tImm)
            Else
                Immunz_All.Insert(i, tImm)
            End If

            ' Presentation_Order is rebuilt from list position as 1 to n, so saving stores the new
            ' order.
            For j As Integer = 0 To Immunz_All.Count - 1
                Immunz_All(j).Presentation_Order = CShort(j + 1)
            Next

            ' The grid row is moved the same way, from its old index (i - 1) to i, so both lists
            ' stay in the same order.
            t_dispImm = disp_ImmReqs(i - 1)
            disp_ImmReqs.RemoveAt(i - 1)

            If cur_Imm > disp_ImmReqs.Count() - 1 Then
                disp_ImmReqs.Add(t_dispImm)

            Else
                disp_ImmReqs.Insert(i, t_dispImm)
            End If

            ' Rebinding makes the grid redraw from the reordered disp_ImmReqs before it scrolls to
            ' the moved row.
            dg_ImmReqs.ItemsSource = Nothing
            dg_ImmReqs.ItemsSource = disp_ImmReqs

            dg_ImmReqs.ScrollIntoView(t_dispImm)

            dg_ImmReqs_LocationSet(t_dispImm, 1)

        Catch ex As Exception
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.No_Remedy, 235216,
                          "Error moving immunization data on form.", ex,
                          "No remedy is available.", "Admin:cmd_MoveDown_Click")
            If rethrow Then Throw
        Finally
            Busy = False
        End Try
    End Sub

    ''' <summary>
    ''' Mirror of cmd_MoveDown_Click: swaps the selected immunization with the one above it in both
    ''' lists and renumbers Presentation_Order.
    ''' </summary>
    Private Sub cmd_MoveUp_Click(eventSender As Object, eventArgs As RoutedEventArgs) Handles cmd_MoveUp.Click
        Static Busy As Boolean
        If Busy Then Exit Sub

        Dim i As Integer
        Dim tImm As St_Immun

        Try
            Busy = True
            Dim t_dispImm As New dispImmReq
            'moving up subtract 1 for index 0 based
            i = disp_ImmReqs.FirstSelectedIndex()

            ' The first row (index 0) cannot move up, and an index past the end of Immunz_All is
            ' ignored.
            If i < 1 OrElse i >= Immunz_All.Count() Then Exit Sub
            tImm = Immunz_All(i)
            Immunz_All.RemoveAt(i)
            i -= 1


            ' For example, the record at index 3 is removed and reinserted at index 2, so it
            ' changes places with the record above it.
            Immunz_All.Insert(i, tImm)

            For j As Integer = 0 To Immunz_All.Count - 1
                Immunz_All(j).Presentation_Order = CShort(j + 1)
            Next

            ' The grid row is taken from its original index, i + 1, and reinserted at i to match
            ' the record move.
            t_dispImm = disp_ImmReqs(i + 1)
            disp_ImmReqs.RemoveAt(i + 1)

            If i > disp_ImmReqs.Count() - 1 Then
                disp_ImmReqs.Add(t_dispImm)

            Else
                disp_ImmReqs.Insert(i, t_dispImm)
            End If

            dg_ImmReqs.ItemsSource = Nothing
            dg_ImmReqs.ItemsSource = disp_ImmReqs

            dg_ImmReqs.ScrollIntoView(t_dispImm)

            dg_ImmReqs_LocationSet(t_dispImm, 1)
        Catch ex As Exception
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.No_Remedy, 235216,
                                                        "Error moving immunization data on form.", ex,
                                                        "No remedy is available.", "Admin:cmd_MoveUp_Click")
            If rethrow Then Throw
        Finally
            Busy = False
        End Try
    End Sub


#End Region

    ''' <summary>Reloads the immunization catalogue (Immunz_All) after the requirements changed.</summary>
    Private Sub LoadImms()
        ' Replaces the collection with a new St_Immunz filled from the database, dropping the
        ' previous object, so later reads see the saved names, order and keys.
        Immunz_All = New St_Immunz
        Immunz_All.Load_col("", NA_Globals.DBType)
    End Sub

End Class
