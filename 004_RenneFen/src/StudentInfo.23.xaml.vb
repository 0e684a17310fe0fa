Option Compare Text

Imports System.Windows
Imports NAV4_DBAcc
Imports DorvaLor
Imports NA_rtfEditor

Partial Public Class StudentInfo
    Inherits Window

    Private Function Add2StudList(ByRef stdit As StudItem) As Integer
        '==================================================================================
        ' Changes objectListview and the global lists, returns an index to the row added.
        '==================================================================================
        Dim rtn As Integer
        Try
            inProc.ProgStart()

            'Do the global list:
            rtn = ProjStuf.studlst_All.GetInsertPosn(stdit.Student_Name) 'find a good insert point (-1=at end)
            ' -1 means append. On an empty global list a blank StudItem goes in first, so the real
            ' item lands at index 1, not 0.
            If rtn = -1 Then  'insert at end
                If ProjStuf.studlst_All.Count() = 0 Then _
                  ProjStuf.studlst_All.Add(New StudItem) 'dummy in case 1st entry
                ProjStuf.studlst_All.Add(stdit)     'real item
                rtn = ProjStuf.studlst_All.Count() - 1
            ElseIf rtn < ProjStuf.studlst_All.Count() Then  'Add into list
                ProjStuf.studlst_All.Insert(rtn, stdit)
            Else 'rtn >= ProjStuf.studlst_All.Count()
                ProjStuf.studlst_All.Add(stdit)
                rtn = ProjStuf.studlst_All.Count() - 1
            End If

            'Do the current list:
            Dim indx As Integer
            If studlst_cur.Count() > 0 Then 'echo some stuff from above, but test duplicate
                indx = studlst_cur.Find_Index(stdit.Student_Key) 'does this key already exist?
                ' When the key is already in the current list nothing is added, and indx keeps the
                ' found position.
                If indx = -1 Then 'Item did not exist - add it.      ...possible dupl StudKeys w/ above lines!
                    indx = studlst_cur.GetInsertPosn(stdit.Student_Name) 'find a good insert point (-1=at end)
                    If indx = -1 Then  'insert at end
                        studlst_cur.Add(stdit)
                        indx = studlst_cur.Count() - 1
                    ElseIf indx < studlst_cur.Count() Then  'Add into list
                        studlst_cur.Insert(indx, stdit)
                    Else 'indx >= studlst_cur.Count()
                        studlst_cur.Add(stdit)
                        indx = studlst_cur.Count() - 1 'new item is last
                    End If
                End If
            Else
                ' With an empty current list, items are added only when the combo holds at most
                ' one entry. Otherwise the current list stays empty.
                If cbo_Students.Items.Count <= 1 Then 'no items
                    studlst_cur.Add(New StudItem) 'dummy
                    studlst_cur.Add(stdit)        'real item
                End If
            End If

            'Do the combo_box
            Update_cboStudents()

        Catch ex As Exception
            If uiTrace Then Logit.LogMulti("StudentInfo.Add2StudList: Error - " & ex.Message)
        Finally
            ' Runs even after an exception, so every ProgStart here is matched by a ProgStop.
            inProc.ProgStop()
        End Try

        ' This is a position in the global list, not in studlst_cur. If an exception is thrown
        ' before rtn is assigned, the caller gets 0.
        Return rtn
    End Function

    Private Sub AddDelStudents()
        '====================================================================================================================
        ' Manage Add-Student and Archive-Student permissions.
        '  There's also permissions to global Lists that control add/delete students. This shouldn't add much new delay
        ' to getting started. Testing will be affected. Care when using SQLiteStudio to change the Lists table
        '--------------------------------------------------------------------------------------------------------------------
        ' 4/4/19  We need to do something about that 999-code for students. Should 9xx codes be banned for schools??
        ' 2-2-20 Set field context menus to separately be active: Add Students Active and Archive Students active.
        ' 2/22/21 V2.0  Leave recordsDelAllowed set "Ini-wide" until a school_No is picked
        '====================================================================================================================
        Dim rcrd_delall As String = clsListParams.Value("Global", "AllowAddStudent").Trim
        If rcrd_delall.Length = 0 Then rcrd_delall = "Y"  'default if value not set
        ' Only the first character counts, compared with "Y". The appended space keeps Substring
        ' valid on an empty string. Under Option Compare Text the comparison ignores case anyway.
        ' Example: "yes" gives True, while "No" or "x" gives False.
        allowAddStudent = ("Y" = (rcrd_delall & " ").Substring(0, 1).ToUpper)

        rcrd_delall = clsListParams.Value("Global", "AllowDeleteStudent").Trim
        If rcrd_delall.Length = 0 Then rcrd_delall = "Y"  'default if value not set
        allowArchStudent = ("Y" = (rcrd_delall & " ").Substring(0, 1).ToUpper)

        rcrd_delall = clsListParams.Value("Global", "AllowRecordsDelete").Trim
        If rcrd_delall.Length = 0 Then rcrd_delall = "N"  'default
        allowRecordsDel = ("Y" = (rcrd_delall & " ").Substring(0, 1).ToUpper) ' so far, Is it Y(es).

        ' The permission is already True in memory for this form. Writing 'No' back to the Lists
        ' table means the next load reads No unless the setting is changed again.
        If allowRecordsDel Then     'If yes, allow deletion until system restart (i.e. this form) 20-04-21
            ' A school number from 1 to 998 targets that school's row. If the setting's source is
            ' 2, the shared 999 row is used instead, the same as when no school is picked.
            If DB_Access.School_No > 0 And DB_Access.School_No < 999 Then
                If INILists.GetSource("Global:AllowRecordsDelete") = 2 Then 'was originally INI-wide
                    rcrd_delall = "999"
                Else
                    rcrd_delall = DB_Access.School_No.ToString
                End If
            Else
                rcrd_delall = "999"       'Default back to INI-wide
            End If

            ' Update the Lists table field:
            Dim sqlcmd As String = "Update Lists Set Key_Value = 'No' Where School_No = " & rcrd_delall
            sqlcmd &= " And Section_Name = 'Global' and Key_Name = 'AllowRecordsDelete'"
            Try
                Dim recs_chgd As Integer = 0
                Dim autonum As Long = 0
                DB_Access.Run_SQL_Cmd(NA_Globals.DBType, sqlcmd, recs_chgd, autonum)
                ' No row changed and no autonumber returned means there is no matching record, so
                ' one is inserted with value 'No'. The Insert gives its values by position, so it
                ' relies on the Lists columns being in the order school, section, key, value.
                If recs_chgd = 0 AndAlso autonum = 0 Then 'no field exists, so...
                    sqlcmd = "Insert Into Lists Values (" & rcrd_delall & ", 'Global', 'AllowRecordsDelete', 'No')"
                    DB_Access.Run_SQL_Cmd(NA_Globals.DBType, sqlcmd, recs_chgd, autonum)
                End If
            Catch ex As Exception
                ' Whether the exception goes on to the caller depends on what HandleError returns.
                rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Abort, 235340, "Error updating Lists table: controlling record delete.",
                                                ex, "No remedy is available.", "StudentInfo:Form_Load")
                If rethrow Then Throw
            End Try

        End If
    End Sub

    Private Sub Fill_Gen_lvs()
        '============================================================================
        ' Fill the listviews on page_general
        '----------------------------------------------------------------------------
        ' V2.9 8/25/21 After updating disp_lst, call lv_Sort with options "Put_Checks2Top" to sort the ListView
        '============================================================================
        Dim field As String  'A listview field with (possibly) several items selected
        Dim indx As Integer  'Which list [0-3]
        Dim disp_lst As dispSimpleList = Nothing
        For lvnum As Integer = 0 To 3
            ' Each position of lvFillList holds one digit naming the list shown there. A non-digit
            ' parses to -1 and that position is skipped. lvFillList must be at least four
            ' characters long.
            field = "" : indx = ParseInt(lvFillList.Substring(lvnum, 1), -1)  'This approach limits us to 9 possible lists, 1 per digit
            Select Case indx
                Case 0 : field = cur_stud.Insurance_Type : disp_lst = disp_SL_Custom0     'Attach to the actual list rather than create a new list object
                Case 1 : field = cur_stud.Custom : disp_lst = disp_SL_Custom1
                Case 2 : field = cur_stud.Custom2 : disp_lst = disp_SL_Custom2
                ' List 3 is backed by the Custom4 field, not Custom3.
                Case 3 : field = cur_stud.Custom4 : disp_lst = disp_SL_Custom3
                Case Else : Continue For
            End Select
            ' Selections are applied before sorting so that checked items can move to the top.
            CntrlHelpers.lv_SelectItems(disp_lst, field) 'transfer string to selected items
            disp_lst.SortBySelected()

            ' Sorting is keyed by position (lvnum), not by the list digit, because each position
            ' has its own ListView control.
            Select Case lvnum
                'We do have disp_SL_CustomX objects, and intermediate lv_CustomX vars, but for now I'm just going to call lv_Sort directly [easier to find]
                Case 0 : lv_Sort(lv_CustomList_0, "Put_Checks2Top")
                Case 1 : lv_Sort(lv_CustomList_1, "Put_Checks2Top")
                Case 2 : lv_Sort(lv_CustomList_2, "Put_Checks2Top")
                Case 3 : lv_Sort(lv_CustomList_3, "Put_Checks2Top")
            End Select
        Next
    End Sub

    Private Sub Fill_Tab_General()
        '*****************************************************************************
        '** Fill the formfields on the "Page_General" TabItem
        '**
        '*****************************************************************************
        Dim grd As String, teach_indx As Integer
        Dim tchr As Teacher
        ' Static, so it keeps its value across calls for the life of the class. Fields are
        ' refilled only when the student key differs from the last one filled. Calling again for
        ' the same student leaves the controls and any edits in them untouched.
        Static last_stud As Integer = -1
        If last_stud <> cur_stud.Student_Key Then
            last_stud = cur_stud.Student_Key
            txt_Name_0.Text = cur_stud.Last_Name
            txt_Name_1.Text = cur_stud.First_Name
            txt_Name_2.Text = cur_stud.Middle_Initial
            txt_Student_ID.Text = cur_stud.Student_ID
            txt_Student_ID.Opacity = 100.0
            txt_SSN.Text = cur_stud.SSN
            ' Dates earlier than 1/3/1900 are treated as unset and shown blank.
            If cur_stud.Date_of_Birth < #1/3/1900# Then
                txt_DOB.Text = ""
            Else : txt_DOB.Text = cur_stud.Date_of_Birth.ToString("M/dd/yy") : End If
            ' Under Option Compare Text, "f" and "m" also match. Any other value clears both
            ' options.
            If cur_stud.Gender = "F" Then : opt_Female.IsChecked = True : exp_Gender.Header = "Female"
            ElseIf cur_stud.Gender = "M" Then : opt_Male.IsChecked = True : exp_Gender.Header = "Male"
            Else : opt_Female.IsChecked = False : opt_Male.IsChecked = False
                exp_Gender.Header = "Gender" : End If

            'Adjust DisplayGrade for 1st selection
            grd = Convert_Grade(cur_stud.Grade)
            CntrlHelpers.set_cbo_Value(cbo_Grade_1, grd)
            Upd_Teacher_lb(1, cur_stud.Grade)
            tchr = ProjStuf.Teacherlst_All.Get_Teacher_Rec(cur_stud.Teacher_Key)
            ' A teacher key below 1 means no teacher, so the combo is left with no selection.
            If tchr.Teacher_Key < 1 Then teach_indx = -1 Else teach_indx = CntrlHelpers.Get_cbo_index(cbo_Teacher_1, tchr.FullName, False, "", True)
            cbo_Teacher_1.SelectedIndex = teach_indx
            If cur_stud.Enrolled < #1/3/1900# Then
                txt_Enrolled.Text = ""
            Else : txt_Enrolled.Text = cur_stud.Enrolled.ToString("M/dd/yy") : End If

            Fill_Gen_lvs()

            'Custom items:
            chk_CustomYN_1.IsChecked = cur_stud.CustomYN_1
            chk_CustomYN_2.IsChecked = cur_stud.CustomYN_2
            chk_CustomYN_3.IsChecked = cur_stud.CustomYN_3
            chk_CustomYN_4.IsChecked = cur_stud.CustomYN_4
            If cur_stud.Custom_Date < #1/3/1900# Then
                txt_CustomDate.Text = ""
            Else : txt_CustomDate.Text = cur_stud.Custom_Date.ToString("M/dd/yy") : End If
            If cur_stud.Custom_Date2 < #1/3/1900# Then
                txt_CustomDate2.Text = ""
            Else : txt_CustomDate2.Text = cur_stud.Custom_Date2.ToString("M/dd/yy") : End If
            txt_MedicaidNo.Text = cur_stud.Medicaid_No
            txt_Notes.Text = cur_stud.Notes

            ' grd is reused here as the picture's file path. When HaveStudentPix is False the
            ' picture control is not touched and keeps whatever it showed.
            If NA_Globals.HaveStudentPix Then   'if do NOT have any student pix, no need for repeated tests
                grd = Get_Stud_Pict(cur_stud)
                If grd.Length > 0 Then     'Assign image control "Source" to the picture's file path
                    ' The path must be absolute for this Uri. On failure the previous picture
                    ' stays in place and the user is told why.
                    Try : img_Picture.Source = New System.Windows.Media.Imaging.BitmapImage(New System.Uri(grd, System.UriKind.Absolute))
                    Catch ex As Exception
                        Dim msg As String = "That student's picture cannot be displayed (" & grd & ")." & CRLF & "Error: " & ex.Message
                        SharedFns.ShowMsg(msg, "Could not display student's picture")
                        If uiTrace Then Logit.LogMulti("StudentInfo.Fill_Tab_General: Error displaying picture: " & CRLF & msg)
                    End Try

                Else : img_Picture.Source = Nothing : End If
            End If
        End If
    End Sub

    Private Function lvGetExpandState(indx As Integer) As Integer
        '=================================================================================================================
        ' What does the general panel look like now?
        '   ...indx is which lv.
        ' Returns -1 if indx is off the table or its row is invisible, 0 if its row is at the shortest size,
        ' 1 if it and another row ([0], or [1] for lv 0) are expanded, 2 if only it is expanded
        '=================================================================================================================
        Dim rtn As Integer

        ' Only rows 0 to 3 exist in grd_Gen1, so anything else returns -1 before RowDefinitions is
        ' indexed.
        If indx < 0 OrElse indx > 3 Then 'is off the table
            rtn = -1
        ElseIf grd_Gen1.RowDefinitions(indx).Height = New GridLength(0.0, GridUnitType.Star) Then     'is invisible
            rtn = -1
        ElseIf grd_Gen1.RowDefinitions(indx).Height = New GridLength(1.0, GridUnitType.Star) Then     'is expanded
            ' Row 0 is compared with row 1, and every other row is compared only with row 0.
            If indx = 0 Then  'test others
                If grd_Gen1.RowDefinitions(1).Height = New GridLength(1.0, GridUnitType.Star) Then
                    rtn = 1  'lv1 is also exp
                Else : rtn = 2
                End If
            Else
                If grd_Gen1.RowDefinitions(0).Height = New GridLength(1.0, GridUnitType.Star) Then
                    rtn = 1  'lv0 is also exp
                Else : rtn = 2
                End If
            End If

        Else        'all others are shortest size
            rtn = 0
        End If

        Return rtn
    End Function

    Private Sub lvSetAccess(isEnabled As Boolean)
        '=================================================================================================================
        ' Set ItemsEnabled/Disabled everywhere
        '=================================================================================================================
        Dim indx As Integer
        For lvnum As Integer = 0 To 3
            indx = ParseInt(lvFillList.Substring(lvnum, 1), -1)  'This approach limits us to 9 possible lists, 1 per digit
            ' Folds the position and the list digit into one code: position times ten plus digit.
            ' Example: position 2 showing list 1 gives 21. A "." position parses to -1, giving -1,
            ' 9, 19 or 29, and none of those selects a list.
            Dim codees As Integer = lvnum * 10 + indx
            Select Case codees
                Case 0 : disp_SL_Custom0.AllEnabled(lv_CustomList_0) = isEnabled
                Case 1 : disp_SL_Custom1.AllEnabled(lv_CustomList_0) = isEnabled
                Case 2 : disp_SL_Custom2.AllEnabled(lv_CustomList_0) = isEnabled
                Case 3 : disp_SL_Custom3.AllEnabled(lv_CustomList_0) = isEnabled
                Case 10 : disp_SL_Custom0.AllEnabled(lv_CustomList_1) = isEnabled
                Case 11 : disp_SL_Custom1.AllEnabled(lv_CustomList_1) = isEnabled
                Case 12 : disp_SL_Custom2.AllEnabled(lv_CustomList_1) = isEnabled
                Case 13 : disp_SL_Custom3.AllEnabled(lv_CustomList_1) = isEnabled
                Case 20 : disp_SL_Custom0.AllEnabled(lv_CustomList_2) = isEnabled
                Case 21 : disp_SL_Custom1.AllEnabled(lv_CustomList_2) = isEnabled
                Case 22 : disp_SL_Custom2.AllEnabled(lv_CustomList_2) = isEnabled
                Case 23 : disp_SL_Custom3.AllEnabled(lv_CustomList_2) = isEnabled
                Case 30 : disp_SL_Custom0.AllEnabled(lv_CustomList_3) = isEnabled
                Case 31 : disp_SL_Custom1.AllEnabled(lv_CustomList_3) = isEnabled
                Case 32 : disp_SL_Custom2.AllEnabled(lv_CustomList_3) = isEnabled
                Case 33 : disp_SL_Custom3.AllEnabled(lv_CustomList_3) = isEnabled

                ' These codes do nothing, and any code not matched by a Case also does nothing.
                Case 4
                Case 5
                Case 6
                Case 7
                Case 8
                Case 9
                Case 24
                Case 25
                Case 26
                Case 27
                Case 28
                Case 29
            End Select
        Next
    End Sub

    Private Sub lvSetHeights(indx As Integer)
        '=================================================================================================================
        ' Set the Grd_Gen1 heights: the expanded row fills the rest, the others shrink
        '=================================================================================================================
        Dim shrink As Integer = 28
        ' Counts the leading positions in lvFillList before the first "." and so gives the number
        ' of lists in use. The appended "." means a string with no "." counts its full length.
        ' Example: "01.." gives 2 and "0123" gives 4. Only rows for lists in use are resized, so
        ' rows that lvSetup set to zero height stay hidden.
        Dim dots As Integer = (lvFillList & ".").IndexOf(".")    'Number of lists in use
        Select Case indx
            Case 0 'Row0 [First listview]
                grd_Gen1.RowDefinitions(0).Height = New GridLength(1.0, GridUnitType.Star)
                If dots > 1 Then grd_Gen1.RowDefinitions(1).Height = New GridLength(shrink)
                If dots > 2 Then grd_Gen1.RowDefinitions(2).Height = New GridLength(shrink)
                If dots > 3 Then grd_Gen1.RowDefinitions(3).Height = New GridLength(shrink)

            Case 1 'Row1 [Second listview]
                grd_Gen1.RowDefinitions(0).Height = New GridLength(shrink)
                grd_Gen1.RowDefinitions(1).Height = New GridLength(1.0, GridUnitType.Star)
                If dots > 2 Then grd_Gen1.RowDefinitions(2).Height = New GridLength(shrink)
                If dots > 3 Then grd_Gen1.RowDefinitions(3).Height = New GridLength(shrink)

            Case 2 'Row2 [Third listview]
                grd_Gen1.RowDefinitions(0).Height = New GridLength(shrink)
                grd_Gen1.RowDefinitions(1).Height = New GridLength(shrink)
                grd_Gen1.RowDefinitions(2).Height = New GridLength(1.0, GridUnitType.Star)
                If dots > 3 Then grd_Gen1.RowDefinitions(3).Height = New GridLength(shrink)

            Case 3 'Row3 [Fourth listview]
                grd_Gen1.RowDefinitions(0).Height = New GridLength(shrink)
                grd_Gen1.RowDefinitions(1).Height = New GridLength(shrink)
                grd_Gen1.RowDefinitions(2).Height = New GridLength(shrink)
                grd_Gen1.RowDefinitions(3).Height = New GridLength(1.0, GridUnitType.Star)

            ' Any other indx, such as -1, gives every row in use an equal share.
            Case Else 'All rows in use share the space equally
                If dots > 0 Then
                    grd_Gen1.RowDefinitions(0).Height = New GridLength(1.0, GridUnitType.Star)
                    If dots > 1 Then grd_Gen1.RowDefinitions(1).Height = New GridLength(1.0, GridUnitType.Star)
                    If dots > 2 Then grd_Gen1.RowDefinitions(2).Height = New GridLength(1.0, GridUnitType.Star)
                    If dots > 3 Then grd_Gen1.RowDefinitions(3).Height = New GridLength(1.0, GridUnitType.Star)
                End If
        End Select
    End Sub

    Private Sub lvSetup()
        '=================================================================================================================
        ' Setup the four general listviews, lv_CustomList_0 through _3
        ' These are too distinct cases to use a loop
        ' We do three things here:
        '  1. Set the header (where _X is 0-3 for four listviews):
        '  2. Set the ListView.ItemsSource
        '  3. Set lvFillList, one digit per listview in use
        ' lvFillList values:  0=ins_type,1=customs,2 =custom2,3=custom4     [these are the indices of disp_SL_CustomX]
        '=================================================================================================================
        Dim listname As String
        Dim listnum As Integer = 0

        'Setup listview#0 with the one list=Ins_type. We want this first.
        listname = clsListParams.Value("Global", "Custom2").Trim
        If listname.Length > 0 Then
            CntrlHelpers.sl_Load_from_INI(ProjStuf.INILists.GetSource("Custom_List2"), disp_SL_Custom0, "Custom_List2") 'get contents for per-child custom studItem field
            ' Records which list occupies position listnum. Fill_Gen_lvs, lvSetAccess and
            ' lvSetHeights all read this.
            lvFillList = RepChar(lvFillList, listnum, "0"c)
            lv_CustomList_0_Hdr.Header = listname
            lv_CustomList_0.ItemsSource = disp_SL_Custom0
            listnum += 1
        End If

        listname = clsListParams.Value("Global", "Custom").Trim
        If listname.Length > 0 Then
            CntrlHelpers.sl_Load_from_INI(ProjStuf.INILists.GetSource("Custom_List"), disp_SL_Custom1, "Custom_List") 'get contents for per-child custom studItem field
            lvFillList = RepChar(lvFillList, listnum, "1"c)
            If listnum = 0 Then lv_CustomList_0_Hdr.Header = listname : lv_CustomList_0.ItemsSource = disp_SL_Custom1
            If listnum = 1 Then lv_CustomList_1_Hdr.Header = listname : lv_CustomList_1.ItemsSource = disp_SL_Custom1
            listnum += 1
        End If

        listname = clsListParams.Value("Global", "Custom2_List").Trim  'May or may not be a List for custom_List
        If listname.Length > 0 Then
            CntrlHelpers.sl_Load_from_INI(ProjStuf.INILists.GetSource("Custom2_List"), disp_SL_Custom2, "Custom2_List") 'get contents for per-child custom studItem field
            lvFillList = RepChar(lvFillList, listnum, "2"c)
            If listnum = 0 Then lv_CustomList_0_Hdr.Header = listname : lv_CustomList_0.ItemsSource = disp_SL_Custom2
            If listnum = 1 Then lv_CustomList_1_Hdr.Header = listname : lv_CustomList_1.ItemsSource = disp_SL_Custom2
            If listnum = 2 Then lv_CustomList_2_Hdr.Header = listname : lv_CustomList_2.ItemsSource = disp_SL_Custom2
            listnum += 1
        End If

        'Listview = controlled by Global:Custom4
        Dim li_header As String = clsListParams.Value("Global", "Custom4").Trim
        If li_header.Length > 0 Then 'figure out where it goes.
            CntrlHelpers.sl_Load_from_INI(ProjStuf.INILists.GetSource("Custom3_List"), disp_SL_Custom3, "Custom3_List") 'get contents for per-child custom studItem field
            lvFillList = RepChar(lvFillList, listnum, "3"c)
            If listnum = 0 Then lv_CustomList_0_Hdr.Header = li_header : lv_CustomList_0.ItemsSource = disp_SL_Custom3 : lvFillList = RepChar(lvFillList, listnum, "3"c)
            If listnum = 1 Then lv_CustomList_1_Hdr.Header = li_header : lv_CustomList_1.ItemsSource = disp_SL_Custom3
            If listnum = 2 Then lv_CustomList_2_Hdr.Header = li_header : lv_CustomList_2.ItemsSource = disp_SL_Custom3 : lvFillList = RepChar(lvFillList, listnum, "3"c)
            If listnum = 3 Then lv_CustomList_3_Hdr.Header = li_header : lv_CustomList_3.ItemsSource = disp_SL_Custom3
            listnum += 1
        End If

        ' Unused rows get zero star height. lvGetExpandState reports such rows as -1, and
        ' lvSetHeights never resizes them.
        If listnum = 0 Then 'no lists:
            lv_CustomList_0.Visibility = Visibility.Collapsed : lv_CustomList_1.Visibility = Visibility.Collapsed
            lv_CustomList_2.Visibility = Visibility.Collapsed : lv_CustomList_3.Visibility = Visibility.Collapsed
            grd_Gen1.RowDefinitions(0).Height = New GridLength(0, GridUnitType.Star) : grd_Gen1.RowDefinitions(1).Height = New GridLength(0, GridUnitType.Star)
            grd_Gen1.RowDefinitions(2).Height = New GridLength(0, GridUnitType.Star) : grd_Gen1.RowDefinitions(3).Height = New GridLength(0, GridUnitType.Star)
        ElseIf listnum = 1 Then ' only 1 list
            lv_CustomList_1.Visibility = Visibility.Collapsed : lv_CustomList_2.Visibility = Visibility.Collapsed : lv_CustomList_3.Visibility = Visibility.Collapsed
            grd_Gen1.RowDefinitions(1).Height = New GridLength(0, GridUnitType.Star) : grd_Gen1.RowDefinitions(2).Height = New GridLength(0, GridUnitType.Star)
            grd_Gen1.RowDefinitions(3).Height = New GridLength(0, GridUnitType.Star)
        ElseIf listnum = 2 Then
            lv_CustomList_2.Visibility = Visibility.Collapsed : lv_CustomList_3.Visibility = Visibility.Collapsed
            grd_Gen1.RowDefinitions(2).Height = New GridLength(0, GridUnitType.Star) : grd_Gen1.RowDefinitions(3).Height = New GridLength(0, GridUnitType.Star)
        ElseIf listnum = 3 Then
            lv_CustomList_3.Visibility = Visibility.Collapsed : grd_Gen1.RowDefinitions(3).Height = New GridLength(0, GridUnitType.Star)
        End If
    End Sub
'-------------------------------------------------------------------------------------------------------------------------

    Private Sub Check_SameAddr(ByRef revers As Boolean, is_same As Boolean)
        '===================================================================================================================
        ' Revers is True if making Father co-dwell with Mother
        '-------------------------------------------------------------------------------------------------------------------
        ' 18Jun22 V3.0.1 Test for student having no contax
        ' 3Dec22  V3.0.3 correct reference to change for Contax to "this["Contax"] (changes in tableRow2(Parents) get saved
        '===================================================================================================================
        Dim mama As Integer, papa As Integer, mom_first As Boolean
        ' Controls change while a student is being picked, and without this guard those changes
        ' would rewrite the contacts.
        If prog_ctrl Then Exit Sub 'don't even think about it during control changes due to picking a student.

        mama = cur_stud.Contax.Get_Index("Mother") : papa = cur_stud.Contax.Get_Index("Father")
        ' is_same is overwritten from the checkbox, so the value passed in is never used.
        mom_first = opt_Relation_0.IsChecked : is_same = chk_SameAddr.IsChecked

        If mama = -1 AndAlso papa = -1 Then Exit Sub 'no parents
        If mama = -1 OrElse papa = -1 Then 'only 1 parent exists

            ' Only one parent exists. If the selected relation is the parent who exists, there is
            ' nothing to copy and nothing changes.
            If (mom_first And papa = -1) OrElse (Not mom_first And mama = -1) Then Exit Sub 'selected redundancy
            ' From here on, only the parent who is not selected exists.
            If mom_first Then
                If is_same Then
                    Dim cntlnkObj As New ContLink       'new "Mother" entry
                    With cur_stud.Contax(papa) : cntlnkObj.Source_Key = .Source_Key : cntlnkObj.Source_Type = .Source_Type
                        cntlnkObj.Contact_Type = "Mother" : cntlnkObj.ContactData.Last_Name = .ContactData.Last_Name : End With
                    Dim indx As Integer = cur_stud.Contax.Get_Index("Mother")
                    If indx > -1 Then
                        With cur_stud.Contax(indx) : cntlnkObj.ContactData.First_Name = .ContactData.First_Name
                            cntlnkObj.ContactData.Middle_Initial = .ContactData.Middle_Initial : End With
                        cur_stud.Contax.RemoveAt(indx)            'Remove old entry
                    End If
                    cur_stud.Contax.Add(cntlnkObj)          'put new entry in the list
                    indx = cur_stud.Contax.Count() - 1
                    If Make_Same_Addr(cur_stud.Contax, papa, indx) Then
                        Me("Contax") = True  'flag record StudDet:Save_Stud_Info
                    End If
                    opt_Contacts_Checked(opt_Relation_0, New RoutedEventArgs)
                Else : Exit Sub : End If

            ElseIf is_same Then
                ' Father is selected but only Mother exists. A new Father entry takes her source
                ' key, source type and last name, and then her address.
                Dim cntlnkObj As New ContLink       'new "Father" entry
                With cur_stud.Contax(mama) : cntlnkObj.Source_Key = .Source_Key : cntlnkObj.Source_Type = .Source_Type
                    cntlnkObj.Contact_Type = "Father" : cntlnkObj.ContactData.Last_Name = .ContactData.Last_Name : End With
                Dim indx As Integer = cur_stud.Contax.Get_Index("Father")
                If indx > -1 Then
                    With cur_stud.Contax(indx) : cntlnkObj.ContactData.First_Name = .ContactData.First_Name
                        cntlnkObj.ContactData.Middle_Initial = .ContactData.Middle_Initial : End With
                    cur_stud.Contax.RemoveAt(indx)            'Remove old entry
                End If
                cur_stud.Contax.Add(cntlnkObj)          'put new entry in the list
                indx = cur_stud.Contax.Count() - 1
                If Make_Same_Addr(cur_stud.Contax, mama, indx) Then
                    Me("Contax") = True  'flag record StudDet:Save_Stud_Info
                End If
                opt_Contacts_Checked(opt_Relation_1, New RoutedEventArgs)

            Else : Exit Sub : End If
            Exit Sub
        End If

        'Both parents exist.

        If mom_first Then
            If is_same Then
                ' revers swaps the argument order of Make_Same_Addr, which reverses the direction
                ' of the copy between the two parents.
                If revers Then
                    If Make_Same_Addr(cur_stud.Contax, mama, papa) Then
                        Me("Contax") = True  'flag record StudDet:Save_Stud_Info
                    End If
                ElseIf Make_Same_Addr(cur_stud.Contax, papa, mama) Then
                    Me("Contax") = True  'flag record StudDet:Save_Stud_Info
                End If
            Else
                ' Unchecking clears the selected parent's address and home phone. The other
                ' parent's address is left as it is.
                With cur_stud.Contax(mama).ContactData 'clear the address
                    .Address1 = "" : .Address2 = "" : .City = "" : .State = "" : .Zip = "" : .Home_Phone = ""
                End With
            End If
            opt_Contacts_Checked(opt_Relation_0, New RoutedEventArgs)

        Else ' dad is 1st
            If is_same Then
                If revers Then
                    If Make_Same_Addr(cur_stud.Contax, papa, mama) Then
                        Me("Contax") = True  'flag record StudDet:Save_Stud_Info
                    End If
                ElseIf Make_Same_Addr(cur_stud.Contax, mama, papa) Then
                    Me("Contax") = True  'flag record StudDet:Save_Stud_Info
                End If
            Else
                With cur_stud.Contax(papa).ContactData 'clear the address
                    .Address1 = "" : .Address2 = "" : .City = "" : .State = "" : .Zip = "" : .Home_Phone = ""
                End With
            End If
            ' mom_first is always False in this branch, so opt_Relation_1 is refreshed.
            If mom_first Then opt_Contacts_Checked(opt_Relation_0, New RoutedEventArgs) Else opt_Contacts_Checked(opt_Relation_1, New RoutedEventArgs)
        End If
        ' Set even when the address was only cleared or Make_Same_Addr returned False, so the
        ' both-parent path always marks the contacts for saving.
        Me("Contax") = True  'flag record StudDet:Save_Stud_Info
    End Sub 'Check_SameAddr


End Class
