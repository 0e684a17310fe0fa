' Prepares the Admin window before use by reading global list parameters, the user's access rights
' and the current school, then filling every tab's lists, combo boxes and option buttons from
' them. InitForm works on shared state declared elsewhere in the Admin class, such as tLcl_School,
' customs, the disp_SL_* collections, saved_SelCrit and selFlds. Access checks come first, and the
' window closes early if no tab is permitted. Set_Access_Lvl runs only after the controls are
' filled. Option Compare Text makes the = and > string comparisons below case-insensitive, which
' affects the grade matching and the font sort.
Option Compare Text

Imports System.IO
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports System.ServiceProcess
Imports System.ComponentModel
Imports DorvaLor
Imports System.Configuration
Imports System.Windows.Media
Imports System.Collections.ObjectModel

Partial Public Class Admin
    Inherits Window

    Private Sub InitForm()
        Try
            ' When the NicNoc feature is off and the form is not in reports-only mode, access to
            ' the tADM_NicNoc tab is forced to level 0 before SetTabLevelAccess evaluates the tabs
            ' further down.
            If Not NA_Globals.UseNicNoc AndAlso Not rptsOnly Then
                UserAccess.SetAccess("tADM_NicNoc", 0)
            End If

            ' The wait cursor stays until the Finally block restores the arrow, including on the
            ' early exit when access is denied.
            Me.Cursor = Cursors.Wait

            'Determine whether custom Y/N's exist
            useYN1 = (clsListParams.Value("Global", "CustomYN_1").Trim.Length > 0)
            useYN2 = (clsListParams.Value("Global", "CustomYN_2").Trim.Length > 0)
            useYN3 = (clsListParams.Value("Global", "CustomYN_3").Trim.Length > 0)
            useYN4 = (clsListParams.Value("Global", "CustomYN_4").Trim.Length > 0)

            Dim cnt As Integer
            Dim i As Integer
            Dim s As String
            Dim T As String

            Dim tColl As New Schools
            cnt = tColl.Get_Schools(Lcl_School.School_No)
            If cnt = 1 Then
                tLcl_School = tColl(0)
            Else
                tLcl_School = New School

                If Lcl_School.School_No = 0 Then
                    tLcl_School.School_No = 999
                Else
                    tLcl_School.School_No = Lcl_School.School_No
                End If
                tLcl_School.Nurse_Initials = Lcl_School.Nurse_Initials
                tLcl_School.State = Lcl_School.State
            End If
            tColl = Nothing

            ' The nurse's initials are compared case-insensitively, so "ab" and "AB" both mark the
            ' user as the main nurse for the school.
            isMainNurse = (String.Compare(NA_Globals.NursesInitials, tLcl_School.Nurse_Initials, True) = 0)
            If isMainNurse Then
                If uiTrace Then Logit.LogMulti("Admin.InitForm-User *IS* the main nurse for this school. (" & NA_Globals.NursesInitials & ")")
            Else
                If uiTrace Then Logit.LogMulti("Admin.InitForm-User is *NOT* the main nurse for this school. (" & NA_Globals.NursesInitials & "/" & tLcl_School.Nurse_Initials & ")")
            End If

            ' When the user can reach no tab, the window closes and the method returns. The
            ' Finally block still resets the cursor and prog_ctrl.
            If Not SetTabLevelAccess(Me) Then
                SharedFns.ShowMsg("You have not been granted permission to perform administrative tasks.", "Access denied")
                Me.Close()
                Exit Sub
            End If

            ' In reports-only mode, each report category is enabled by the highest report-level
            ' right (rStd, rVst and so on). For a general user, each category is enabled by the
            ' matching data-tab right. The letters category (opt_RptFor_3) is always enabled for a
            ' general user.
            If UserAccess.GetAccess("tADM_Reports") > NA3_Util.UserAccess_Type.NONE Then
                If rptsOnly Then
                    If uiTrace Then Logit.LogMulti("Admin.InitForm-Setting access of reporting only")
                    opt_RptFor_0.IsEnabled = UserAccess.GetHighestLevel("rStd") > 0
                    opt_RptFor_1.IsEnabled = UserAccess.GetHighestLevel("rVst") > 0

                    opt_RptFor_2.IsEnabled = UserAccess.GetHighestLevel("rAdm") > 0
                    opt_RptFor_3.IsEnabled = UserAccess.GetHighestLevel("rLtr") > 0

                    opt_RptFor_4.IsEnabled = UserAccess.GetHighestLevel("rImm") > 0
                    opt_RptFor_5.IsEnabled = UserAccess.GetHighestLevel("rScr") > 0
                    cmd_Admin.Visibility = Visibility.Collapsed
                    cmd_Passwords.Visibility = Visibility.Collapsed

                Else
                    If uiTrace Then Logit.LogMulti("Admin.InitForm-Setting access for general user")
                    opt_RptFor_0.IsEnabled = UserAccess.GetAccess("tSI_General") > NA3_Util.UserAccess_Type.NONE
                    opt_RptFor_1.IsEnabled = UserAccess.GetAccess("tCV_Record") > NA3_Util.UserAccess_Type.NONE

                    opt_RptFor_2.IsEnabled = UserAccess.GetAccess("tADM_School") > NA3_Util.UserAccess_Type.NONE
                    opt_RptFor_3.IsEnabled = True

                    opt_RptFor_4.IsEnabled = UserAccess.GetAccess("tSI_Immunizations") > NA3_Util.UserAccess_Type.NONE
                    opt_RptFor_5.IsEnabled = UserAccess.GetAccess("tSI_Screenings") > NA3_Util.UserAccess_Type.NONE
                End If
            End If

            gb_FormLetter.Visibility = Visibility.Collapsed

            If uiTrace Then Logit.LogMulti("Admin.InitForm-Setting class objects")

            ' The database-location list needs the database type and ini file before it can be
            ' used on the Databases tab.
            lst_DB_Loc.DBType = NA_Globals.DBType
            lst_DB_Loc.IniFile = NA_Globals.IniFile

            'Populate listboxes
            If uiTrace Then Logit.LogMulti("Admin.InitForm-Loading listboxes")
            ' Grade codes run from -3 to 12, giving 16 display items converted to text by
            ' Convert_Grade. Each item starts unchecked.
            For i = -3 To 12
                disp_SL_Grades.Add(New dispSimpleItem(SharedFns.Convert_Grade(i)))
            Next

            ' Administrators load grades under the "Grade_Level" key using the current database
            ' type. Other users load the "School_Grade" key with a fixed type argument of 1.
            If NA_Globals.IsAdministrator Then
                cnt = cbo_Load_from_INI(NA_Globals.DBType, cbo_Grade_0, "Grade_Level")
            Else
                cnt = cbo_Load_from_INI(1, cbo_Grade_0, "School_Grade")
            End If
            ' cbo_Grade_1 is a copy of the grade list with a blank entry at index 0, so "no grade"
            ' can be chosen.
            Clone_Combobox(cbo_Grade_0, cbo_Grade_1)
            Insert_cbo_Item(cbo_Grade_1, 0, " ")

            If CurrentUser = UserType.NetworkNoBU Then
                lv_Schools.Visibility = Visibility.Collapsed
            Else
                ' The "User ID" value is taken from the main connection string, split on ";", and
                ' passed with the nurse's initials to build the school list view.
                T = SharedFns.Get_ParmVal(NA_Globals.ConnectionStringMain, "User ID", ";")

                popSchoolList(T, NA_Globals.NursesInitials)
            End If

            If uiTrace Then Logit.LogMulti("Admin.InitForm-Loading teachers")
            cbo_Teachers.ItemsSource = Teacherlst_All
            If Teacherlst_All.Count() > 0 Then
                cbo_Teachers.SelectedIndex = 0
            End If

            Load_NurseInits(cbo_NurseInits, NA_Users, False, False)

            If uiTrace Then Logit.LogMulti("Admin.InitForm-Loading meds list")
            cnt = lclMedsLst.Load_col("", NA_Globals.DBType)

            If uiTrace Then Logit.LogMulti("Admin.InitForm-Loading list of lists")
            opt_ListType_0.IsChecked = True

            'Select grades in this school
            If uiTrace Then Logit.LogMulti("Admin.InitForm-Selecting grades in this school")
            ' A grade item is checked when its text matches an entry loaded into cbo_Grade_0.
            ' Because of Option Compare Text, "kg" matches "KG". This reuses cnt, overwriting the
            ' count returned by the combo loader.
            For cnt = 0 To cbo_Grade_0.Items.Count - 1
                s = cbo_Grade_0.Items.Item(cnt).ToString
                For i = 0 To disp_SL_Grades.Count - 1
                    If s = disp_SL_Grades.Item(i).Text Then
                        disp_SL_Grades.Item(i).IsChecked = True
                        Exit For
                    End If
                Next
            Next cnt
            lv_Grades.ItemsSource = disp_SL_Grades


            'Fill in school information
            If uiTrace Then Logit.LogMulti("Admin.InitForm-Filling in school information")
            s = clsListParams.Value("Global", "NurseDesig").Trim
            If s.Length = 0 Then s = "Nurse"
            gb_NurseData.Header = s

            ' Stand-alone and NetworkNoBU users see every school with a positive number. Other
            ' users are limited to the schools in allSchls.ListofAllSchools. Both filters are
            ' sorted by name.
            If CurrentUser = UserType.NetworkNoBU OrElse CurrentUser = UserType.StandAlone Then
                s = "School_No > 0"
            Else
                s = "School_No IN(" & allSchls.ListofAllSchools & ")"
            End If

            s &= " Order By School_Name"

            cbo_Load_from_Tbl(NA_Globals.DBType, cbo_School_No, "Schools", "School_No", "School_Name", s)
            If cbo_School_No.Items.Count > 0 Then
                For cnt = 0 To cbo_School_No.Items.Count - 1
                    Dim cboi As ComboBoxItem = cbo_School_No.Items.Item(cnt)
                    s = cboi.Content.ToString
                    ' The school number is the first word of the item text, reduced modulo 1000.
                    ' For example, "1005 - Lincoln" gets tag 5 and "999 - Unassigned" gets tag
                    ' 999.
                    i = SharedFns.ParseInt(First_Word(s)) Mod 1000
                    cboi.Tag = i
                Next cnt

                ' After the For loop, cnt equals the item count, which the enclosing check already
                ' guarantees is above zero.
                If cnt > 0 Then
                    ' The current school is located by the prefix "<number> -". If it is not found
                    ' and the first item's tag is 999, the second item is preferred when one
                    ' exists. Otherwise the first item is selected.
                    cnt = cbo_School_No.Get_cbo_index(tLcl_School.School_No.ToString & " -")
                    If cnt <> -1 Then
                        cbo_School_No.SelectedIndex = cnt
                    Else
                        If CInt(CType(cbo_School_No.Items.Item(0), ComboBoxItem).Tag.ToString) = 999 Then
                            If cbo_School_No.Items.Count > 1 Then
                                cbo_School_No.SelectedIndex = 1
                            Else
                                cbo_School_No.SelectedIndex = 0
                            End If
                        Else
                            cbo_School_No.SelectedIndex = 0
                        End If

                    End If
                End If
            End If

            disp_SL_Grades.AllEnabled(lv_Grades) = True

            ' The teacher building caption defaults to "Building" when the global parameter is
            ' blank.
            TchrBldgText = clsListParams.Value("Global", "TchrBldgText").Trim
            If TchrBldgText.Length = 0 Then TchrBldgText = "Building"
            lbl_Bldg.Content = TchrBldgText

            If uiTrace Then Logit.LogMulti("Admin.InitForm-Loading grades combobox")
            Clone_Combobox(cbo_Grade_0, cbo_MoveGrade)
            ' "(All)" is inserted only when there are at least two grades. The last grade is then
            ' selected, before the archive grades are appended by AddInArchiveGrades.
            If cbo_MoveGrade.Items.Count > 1 Then
                Insert_cbo_Item(cbo_MoveGrade, 0, "(All)")
                cbo_MoveGrade.SelectedIndex = cbo_MoveGrade.Items.Count - 1
            End If
            AddInArchiveGrades(cbo_MoveGrade)

            ' One dispImmReq row is made per immunization in Immunz_All, in the same order.
            For cnt = 0 To Immunz_All.Count - 1
                disp_ImmReqs.Add(New dispImmReq(Immunz_All.Item(cnt)))
            Next
            dg_ImmReqs.ItemsSource = disp_ImmReqs

            lbl_ImmsReqd.Background = brush_Acceptable

            ' The "no edit" label is shown, with a softened acceptable-colour background, only for
            ' stand-alone or NetworkNoBU users who hold WRITE access to immunizations. Every other
            ' case hides it.
            If CurrentUser = UserType.NetworkNoBU OrElse CurrentUser = UserType.StandAlone Then
                If UserAccess.GetAccess("tADM_Immunizations") = NA3_Util.UserAccess_Type.WRITE Then
                    lbl_ImmsNoEdit.Background = ColorAttenuate(brush_Acceptable)
                Else
                    lbl_ImmsNoEdit.Visibility = Visibility.Collapsed
                End If
            Else
                lbl_ImmsNoEdit.Visibility = Visibility.Collapsed
            End If

            ' The state's immunization requirements file name is shown in the tooltip. Its
            ' last-write time is added in brackets only when a name is returned. For example,
            ' "File: reqs.xml [<timestamp>]".
            s = Share_Rpts.Get_ImmReqs_FN(Lcl_School.State)

            If s.Length > 0 Then
                s &= " [" & File.GetLastWriteTime(s) & "]"
            End If
            lbl_ImmsReqd.ToolTip = "File: " & s

            ' Restores the saved layout of the requirements grid under the key "Admin_dg_ImmReqs".
            dg_Config_Set(dg_ImmReqs, "Admin_dg_ImmReqs")

            If uiTrace Then Logit.LogMulti("Admin.InitForm-Specify database option")
            opt_Databases_2.Content = "Detach database"
            opt_Databases_2.IsEnabled = True
            opt_Databases_2.Visibility = Visibility.Visible
            opt_Databases_3.Content = "Attach a database"
            opt_Databases_3.IsEnabled = True
            opt_Databases_3.Visibility = Visibility.Visible
            ' The first two database options depend on the user type. NetworkNoBU gets backup
            ' enabled and restore disabled. Networked_WithBU gets "Synchronize local database"
            ' with restore hidden. Any other networked type gets "N/A" with restore, detach and
            ' attach all hidden. StandAlone gets both backup and restore enabled.
            If (CurrentUser = UserType.NetworkNoBU) Then
                opt_Databases_0.Content = "Backup Network database"
                opt_Databases_0.IsEnabled = True

                opt_Databases_1.Content = "Restore Network database"
                opt_Databases_1.IsEnabled = False
            ElseIf CurrentUser <> UserType.StandAlone Then
                If CurrentUser = UserType.Networked_WithBU Then
                    opt_Databases_0.Content = "Synchronize local database"
                    opt_Databases_0.IsEnabled = True
                Else
                    opt_Databases_0.Content = "N/A"
                    opt_Databases_0.IsEnabled = False
                    opt_Databases_2.Visibility = Visibility.Collapsed
                    opt_Databases_3.Visibility = Visibility.Collapsed

                End If
                opt_Databases_1.Content = "N/A"
                opt_Databases_1.Visibility = Visibility.Collapsed

            Else
                opt_Databases_0.Content = "Backup database"
                opt_Databases_0.IsEnabled = True

                opt_Databases_1.Content = "Restore database"
                opt_Databases_1.IsEnabled = True
            End If
            opt_Databases_0.IsChecked = True
            opt_Acts_0.IsChecked = True

            cmd_goto_EndOfYear.Visibility = Visibility.Visible

            ' The import button appears only when the import program exists under the
            ' application's Import folder.
            If File.Exists(uiAppPath_pgm & "Import\NA_ImportData.exe") Then
                cmd_goto_ImportData.Visibility = Visibility.Visible
            End If

            ' For stand-alone and NetworkNoBU users, server setup is offered when NAV4_Setup.exe
            ' exists in either SrvrSetup or Support. The configuration button also needs that
            ' button visible, a user level below 2, and NA_ConfigSetup.exe in one of the same two
            ' folders.
            If CurrentUser = UserType.NetworkNoBU OrElse CurrentUser = UserType.StandAlone Then
                If File.Exists(uiAppPath_pgm & "SrvrSetup\NAV4_Setup.exe") Then
                    cmd_goto_ServerSetup.Visibility = Visibility.Visible
                ElseIf File.Exists(uiAppPath_pgm & "Support\NAV4_Setup.exe") Then
                    cmd_goto_ServerSetup.Visibility = Visibility.Visible
                End If

                If cmd_goto_ServerSetup.Visibility = Visibility.Visible Then
                    If File.Exists(uiAppPath_pgm & "SrvrSetup\NA_SrvrSetup.exe") Then
                        cmd_goto_ServerSetup.Visibility = Visibility.Visible
                    ElseIf File.Exists(uiAppPath_pgm & "Support\NA_SrvrSetup.exe") Then
                        cmd_goto_ServerSetup.Visibility = Visibility.Visible
                    End If

                    If NA_Globals.UserLevel < 2 Then
                        If File.Exists(uiAppPath_pgm & "SrvrSetup\NA_ConfigSetup.exe") Then
                            cmd_goto_Config.Visibility = Visibility.Visible
                        ElseIf File.Exists(uiAppPath_pgm & "Support\NA_ConfigSetup.exe") Then
                            cmd_goto_Config.Visibility = Visibility.Visible
                        End If
                    End If
                End If
            End If

            ' The medication type list is rebuilt from empty, so it always holds exactly these
            ' three entries.
            cbo_MedType.Items.Clear()
            Add_cbo_Item(cbo_MedType, "OTC med")
            Add_cbo_Item(cbo_MedType, "Prescription med")
            Add_cbo_Item(cbo_MedType, "Protocol med")

            ' Set_YesNo_List fills customs with its leading entries before the custom fields below
            ' are appended in pairs.
            Set_YesNo_List(customs)

            'customs is a list which stores the text-value pairs of those items
            '  that will be used as selection criteria
            '  Each entry in this list should be stored as the
            '  Descriptive name, (i.e., Description shown in the listbox)
            '  Listname if any, i.e., "ADM_TransType",
            '  if no listname, store an empty string here.

            s = clsListParams.Value("Global", "Custom").Trim
            customs.Add(s)
            If s.Length = 0 Then
                customs.Add("")
            Else
                customs.Add("Custom_List")
            End If

            ' Custom2 falls back to "Insurance Type", so this pair always has a description and
            ' always records "Custom_List2".
            T = clsListParams.Value("Global", "Custom2").Trim
            If T.Length = 0 Then T = "Insurance Type"
            customs.Add(T)
            If T.Length = 0 Then
                customs.Add("")
            Else
                customs.Add("Custom_List2")
            End If

            ' Each remaining parameter adds its text as the description. A blank value pairs with
            ' an empty list name, and a non-blank one pairs with the fixed list name shown.
            T = clsListParams.Value("Global", "Custom2_List").Trim
            customs.Add(T)
            If T.Length = 0 Then
                customs.Add("")
            Else
                customs.Add("Custom2_List")
            End If

            T = clsListParams.Value("Global", "Custom4").Trim
            customs.Add(T)
            If T.Length = 0 Then
                customs.Add("")
            Else
                customs.Add("Custom3_List")
            End If

            ' Each colour scheme becomes an item keyed by school number and named by CS_Name.
            ' Schemes in the saved in-use list are then checked, and the list is re-sorted after
            ' each check so checked items group together.
            Dim saved_ColorSchemes() As String = CS_ColorSchemes.Get_InUseList

            For cnt = 0 To CS_ColorSchemes.Count - 1
                disp_SL_CS_List.Add(New dispSimpleItem(CS_ColorSchemes.Item(cnt).School_No, CS_ColorSchemes.Item(cnt).CS_Name))
            Next

            For i = 0 To saved_ColorSchemes.Length - 1
                cnt = disp_SL_CS_List.Get_Index(saved_ColorSchemes(i))
                If cnt > -1 Then
                    disp_SL_CS_List.Item(cnt).IsChecked = True
                    disp_SL_CS_List.SortByChecked()
                End If

            Next
            lv_CS_List.ItemsSource = disp_SL_CS_List

            disp_SL_CS_List.AllEnabled(lv_CS_List) = True

            Fill_NamedColors()

            ' The number passed with each element is its identifier, not its position. The list
            ' order differs from the identifier order, for example error (4) comes after caution
            ' (5).
            lst_CS_Elements.Add_lst_Item("Top gradient color", 1)
            lst_CS_Elements.Add_lst_Item("Bottom gradient color", 2)
            lst_CS_Elements.Add_lst_Item("Text and border color", 3)
            lst_CS_Elements.Add_lst_Item("Background indicating current input area", 6)
            lst_CS_Elements.Add_lst_Item("Background designating acceptable value", 10)
            lst_CS_Elements.Add_lst_Item("Background designating warning/caution", 5)
            lst_CS_Elements.Add_lst_Item("Background designating error/unacceptable value", 4)
            lst_CS_Elements.Add_lst_Item("Dark header color", 7)
            lst_CS_Elements.Add_lst_Item("Dark header text color", 8)

            ' This is an insertion sort with "zzz" as an end marker. Each font is placed before
            ' the first entry that compares greater. For example, Arial then Calibri gives [Arial,
            ' Calibri, zzz]. A name that does not compare below "zzz" is not inserted, and equal
            ' names are kept side by side.
            Dim slArray As New List(Of String)
            slArray.Add("zzz")
            For Each fontFam As FontFamily In System.Windows.Media.Fonts.SystemFontFamilies
                For i = 0 To slArray.Count - 1
                    If slArray.Item(i) > fontFam.Source Then
                        slArray.Insert(i, fontFam.Source)
                        Exit For
                    End If
                Next
            Next

            ' Stopping at Count - 2 leaves the "zzz" marker out of the displayed fonts.
            For cnt = 0 To slArray.Count - 2
                disp_SL_CS_Fonts.Add(New dispSimpleItem(slArray.Item(cnt)))
            Next
            lv_CS_Fonts.ItemsSource = disp_SL_CS_Fonts

            disp_SL_CS_Fonts.AllEnabled(lv_CS_Fonts) = True

            ' The current scheme is preselected only when its name is found in the list.
            cnt = disp_SL_CS_List.Get_Index(CS_Current.CS_Name)
            If (cnt >= 0 AndAlso (cnt < disp_SL_CS_List.Count)) Then lv_CS_List.SelectedIndex = cnt

            If uiTrace Then Logit.LogMulti("Admin.InitForm-Setting access to certain portions of the form")
            ' Applied after the controls are filled, so the access level acts on the populated
            ' form.
            Set_Access_Lvl(NA_Globals.UserLevel)

            'select fields to print
            Dim aryScreenings As Collection(Of String) = Get_Screenings_List()
            ' The report screening filter gets every screening type plus "(All)" at the top. The
            ' edits to aryScreenings further down happen after this combo is loaded.
            cbo_Load_from_col(cbo_ScreeningType, aryScreenings, False)
            Insert_cbo_Item(cbo_ScreeningType, 0, "(All)")

            saved_SelCrit = Get_SavedSelCrit()

            ' The saved criteria list starts with a blank entry, followed by one "Number - Text"
            ' line per saved criterion.
            lst_SavedCrit.Add_lst_Item("")
            For cnt = 0 To saved_SelCrit.Count - 1
                With saved_SelCrit.Item(cnt)
                    lst_SavedCrit.Add_lst_Item(.Number.ToString & " - " & .Text)
                End With
            Next

            ' The selectable report fields tree is built from a RptCriteria created with argument
            ' 0.
            selFlds = New RptCriteria(0)
            selFlds.BuildTreeView(tv_SelFlds)

            If uiTrace Then Logit.LogMulti("Admin.InitForm-Loading listboxes for group changes")

            ' Reports-only mode hides the group actions and relabels the group-changes tab as a
            ' student list, then skips loading the assignment combos.
            If rptsOnly Then
                gb_GrpActions.Visibility = Visibility.Collapsed

                tab_Admin_GrpChanges.Header = "Student List"
                chk_StudList.Content = "Students from 'Student List' tab"
                Title = "Reports for Nurse's Aide"
            Else
                cbo_Assign_0.Items.Clear()

                ' "School" is offered as an assignment target only when more than one school is
                ' listed.
                If cbo_School_No.Items.Count > 1 Then
                    Add_cbo_Item(cbo_Assign_0, "School", 0)
                End If
                Add_cbo_Item(cbo_Assign_0, "Grade", 1)
                Add_cbo_Item(cbo_Assign_0, "Teacher", 2)
                Add_cbo_Item(cbo_Assign_0, "Gender", 4)

                i = 6
                ' customs stores (description, list name) pairs, so only even indexes are read.
                ' The item value is 6 plus the pair index, so it keeps its position even when
                ' blank pairs are skipped. For example, the entry at index 4 gets value 8.
                For cnt = 0 To customs.Count - 2 Step 2
                    s = customs.Item(cnt).Trim()
                    If s.Length > 0 Then
                        Add_cbo_Item(cbo_Assign_0, s, i + cnt \ 2)
                    End If
                Next cnt
                cbo_Assign_0.SelectedIndex = 0


                If uiTrace Then Logit.LogMulti("Admin.InitForm-Specify screening types")
                ' The loop walks backwards, so RemoveAt does not shift entries that have not been
                ' checked yet. Ht/Wt and Blood Press cannot be assigned as group changes.
                For i = aryScreenings.Count - 1 To 0 Step -1
                    If String.Compare(aryScreenings.Item(i), "Ht/Wt", StringComparison.InvariantCultureIgnoreCase) = 0 Then
                        aryScreenings.RemoveAt(i)

                    ElseIf String.Compare(aryScreenings.Item(i), "Blood Press", StringComparison.InvariantCultureIgnoreCase) = 0 Then
                        aryScreenings.RemoveAt(i)
                    End If
                Next

                ' The first "Vision" entry is replaced by "Vision (Far)" followed by "Vision
                ' (Near)". Exit For stops after this one split, because the insert shifts the
                ' remaining entries.
                For i = 0 To aryScreenings.Count - 1
                    If String.Compare(aryScreenings.Item(i), "Vision", True) = 0 Then
                        aryScreenings.Item(i) = "Vision (Near)"
                        aryScreenings.Insert(i, "Vision (Far)")
                        Exit For
                    End If
                Next
                cbo_Load_from_col(cbo_Assign_1, aryScreenings, False)
                If cbo_Assign_1.Items.Count > 0 Then cbo_Assign_1.SelectedIndex() = 0

                cbo_Assign_2.Items.Clear()
                ' Each immunization is listed by name, with its code stored as the item value.
                For cnt = 0 To Immunz_All.Count - 1
                    With Immunz_All(cnt)
                        Add_cbo_Item(cbo_Assign_2, .Immuniz_Name, .Immuniz_Code)
                    End With
                Next
            End If

            ' The opening tab is Reports in reports-only mode and School Info otherwise.
            If rptsOnly Then
                SelectTab(tab_Admin_Reports.Name)
            Else
                SelectTab(tab_Admin_SchoolInfo.Name)
            End If
            ' Restores the saved column layout of the fields list view under the key
            ' "Admin_lv_FldsList".
            lv_Config_Set(lv_FldsList, gv_FldsList, "Admin_lv_FldsList")

            If uiTrace Then Logit.LogMulti("Admin.InitForm-Exiting procedure")

        Catch ex As System.Exception
            ' The handler shows and logs the error under code 235202 and returns whether the
            ' exception should be rethrown to the caller.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.DispAlert Or Error_Handler.ErrActions.LogAlert, 235202,
                                  "Error initializing Admin form.",
                                  ex, "No remedy is available.", "Admin:Admin_Loaded")
            If rethrow Then Throw
        Finally
            ' Runs on every path, including the early access-denied exit, resetting the cursor and
            ' clearing prog_ctrl.
            Me.Cursor = Cursors.Arrow
            prog_ctrl = False
        End Try

    End Sub

End Class
