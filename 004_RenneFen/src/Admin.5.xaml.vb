Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports Microsoft.Win32
Imports NAV4_DBAcc
Imports NAV4_DBAcc.GenDB
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.CntrlHelpers
Imports RenneFen.ProjStuf
Imports DorvaLor
Imports DorvaLor.Share_Rpts

Partial Public Class Admin
    Inherits System.Windows.Window

    ' Object for currently selected school in demo list (if any).
    ' Boolean flag to indicate if program or user triggered the change in values presented.

    Private Sub cmd_Grp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles Cmd_GrpExport.Click, Cmd_GrpArchive.Click

        ' A static flag blocks reentry while the file dialog is open. The Finally block clears it,
        ' even on Exit Sub.
        Static grpBusy As Boolean
        Dim tstr1 As String = ""
        Dim tstr2 As String = ""
        Dim tstr3 As String = ""
        Dim tstr4 As String = ""
        Dim ndx As Integer
        Dim FD1 As OpenFileDialog = New OpenFileDialog

        If grpBusy = True Then Exit Sub

        Try
            grpBusy = True
            ' A name ending in "Export" means the export file (0). Any other button means the
            ' backup file (1).
            If CType(eventSender, Button).Name.EndsWith("Export") Then
                ndx = 0
            Else
                ndx = 1
            End If

            If ndx = 0 Then
                opt_Acts_3.IsChecked = True
                tstr2 = txt_Export2_0.Text.Trim
                If tstr2.Length = 0 Then
                    ' The default name follows the pattern Export_<School_No>_<yyMMdd>.txt in the
                    ' BackUp folder under the data path.
                    tstr2 = "Export_" & tLcl_School.School_No.ToString() & "_" & Date.Today().ToString("yyMMdd")
                    tstr2 = uiAppPath_data & "BackUp\" & tstr2 & ".txt"
                End If
                FD1.Title = "Search for Export File"
            Else
                opt_Acts_4.IsChecked = True
                tstr2 = txt_Export2_1.Text.Trim
                If tstr2.Length = 0 Then
                    tstr2 = "Deleted_" & tLcl_School.School_No.ToString() & "_" & Date.Today().ToString("yyMMdd")
                    tstr2 = uiAppPath_data & "BackUp\" & tstr2 & ".txt"
                End If
                FD1.Title = "Search for Backup File"
            End If

            ' The folder part becomes the dialog's starting directory and the name part its preset
            ' file name.
            Split_PthFn(tstr2, tstr1, tstr4)
            FD1.InitialDirectory = tstr1
            tstr2 = tstr4
            FD1.ValidateNames = True
            FD1.CheckPathExists = True
            ' CheckFileExists is False so the user can name a file that does not exist yet.
            FD1.CheckFileExists = False
            FD1.AddExtension = True
            FD1.Multiselect = False
            FD1.ReadOnlyChecked = False
            FD1.FileName = tstr2
            FD1.DefaultExt = "txt"
            tstr2 = "Text Files (*.txt)|*.txt"
            FD1.Filter = tstr2
            If Not FD1.ShowDialog().GetValueOrDefault() Then Exit Sub
            tstr3 = FD1.FileName
            ' An empty name leaves the text box unchanged.
            If tstr3.Length = 0 Then
                Exit Sub
            End If

            If ndx = 0 Then
                txt_Export2_0.Text = tstr3
            Else
                txt_Export2_1.Text = tstr3
            End If

        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_and_Show_User_Msg + Error_Handler.ErrActions.Allow_Resume_Next, 235226, _
                                "Error encountered while locating backup files.", ex, _
                                "No remedy is available.", "Admin:cmd_Grp_Click")
            ' (Always log details first.)
            ' (If NOT necessary to notify user, use Make_Log_Entry method.)
            ' (If NOT necessary to create log entry, use Show_User_Msg method.)

            If rethrow = True Then
                Throw
            End If

        Finally

            ' Reset all flags.
            grpBusy = False

        End Try

    End Sub

    Private Sub cmd_PrintSelected_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles cmd_PrintSelected.Click

        ' The student-list option stays checked after the report is printed.
        chk_StudList.IsChecked = True
        PrintReport()

    End Sub

    Private Sub cmd_Retrieve_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles cmd_Retrieve.Click

        Dim OldCursor As Cursor = Me.Cursor
        Dim cnt As Integer
        Dim ndx As Integer
        Dim data_found As Boolean = False
        Dim tstr As String = ""
        Dim studListChkd As Boolean
        Dim SelItems As New List(Of Integer)
        Dim studKey As Integer
        Dim studIdx As Integer

        Try
            Me.Cursor = Cursors.Wait

            ' Clear CheckBox flag is requested.
            studListChkd = chk_StudList.IsChecked.Value
            ' The student-list option is cleared while the report number and SQL clauses are
            ' built. It is put back before retrieval.
            chk_StudList.IsChecked = False

            ' Get report type associated with what is currently displayed.
            cnt = GetReportNo(tstr)
            Dim cls1 As GenericReport = Build_SQL_Clauses(cnt)

            ' Only access Student_Key field to identify which students data were retrieved for
            ' in order to eliminate duplications. (With relationships with immunizations and 
            ' health visits, multiple rows can be returned for a single student.)
            If cls1.TableList.Contains("Students") = True _
                OrElse cls1.TableList.Contains("StudentsWithTeachers") = True _
                OrElse cls1.TableList.Contains("ImmunzWithNames") = True _
                OrElse cls1.TableList.Contains("Teachers") = True _
                OrElse cls1.TableList.Contains("VisitsWithNames") = True Then

                data_found = True

                ' Check for screening filter.
                If opt_RptFor_5.IsChecked = True Then
                    tstr = cbo_ScreeningType.Text.Trim

                    If tstr <> "(All)" Then
                        ' The existing condition is wrapped in parentheses so the added And
                        ' applies to all of it. Quotes are doubled for the SQL literal, so O'Neil
                        ' becomes 'O''Neil'.
                        cls1.sqlStmt = "(" & cls1.sqlStmt & ") And " & _
                                           "Scr.Screening_Type = '" & tstr.Replace("'", "''") & "'"
                    End If
                End If
            Else
                ' A report process to gather a list of students data was not specified.
                cnt = Open_IRpts.Get_Index("StudLst")
                cls1 = Build_SQL_Clauses(cnt)
            End If

            chk_StudList.IsChecked = studListChkd

            cnt = cls1.RetrieveData(0)

            ' A count above zero leads to a second retrieval, and its rows fill the list.
            If cnt > 0 Then
                ' Sort options:
                ' (Occurs here because it applies to both SQL statement to retrieve data,
                '  and data collection to display.)
                tstr = cls1.sqlClause_OrderBy
                If tstr.Length = 0 AndAlso data_found <> False Then
                    ' A personal name sort is desired.
                    If cls1.TableList.Contains("Students") Then
                        tstr = Share_Rpts.Table_Abbr("Students")
                    ElseIf cls1.TableList.Contains("StudentsWithTeachers") Then
                        tstr = Share_Rpts.Table_Abbr("StudentsWithTeachers")
                    ElseIf cls1.TableList.Contains("ImmunzWithNames") Then
                        tstr = Share_Rpts.Table_Abbr("ImmunzWithNames")
                    ElseIf cls1.TableList.Contains("VisitsWithNames") Then
                        tstr = Share_Rpts.Table_Abbr("VisitsWithNames")
                    ElseIf cls1.TableList.Contains("Teachers") Then
                        tstr = Share_Rpts.Table_Abbr("Teachers")
                    Else
                        tstr = Share_Rpts.Table_Abbr("Students")
                    End If

                    ' With table abbreviation s, this gives " Order By s.Last_Name, s.First_Name,
                    ' s.Middle_Initial".
                    cls1.sqlClause_OrderBy = " Order By " & _
                        tstr & ".Last_Name, " & _
                        tstr & ".First_Name, " & _
                        tstr & ".Middle_Initial"

                    ' If the second retrieval returns nothing, cnt is zeroed and the list loop is
                    ' skipped.
                    If cls1.RetrieveData(1) <= 0 Then cnt = 0

                    cls1.sqlClause_OrderBy = "" ' prevents unnecessary sort after last SQL execution.
                Else
                    If cls1.RetrieveData(1) <= 0 Then cnt = 0
                End If
            End If

            ' The "###,##0" format shows 1234 as "1,234" and zero as "0".
            lbl_NumRetrieved.Content = cnt.ToString("###,##0") & " Retrieved"
            lbl_NumSelected.Content = "0 Selected"
            cmd_Select.Content = "_Select All"
            lst_Students.Items.Clear()

            ' This method of retrieval renders multiple rows for each unique student.
            ' The first time the Student Key is encountered will take the first name encountered
            ' for that student.

            ' Loop through retrieved records and show results in listbox.
            ndx = 0
            If cnt > 0 Then
                If cls1.Recordset.HasRows Then
                    Do While cls1.Recordset.Read
                        studKey = drInt(cls1.Recordset, "Student_Key")
                        ' Only the first row seen for each Student_Key is listed. Later rows for
                        ' the same student are skipped.
                        If SelItems.Contains(studKey) = True Then Continue Do

                        SelItems.Add(studKey)

                        tstr = Bld_Name( _
                                        drStr(cls1.Recordset, "Last_Name"), _
                                        drStr(cls1.Recordset, "First_Name"), _
                                        drStr(cls1.Recordset, "Middle_Initial") _
                                      )

                        ' Blank names are neither listed nor counted.
                        If tstr.Trim.Length > 0 Then
                            If tstr.Contains("nnf!") Then
                                ' Find student's name.
                                studIdx = studlst_All.Find_Index(studKey)
                                If studIdx > -1 Then
                                    tstr = studlst_All(studIdx).Student_Name
                                Else
                                    ' data not in full list, so make one record load.
                                    Stdnts.Clear()  ' ensure only one record retrieved.
                                    If Stdnts.Load_col("Student_Key = " & studKey.ToString(), False) = 0 Then
                                        tstr = ""
                                    Else
                                        tstr = Stdnts(0).FullName(False)
                                    End If
                                End If
                            End If

                            Add_lst_Item(lst_Students, tstr, studKey)
                            ndx += 1
                        End If
                    Loop
                End If
            End If

            ' This replaces the row count with the number of unique students actually listed.
            lbl_NumRetrieved.Content = ndx.ToString("###,##0") & " Retrieved"

        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_and_Show_User_Msg + Error_Handler.ErrActions.Allow_Resume_Next, 235556, _
                                "Error retrieving students.", ex, _
                                "No remedy is available.", "Admin:cmd_Retrieve_Click")
            ' (Always log details first.)
            ' (If NOT necessary to notify user, use Make_Log_Entry method.)
            ' (If NOT necessary to create log entry, use Show_User_Msg method.)

            If rethrow = True Then
                Throw
            End If

        Finally

            Me.Cursor = OldCursor

        End Try

    End Sub

    Private Sub cmd_Select_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles cmd_Select.Click

        Dim cnt As Integer
        Dim loop1 As Integer
        Dim setpt As Boolean

        Try
            cnt = Me.lst_Students.Items.Count

            ' The toggle is driven by the caption text, which must match the "_Select All" set
            ' after retrieval.
            If Me.cmd_Select.Content.ToString = "_Select All" Then
                Me.cmd_Select.Content = "_Select None"
                lbl_NumSelected.Content = cnt.ToString("###,##0") & " Selected"
                setpt = True
            Else
                Me.cmd_Select.Content = "_Select All"
                lbl_NumSelected.Content = "0 Selected"
                setpt = False
            End If

            For loop1 = 0 To cnt - 1
                ' Every item must be a ListBoxItem. Any other item makes CType throw, and the
                ' error is only logged.
                CType(Me.lst_Students.Items(loop1), ListBoxItem).IsSelected = setpt
            Next

        Catch ex As System.Exception
            Logit.LogNext("Admin.cmd_Select_Click: Error - " & ex.Message)

        End Try

    End Sub

    Private Sub cmd_ListSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles cmd_ListSave.Click

        Static listSaveBusy As Boolean
        Dim tstr1 As String
        Dim tstr2 As String
        Dim tstr = ""
        Dim ndx As Integer
        Dim SLen As Integer
        Dim rcdcnt As Long = 0
        Dim lst_ndx As Integer
        Dim wait_curs As Cursor = Me.Cursor
        Dim sa1() As String
        Dim ilist As Integer
        Dim sel_med As MedItem

        ' Entry point for this procedure. Exclude reentry, though most likely cause would be 
        ' from triggered events shared with other routines.
        If listSaveBusy = True Then Exit Sub

        ' Set cursor to busy status.
        Me.Cursor = Cursors.Wait

        Try
            listSaveBusy = True

            ilist = Get_lst_ItemKey(lst_Lists, lst_Lists.SelectedIndex)

            ' Key 3 is the medications list, which is saved to the database. Every other key is a
            ' code list written to the INI file.
            If ilist <> 3 Then
                ' Simple code tables that only contain description field to edit.
                tstr2 = Generic.GetListName(ilist)

                ' List 19 skips the list-name check that applies to all other lists.
                If ilist = 19 Then  ' Note, this list has a different separator.
                    tstr = ":-"     ' characters used to separate code and description in list items.
                ElseIf tstr2.Length = 0 OrElse tstr2 = "???" Then
                    ' Exit Sub still runs the Finally block, so the cursor and the listSaveBusy flag are
                    ' restored.
                    Exit Sub
                End If

                lst_ndx = 0
                SLen = lst_List.Items.Count - 1

                ' Collect narratives from listbox. Sort order represents user's intentions.
                If SLen = 0 Then
                    ReDim sa1(0)
                Else
                    ' Gather list for INI file.
                    ReDim sa1(SLen - 1)
                    ' Item 0 is the "(New Item)" placeholder and is never saved. SLen is therefore
                    ' the count of real items.
                    For ilist = 1 To SLen  ' No need to save new item placehold in first position.
                        tstr1 = Get_lst_ItemText(lst_List, ilist).Trim()

                        ' Make tstr1 contain only the narrative.
                        If tstr.Length > 0 Then tstr1 = tstr1.Replace(tstr.Substring(0, 1), tstr.Substring(1, 1)).Trim

                        If tstr1.Length > 0 AndAlso tstr1.StartsWith("(New Item)") = False Then
                            ' lst_ndx counts the blank and placeholder entries skipped so far.
                            ' Each kept narrative shifts left by that count so the array has no
                            ' gaps.
                            sa1(ilist - 1 - lst_ndx) = tstr1
                        Else
                            lst_ndx += 1
                        End If
                    Next

                    ' When every entry was skipped, the array is reset to two empty elements.
                    ' Otherwise it is trimmed to the kept entries.
                    If lst_ndx > 0 Then
                        If lst_ndx >= SLen Then
                            ReDim sa1(1)
                        Else
                            ReDim Preserve sa1(SLen - lst_ndx - 1)
                        End If
                    End If
                End If

                ' Write user defined data to INI file.
                GenTools.Put_List_to_INI(sa1, tstr2, INILists.GetSource(tstr2))

            Else
                ' All codes not included in the final list need to be removed.
                Try
                    tstr2 = ""

                    For lst_ndx = 1 To lst_List.Items.Count - 1
                        If lst_ndx > 1 Then tstr2 &= ", "
                        tstr2 &= Get_lst_ItemKey(lst_List, lst_ndx).ToString()
                    Next

                    DB_Access.Transaction("Begin")

                    ' Rows whose keys are no longer in the list are removed. With keys 4, 7 and 12
                    ' listed, the statement ends "Not IN(4, 7, 12)". The statement text is kept in
                    ' tstr1 so the save loop can test keys against it.
                    tstr1 = "Delete From MedsList Where Med_Key Not IN(" & tstr2 & ")"
                    If tstr2.Length = 0 Then tstr1 = "Delete From MedsList"

                    DB_Access.Run_SQL_Cmd(NA_Globals.DBType, tstr1, ndx, rcdcnt)

                    ' ndx receives the error code from Run_SQL_Cmd. A non-zero code rolls back and
                    ' leaves, which also skips the reload and the StudentInfo notification below.
                    If ndx <> 0 Then
                        DB_Access.Transaction("Rollback")

                        SoundBeep()
                        tstr2 = "Error when attempting to save medications (error = " & _
                               ndx.ToString & ")"
                        tstr2 &= CRLF & "Medications were not updated."
                        ShowMsg(tstr2, "Medications Update Error+")
                        Exit Sub
                    End If

                    ndx = lclMedsLst.Find_Highest_Key

                    For ilist = 1 To lst_List.Items.Count - 1
                        lst_ndx = Get_lst_ItemKey(lst_List, ilist)
                        ' CShort throws OverflowException for keys above 32767. The inner Catch
                        ' then rolls back the whole save.
                        lst_ndx = lclMedsLst.Find_Index(CShort(lst_ndx))
                        If lst_ndx > -1 Then
                            sel_med = lclMedsLst(lst_ndx)

                            ' Additional action needed if this is a new item.
                            If sel_med.Med_Key < 1 Then
                                ' Assign it a value and save it into the item.
                                ndx += 1
                                sel_med.Med_Key = CShort(ndx)
                                CType(lst_List.Items(ilist), ListBoxItem).Tag = ndx
                            End If

                            tstr2 = sel_med.Med_Code.Trim.ToUpper

                            ' Items with an empty code or a "(NEW" prefix are not written. An
                            ' existing row left in that state has already been deleted by the
                            ' statement above.
                            If tstr2.Length > 0 AndAlso Not tstr2.StartsWith("(NEW") Then
                                ' Presentation_Order is the list position. Because the placeholder
                                ' holds position 0, saved items are numbered from 1.
                                sel_med.Presentation_Order = CShort(ilist)

                                ' A key found in the text of the delete statement is treated as an
                                ' existing row and updated; any other item is inserted as a new
                                ' row.
                                If tstr1.Contains(sel_med.Med_Key.ToString) Then
                                    lclMedsLst.DB_UpdRec(sel_med)
                                Else
                                    lclMedsLst.DB_AddRec(sel_med)
                                End If
                            End If
                        End If

                        ' Do_Events lets the window process messages in the middle of the
                        ' transaction. The listSaveBusy flag keeps a second click from starting another
                        ' save.
                        SafeNativeMethods.Do_Events()
                    Next

                    DB_Access.Transaction("Commit")

                Catch ex As Exception
                    ' If the handler does not rethrow, execution continues after this Try. The
                    ' global list is then reloaded and open StudentInfo windows are notified, even
                    ' though the changes were rolled back.
                    DB_Access.Transaction("Rollback")

                    SoundBeep()
                    rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_and_Show_User_Msg + Error_Handler.ErrActions.Allow_Resume_Next, 235222, _
                                "Error encountered while saving Medications.", ex, _
                                "No remedy is available.", "Admin:cmd_ListSave_Click")
                    ' (Always log details first.)
                    ' (If NOT necessary to notify user, use Make_Log_Entry method.)
                    ' (If NOT necessary to create log entry, use Show_User_Msg method.)

                    If rethrow = True Then
                        Throw
                    End If

                End Try

                ' Rebuilding the global list from the database lets other windows see the saved
                ' order and keys.
                MedsLst_All = New MedsList
                lst_ndx = MedsLst_All.Load_col("")

                ' Notify Student Info tab to refresh medications.
                For lst_ndx = 0 To My.Application.Windows.Count - 1
                    If My.Application.Windows(lst_ndx).GetType.Name = "StudentInfo" Then
                        CType(My.Application.Windows(lst_ndx), StudentInfo).Remote_Cmd = "Meds"
                    End If
                Next
            End If

        Catch ex As Exception
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Log_and_Show_User_Msg + Error_Handler.ErrActions.Allow_Resume_Next, 235224, _
                                "Error attempting to save list data to database.", ex, _
                                "No remedy is available.", "Admin:cmd_ListSave_Click")
            ' (Always log details first.)
            ' (If NOT necessary to notify user, use Make_Log_Entry method.)
            ' (If NOT necessary to create log entry, use Show_User_Msg method.)

            If rethrow = True Then
                Throw
            End If
        Finally
            Me.Cursor = wait_curs
            ' Reset all flags.
            listSaveBusy = False
        End Try

    End Sub

    Private Sub cmd_Move_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles cmd_ListDelete.Click, cmd_ListSort.Click, cmd_ListMoveUp.Click, cmd_ListMoveDown.Click

        Static moveBusy As Boolean
        Dim ndx As Integer
        Dim Iarry() As Integer
        Dim IList() As Integer

        Dim tstr As String
        Dim ikey As Integer
        Dim ndx2 As Integer
        Dim cnt As Integer
        Dim MedCode As Boolean
        ' Set state of program or user initiated value.
        Dim my_prog_ctrl As Boolean = prog_ctrl

        ' A static flag blocks reentry while one list action is still running. The Finally block
        ' always clears it.
        If moveBusy = True Then Exit Sub

        Try
            moveBusy = True
            tstr = CType(eventSender, Button).Name
            ' The action is chosen by the button name suffix: 0 is delete, 1 is down, 2 is up and
            ' 3 is sort. An unknown name exits with no change.
            If tstr.EndsWith("Delete") Then
                cnt = 0
            ElseIf tstr.EndsWith("Down") Then
                cnt = 1
            ElseIf tstr.EndsWith("Up") Then
                cnt = 2
            ElseIf tstr.EndsWith("Sort") Then
                cnt = 3
            Else
                Exit Sub
            End If

            ' cur_med is replaced on every list action.
            cur_med = New MedItem
            MedCode = Get_lst_ItemKey(lst_Lists, lst_Lists.SelectedIndex) = 3

            Select Case cnt
                Case 0
                    ' Delete entry from list.
                    ' Get index to row to be deleted.
                    ndx = lst_List.SelectedIndex

                    ' Must check for possible connection to student data (complications with codes!)
                    If MedCode AndAlso ndx > 0 AndAlso ndx < lst_List.Items.Count Then
                        ikey = Get_lst_ItemKey(lst_List, ndx)
                        ' A medication still referenced by any student record cannot be removed.
                        ' Exit Sub still resets moveBusy and prog_ctrl in the Finally block.
                        ikey = lclMedsLst.Record_Count("mg.Med_Key = " & ikey.ToString)
                        If ikey > 0 Then
                            tstr = "You may not delete that medication, since it is" & CRLF
                            tstr &= "currently being used by " & ikey.ToString
                            If ikey = 1 Then
                                tstr &= " student."
                            Else
                                tstr &= " students."
                            End If
                            ShowMsg(tstr, "Deletion Not Allowed")
                            Exit Sub
                        End If
                        txt_Edit.Text = ""
                        cbo_MedType.SelectedIndex = 0
                        txt_MedDesc.Text = ""
                        ' Remove medication item from local list.
                        If ndx < lclMedsLst.Count() Then
                            ' List position ndx maps to local index ndx - 1 because the
                            ' placeholder at position 0 has no MedItem.
                            lclMedsLst.RemoveAt(ndx - 1)
                        End If
                    End If

                    ' Position 0 is the placeholder and is never deleted. After a removal, the
                    ' selection moves to the next item, or to the previous one when the last item
                    ' was removed.
                    If ndx > 0 AndAlso ndx < lst_List.Items.Count Then
                        lst_List.Items.RemoveAt(ndx)

                        If ndx >= lst_List.Items.Count Then
                            ndx -= 1
                        End If

                        If ndx > 0 AndAlso ndx < lst_List.Items.Count Then
                            lst_List.SelectedIndex = ndx
                        End If
                    End If

                Case 1
                    ' Move entry down in list.
                    ndx = lst_List.SelectedIndex
                    If ndx >= lst_List.Items.Count - 1 OrElse ndx <= 0 Then Exit Sub

                    tstr = Get_lst_ItemText(lst_List, ndx)
                    If MedCode Then ikey = Get_lst_ItemKey(lst_List, ndx)
                    lst_List.Items.RemoveAt(ndx)
                    ' Move Down
                    If ndx = lst_List.Items.Count - 1 Then
                        If MedCode Then
                            Add_lst_Item(lst_List, tstr, ikey)
                        Else
                            Add_lst_Item(lst_List, tstr)
                        End If
                    Else
                        If MedCode Then
                            Insert_lst_Item(lst_List, ndx + 1, tstr, ikey)
                        Else
                            Insert_lst_Item(lst_List, ndx + 1, tstr)
                        End If
                    End If
                    lst_List.SelectedIndex = ndx + 1
                    lst_List.ScrollIntoView(lst_List.SelectedItem)

                Case 2
                    ' Move entry up in list.

                    ' Skip move up request for code in position 0.
                    ndx = lst_List.SelectedIndex
                    ' Index 1 cannot move up, so nothing is ever placed above the placeholder.
                    If ndx <= 1 Then Exit Sub

                    tstr = Get_lst_ItemText(lst_List, ndx)
                    If MedCode Then ikey = Get_lst_ItemKey(lst_List, ndx)
                    lst_List.Items.RemoveAt(ndx)
                    ' Move Up
                    If MedCode Then
                        Insert_lst_Item(lst_List, ndx - 1, tstr, ikey)
                    Else
                        Insert_lst_Item(lst_List, ndx - 1, tstr)
                    End If
                    lst_List.SelectedIndex = ndx - 1
                    lst_List.ScrollIntoView(lst_List.SelectedItem)

                Case 3 ' Sort
                    ' Entries starting with a period are sorted to the end of the list.
                    ikey = lst_List.Items.Count - 1
                    ndx2 = lst_List.SelectedIndex

                    ' Sorting needs at least two real items. ikey counts the items after the
                    ' placeholder.
                    If ikey > 1 Then
                        Dim sArry(ikey - 1) As String
                        Dim s_raw(ikey - 1) As String
                        ReDim Iarry(ikey - 1)

                        ReDim IList(ikey - 1)
                        For ndx = 1 To ikey
                            tstr = Get_lst_ItemText(lst_List, ndx)

                            If String.Compare(tstr, "(New Item)", StringComparison.InvariantCultureIgnoreCase) <> 0 Then
                                s_raw(ndx - 1) = tstr

                                ' The "zzz" prefix on the uppercased sort key pushes period
                                ' entries to the end. For example, ".Other" sorts as "ZZZ.OTHER",
                                ' while s_raw keeps the text as shown.
                                If tstr.StartsWith(".") Then tstr = "zzz" & tstr
                                sArry(ndx - 1) = tstr.ToUpper

                                If MedCode Then IList(ndx - 1) = Get_lst_ItemKey(lst_List, ndx)
                            End If
                        Next

                        ' After the sort, Iarry(n) is the s_raw position of the nth entry. IList
                        ' and s_raw are both indexed through it, so keys stay paired with their
                        ' text.
                        Sort_strs(sArry, Iarry)

                        lst_List.Items.Clear()
                        ' prog_ctrl marks the placeholder insertion as a program change rather
                        ' than a user edit. The saved value is put back straight after.
                        prog_ctrl = True
                        Add_lst_Item(lst_List, "(New Item)", -1)
                        prog_ctrl = my_prog_ctrl

                        For ndx = 0 To ikey - 1
                            If MedCode Then
                                Add_lst_Item(lst_List, s_raw(Iarry(ndx)), IList(Iarry(ndx)))
                            Else
                                Add_lst_Item(lst_List, s_raw(Iarry(ndx)))
                            End If
                        Next

                        ' Redraw listcontrol
                        lst_List.Items.Refresh()

                        If ndx2 = 0 AndAlso ikey > 1 Then
                            ' If the (New Item) placeholder was selected, select the first
                            ' real item instead so it is ready for user input.
                            ndx2 = 1
                        ElseIf ndx2 > ikey Then
                            ndx2 = ikey
                        End If

                        lst_List.SelectedIndex = ndx2
                    End If
            End Select

        Catch ex As Exception
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Log_and_Show_User_Msg + Error_Handler.ErrActions.Allow_Resume_Next, 235216, _
               "Error moving list data on form.", ex, _
               "No remedy is available.", "Admin:cmd_Move_Click")
            ' (Always log details first.)
            ' (If NOT necessary to notify user, use Make_Log_Entry method.)
            ' (If NOT necessary to create log entry, use Show_User_Msg method.)

            If rethrow = True Then
                Throw
            End If

        Finally
            prog_ctrl = my_prog_ctrl
            moveBusy = False
        End Try

    End Sub

    Private Sub cmd_ToClip_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles cmd_ToClip.Click

        Dim tstr As String

        Try
            tstr = Me.fmtList()

            ' Clear runs first, so a failure in SetText leaves the clipboard empty. SetText throws
            ' on an empty string, and that error is reported through the handler.
            My.Computer.Clipboard.Clear()
            My.Computer.Clipboard.SetText(tstr)

        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_and_Show_User_Msg + Error_Handler.ErrActions.Allow_Resume_Next, 235227, _
                 "Error encountered while writing text to the clipboard.", ex, _
                 "No remedy is available.", "Admin:cmd_ToClip_Click")
            ' (Always log details first.)
            ' (If NOT necessary to notify user, use Make_Log_Entry method.)
            ' (If NOT necessary to create log entry, use Show_User_Msg method.)

            If rethrow = True Then
                Throw
            End If

        End Try

    End Sub

End Class
