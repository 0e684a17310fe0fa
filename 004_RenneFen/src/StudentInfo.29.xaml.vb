Imports System.Windows
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports NA_rtfEditor
Imports System.ComponentModel

Partial Public Class StudentInfo
    Inherits Window



#Region "Properties"
#End Region

#Region "Fills"
    Private Sub Fill_Procslv(Optional procKy As Short = 0)
        '------------------------------------------------------------
        'Purpose: Load the display procedures listview
        'Note(s): cur_stud.Procs_DB
        '         disp_Procs

        'Local declarations
        Dim disp_indx As Integer, proc_indx As Integer,
            row As Integer, rowcnt As Integer, proc_text As String,
            vis_stat As Visibility
        Dim lump_list As List(Of String)
        Dim wk_item As dispProc, wk_Proc As Procedure
        Dim was_prog_ctrl As Boolean = prog_ctrl

        Try
            prog_ctrl = True
            ' Clear_Tab_Procs may change the Change button, so its visibility is saved and put
            ' back afterward.
            vis_stat = cmd_ProcChg.Visibility
            Clear_Tab_Procs()
            cmd_ProcChg.Visibility = vis_stat

            'Set default values
            disp_indx = -1 : proc_indx = -1

            If procKy = 0 Then disp_indx = 0
            'Force selected index change to trigger cbo_ShowProcs_SelectionChanged
            If cbo_ShowProcs.SelectedIndex = -1 Then cbo_ShowProcs.SelectedIndex = 0
        Catch ex As Exception
            If ProjStuf.uiTrace Then ProjStuf.Logit.LogMulti("StudentInfo.Fill_Procslv: Error(0) - " & ex.Message)
        Finally
            ' prog_ctrl is restored to its earlier value rather than set to False, so a caller
            ' that had already set it keeps it set.
            prog_ctrl = was_prog_ctrl
        End Try

        'Fill up the display list
        lump_list = New List(Of String)
        For row = 0 To cur_stud.Procs.Count() - 1
            wk_Proc = cur_stud.Procs(row)
            If wk_Proc.Proc_No < 0 Then
                proc_text = "[New]"
            Else
                proc_text = SharedFns.Get_Proc_Name(wk_Proc.Proc_No)

                With wk_Proc
                    ' Rows are sorted into three bands: 2 means still current (no end date, stored
                    ' as the 1900 null, or ending today or later), 1 means ended since this year's
                    ' start but before today, and 0 means ended before this year's start.
                    If .ToDate < #1/3/1900# Then
                        'WARNING: Raw data from DB not yet converted by EF; DataBase nulls are "01 jan 1900"
                        'Current Procedures selected
                        rowcnt = 2
                    ElseIf .ToDate < SharedFns.Get_RecentStartDate() Then
                        'Current year only displays "This Year" start date (Sept 1) or later
                        rowcnt = 0
                    ElseIf .ToDate < Date.Today Then
                        'History displays "0:00am Today" or earlier
                        rowcnt = 1
                    Else
                        'Ending date is in the future
                        rowcnt = 2
                    End If
                End With

                ' Index 0 keeps only band 2, index 1 drops band 0, and any other index keeps every
                ' row. A procedure that ended last week is band 1, so it shows under this year and
                ' history but not under current.
                Select Case cbo_ShowProcs.SelectedIndex
                    Case 0      'Today
                        If rowcnt = 2 Then
                            'Leave it, goes on list
                        Else
                            'Toss it
                            proc_text = String.Empty
                        End If
                    Case 1      'This year
                        If rowcnt = 0 Then proc_text = String.Empty
                End Select
            End If

            'Dont add duplicates (Discontinued then Current, etc). Can also happen on OnCurrent/Discontinued
            If proc_text.Length > 0 Then
                ' The first row for each name wins and later rows with the same name are skipped,
                ' so the order of cur_stud.Procs decides which Seq_No is listed. Every unsaved row
                ' shares the "[New]" text, so at most one of them appears.
                If Not lump_list.Contains(proc_text) Then
                    lump_list.Add(proc_text)

                    'Does it go on display list
                    wk_item = New dispProc
                    With wk_item
                        .Student_Key = cur_stud.Student_Key
                        .Proc_No = wk_Proc.Proc_No
                        .Seq_No = wk_Proc.Seq_No
                        .Proc_Name = proc_text

                        disp_Procs.Add(wk_item)
                    End With
                End If
            End If
        Next
        ' Reordering happens after all rows are added, so the selection indexes below refer to the
        ' ordered list.
        disp_Procs.PresentationOrder()

        'See if we can find disp_index
        '<Pass in procKy to request a specific proc_key>
        '<If none, try using whatever index was passed on the change selection event>'
        disp_indx = disp_Procs.FindIndex(procKy)
        If disp_indx = -1 Then
            If procKy = 0 AndAlso disp_Procs.Count > 0 Then
                disp_indx = 0
            Else
                proc_indx = disp_Procs.FindIndex(procKy, -1)
            End If
        End If

        'Bind the procedures list to the display screen
        lv_ProcsList.ItemsSource = Nothing
        ' The source is cleared first because assigning the same disp_Procs instance again would
        ' not make the ListView reload.
        lv_ProcsList.ItemsSource = disp_Procs

        Try
            prog_ctrl = True
            Set_Access_Procs(False) 'Disable change procs, allow users to choose/click

            If (disp_indx > -1 And disp_indx < disp_Procs.Count) Then
                lv_ProcsList.SelectedIndex = disp_indx

                lv_ProcsList.ScrollIntoView(lv_ProcsList.Items(disp_indx))
            ElseIf (proc_indx > -1 And proc_indx < disp_Procs.Count) Then
                lv_ProcsList.SelectedIndex = proc_indx

                lv_ProcsList.ScrollIntoView(lv_ProcsList.Items(proc_indx))
            ElseIf disp_Procs.Count > 0 Then
                lv_ProcsList.SelectedIndex = 0

                lv_ProcsList.ScrollIntoView(lv_ProcsList.Items(0))
            End If
        Catch ex As Exception
            If ProjStuf.uiTrace Then ProjStuf.Logit.LogMulti("StudentInfo.Fill_Procslv: Error - " & ex.Message)
        Finally
            prog_ctrl = was_prog_ctrl
        End Try

        'Enable/Disable Change/Add proc
        If OK2ChangeProcs() AndAlso lv_ProcsList.Items.Count >= 1 Then
            cmd_ProcChg.Visibility = Visibility.Visible
        Else
            cmd_ProcChg.Visibility = Visibility.Collapsed
            If OK2ChangeProcs() AndAlso lv_ProcsList.Items.Count = 0 Then cmd_ProcAdd.Visibility = Visibility.Visible
        End If
    End Sub

    Private Sub Fill_Tab_Procedures()
        '------------------------------------------------------------
        'Purpose: Fill in the procedures page
        'Note(s): cur_stud.Procs_DB
        '         disp_Procs
        'Note     Procs are filled from bottom up
        '         cbo_ShowProcs - Current, current year, history

        'Local declarations
        Static prev_ky As Integer = -1
        Dim row As Integer

        ' This runs only when the student changes, so a repeat call for the same student leaves
        ' the tab as it is. The Static value is kept for each window instance.
        If prev_ky <> cur_stud.Student_Key Then
            prev_ky = cur_stud.Student_Key

            'Load the list of potential procedures to the combobox
            If cbo_Procedure.Items.Count < 2 Then
                'Set up the "Show" drop down and add the ComboBoxes
                cbo_ShowProcs.Items.Clear()
                Add_cbo_Item(cbo_ShowProcs, "Current procedures only")
                Add_cbo_Item(cbo_ShowProcs, "This year's procedures")
                Add_cbo_Item(cbo_ShowProcs, "Procedures history")

                '--Procs Tab
                cbo_ProcSelfCare.Items.Clear()
                Add_cbo_Item(cbo_ProcSelfCare, "")
                Add_cbo_Item(cbo_ProcSelfCare, "dependent")
                Add_cbo_Item(cbo_ProcSelfCare, "needs help/supervision")
                Add_cbo_Item(cbo_ProcSelfCare, "independent")

                'Set up lookup values - Current source plus Blank item
                Add_cbo_Item(cbo_Procedure, "", -1)
                For row = 0 To ProcsLst_All.Count - 1
                    Add_cbo_Item(cbo_Procedure, ProcsLst_All(row).Text, ProcsLst_All(row).Number)
                Next row

                'Load up the list view - Column widths, sequence, full name
                Generic.lv_Config_Set(lv_ProcsList, gv_ProcsList, "StudentInfo_lv_ProcsList")

                '...and the frequency drop down
                sl_Load_from_INI(ProjStuf.INILists.GetSource("Med_Frequency"), disp_SL_ProcFreq, "Med_Frequency", True)
                dg_cbo_ProcFreq.ItemsSource = disp_SL_ProcFreq

                '...Procs: Location
                cbo_Load_from_INI(ProjStuf.INILists.GetSource("Proc_Locs"), cbo_ProcLocn, "Proc_Locs", True)
                cbo_Load_from_INI(ProjStuf.INILists.GetSource("Proc_Sup_Locs"), cbo_ProcSupplies, "Proc_Sup_Locs", True)

                '...Procs: Nurse Performer combobox/s
                Generic.Load_NurseInits(cbo_ProcPerformer_1, ProjStuf.NA_Users, True, False)
                ' The blank item is inserted before cloning so both performer combos start with an
                ' empty choice.
                Insert_cbo_Item(cbo_ProcPerformer_1, 0, "")
                Clone_Combobox(cbo_ProcPerformer_1, cbo_ProcPerformer_2)

                'Make listview reappear
                lv_ProcsList.ItemsSource = disp_Procs
            End If
            'Set tab access
            If OK2ChangeProcs() Then cmd_ProcChg.Visibility = Visibility.Visible

            ' The list is filled only when the loaded procedures belong to this student. Otherwise
            ' they are cleared, so another student's rows are never shown or written back.
            If cur_stud.Procs.Count > 0 AndAlso cur_stud.Student_Key = cur_stud.Procs(0).Student_Key Then
                Fill_Procslv()
                'I dont think this should happen... This happens when you violate above AndAlso
                If lv_ProcsList.Items.Count = 0 Then ShowSomeProcs()
            Else
                disp_Procs.Clear()
                disp_ProcDtls.Clear()

                'Rebuild source info to avoid rewriting it back to disk
                'May 30 2019 - Add ability to add already discontinued procedures (Collecting old data)
                '              May have broken "read-only" to "change" reversion
                cur_stud.Procs.Clear()

                'Added statement due to Procedure tab crashing
                If cbo_ShowProcs.SelectedIndex = -1 Then cbo_ShowProcs.SelectedIndex = 0
                Clear_Tab_Procs()

                Set_Access_Procs(False) 'VERY IMPORTANT
                If OK2ChangeProcs() Then cmd_ProcAdd.Visibility = Visibility.Visible
            End If
        End If
    End Sub

    Private Function Get_CurrentProcedure() As Procedure
        '------------------------------------------------------------
        'Purpose: Gets index to current procedure
        'Notes:   Must supply cur_stud
        Get_CurrentProcedure = Nothing

        'Local declarations
        Dim indx As Integer

        indx = Get_CurrentProcedureIndex()

        ' Always returns a Procedure. With no detail row, a new empty one stands in, and it is not
        ' added to cur_stud.Procs.
        If indx = -1 Then
            'Create a dummy procedure to return
            Get_CurrentProcedure = New Procedure
        Else
            Get_CurrentProcedure = cur_stud.Procs(indx)
        End If
    End Function

    Private Function Get_CurrentProcedureIndex() As Integer
        '------------------------------------------------------------
        'Purpose: Gets index to current procedure
        'Notes:   Must supply cur_stud
        Get_CurrentProcedureIndex = -1

        ' The result is an index into cur_stud.Procs, not a display index. As a side effect, if no
        ' detail row is selected, the first one is marked selected.
        If disp_ProcDtls.Count > 0 Then
            Get_CurrentProcedureIndex = disp_ProcDtls.FirstSelectedIndex()
            If Get_CurrentProcedureIndex = -1 Then
                Get_CurrentProcedureIndex = 0
                disp_ProcDtls(Get_CurrentProcedureIndex).IsSelected = True
            End If

            Get_CurrentProcedureIndex = disp_ProcDtls(Get_CurrentProcedureIndex).FindSourceIndex(cur_stud.Procs)
        End If
    End Function

    Private Function Get_ProcIndex() As Integer
        '------------------------------------------------------------
        'Purpose: Get current procedure's source index
        'Notes:   Could return a bad value if source list is stale

        Dim src_indx As Integer

        Get_ProcIndex = -1
        src_indx = -1

        If lv_ProcsList.SelectedIndex = -1 Then
            Return src_indx
        End If

        ' Gives -1 when FindSourceIndex finds no match or the list is stale.
        src_indx = CType(lv_ProcsList.SelectedItem, dispProc).FindSourceIndex(cur_stud.Procs)
        Return src_indx
    End Function

    Private Function Get_ProcNum() As Integer
        '------------------------------------------------------------
        'Purpose: Gets current procedure's number
        'Note(s):

        'Local declarations
        Dim indx As Integer

        indx = cbo_Procedure.SelectedIndex
        If indx > 0 Then
            ' Index 0 is the blank item and returns 0, and no selection returns -1. Otherwise the
            ' item's Tag is parsed, and a Tag that does not parse also gives -1.
            Get_ProcNum = SharedFns.ParseInt(CType(cbo_Procedure.Items(indx), ComboBoxItem).Tag.ToString, -1)
        Else
            Get_ProcNum = indx
        End If
    End Function

#End Region

#Region "Set Access"
    ''' <summary>
    ''' Editing needs rights level exactly 2, a school other than 999, a user who is not an
    ''' administrator, and a selected student.
    ''' </summary>
    Private Function OK2ChangeProcs() As Boolean
        '------------------------------------------------------------
        'Purpose: Stops changes to System.99.9 record
        'Note(s): Will need to change when it comes time
        OK2ChangeProcs = UserAccess.GetAccess("tSI_Procedures") = NA3_Util.UserAccess_Type.WRITE AndAlso cur_stud.School_No <> 999 AndAlso Not NA_Globals.IsAdministrator AndAlso StudentSelected()

    End Function

    Private Sub Set_Access_Procs(ByVal is_open As Boolean)
        '------------------------------------------------------------
        'Purpose: Control access to procedure info: button label, editing
        'Note(s): Called by ProcAddChgBttn_Click(), Clear_Tab_Procs()
        '           and Fill_Procslv().
        Dim is_Open2Change As Boolean,
            is_ReadOnly As Boolean

        'Called with is_open, can't know if OK2ChangeProcs failed
        is_open = is_open AndAlso OK2ChangeProcs()

        'Set visibility for the Add button
        If OK2ChangeProcs() Then
            cmd_ProcAdd.Visibility = Visibility.Visible
        Else
            cmd_ProcAdd.Visibility = Visibility.Collapsed
        End If

        'Set properties for the editor controls
        is_Open2Change = canChangeProcs()

        ' is_ReadOnly is fixed before is_open is forced off for an empty list. With no rows, only
        ' the procedure picker is locked by that change, and the other editors still follow
        ' is_ReadOnly.
        is_ReadOnly = Not is_open OrElse Not is_Open2Change

        If lv_ProcsList.Items.Count = 0 Then
            ' Bold is set only when opening an empty list, and it is reset only when rows exist.
            If is_open Then
                'Emphasize the fact that student has no procedures
                cmd_ProcAdd.FontWeight = FontWeights.Bold
            End If

            is_open = False
        Else
            cmd_ProcAdd.FontWeight = FontWeights.Regular
        End If

        ' The procedure picker can only be changed on a new record. Get_CurrentProcedure never
        ' returns Nothing, so .IsNew is always safe to read here.
        cbo_IsReadOnly(cbo_Procedure, Not is_open OrElse Not is_Open2Change OrElse Not Get_CurrentProcedure.IsNew)
        ' The blank procedure with editing open means a new record whose name is typed in the
        ' required text box.
        If cbo_Procedure.SelectedIndex = 0 AndAlso Not is_ReadOnly Then
            'Editing a brand new record (one that has yet to be timestamped)
            txt_Procedure.Background = brush_Required
            txt_Procedure.Visibility = Visibility.Visible
            txt_Procedure.Width = cbo_Procedure.Width
        Else
            'Change ID, Editing a new discontinued procedure
            txt_Procedure.Visibility = Visibility.Collapsed
        End If

        dg_Procs.IsReadOnly = is_ReadOnly
        cbo_IsReadOnly(cbo_ProcLocn, is_ReadOnly)
        txt_ProcLocn.IsReadOnly = is_ReadOnly

        cbo_IsReadOnly(cbo_ProcSupplies, is_ReadOnly)
        txt_ProcSupplies.IsReadOnly = is_ReadOnly

        cbo_IsReadOnly(cbo_ProcPerformer_1, is_ReadOnly)
        cbo_IsReadOnly(cbo_ProcPerformer_2, is_ReadOnly)
        cbo_IsReadOnly(cbo_ProcSelfCare, is_ReadOnly)

        chk_ProcMedOrders.IsEnabled = Not is_ReadOnly
        chk_ProcParentPerm.IsEnabled = Not is_ReadOnly
        chk_SHARS_Proc.IsEnabled = Not is_ReadOnly
        chk_LatexAllergy.IsEnabled = Not is_ReadOnly
        txt_ProcNotes.IsReadOnly = is_ReadOnly

        'cbo_IsReadOnly makes combos non-usable when selected
        cbo_IsReadOnly(cbo_ProcCbo_0, is_ReadOnly)
        txt_ProcTxt_0.IsReadOnly = is_ReadOnly
        txt_ProcTxt_4.IsReadOnly = is_ReadOnly
        txt_ProcTxt_1.IsReadOnly = is_ReadOnly

        cbo_IsReadOnly(cbo_ProcCbo_1, is_ReadOnly)
        txt_ProcTxt_2.IsReadOnly = is_ReadOnly
        cbo_IsReadOnly(cbo_ProcCbo_2, is_ReadOnly)

        cbo_IsReadOnly(cbo_ProcCbo_3, is_ReadOnly)
        txt_ProcTxt_3.IsReadOnly = is_ReadOnly
        cbo_IsReadOnly(cbo_ProcCbo_4, is_ReadOnly)

        chk_Procchk_0.IsEnabled = Not is_ReadOnly
        chk_Procchk_1.IsEnabled = Not is_ReadOnly
        chk_Procchk_2.IsEnabled = Not is_ReadOnly

        SafeNativeMethods.Do_Events()
    End Sub

#End Region
End Class
