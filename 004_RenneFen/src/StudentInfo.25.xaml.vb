' Loads and manages a student's alerts, allergies, health history and comments in this window.
' Fill_Tab_Alerts2 prepares the tab once per student, and Fill_AA2slv builds the record list from
' cur_stud.Alertz2, filtered by the type radio buttons, the show-all check box and the period
' combo. Fill_AA2sDtl loads one record's notes into disp_AA2_Descrip for the notes grid.
' Set_AlertCounts writes the per-type counts into the radio captions. Set_AA2_Buttons and
' Set_Access_AA2s set buttons and read-only state from OK2ChangeAA2s. Most steps save prog_ctrl,
' set it around control changes and restore it in Finally, and edits flag the student dirty
' through Me("Alertz").
Option Compare Text

Imports System.Data.Common
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports NAV4_DBAcc

Partial Public Class StudentInfo
    Inherits Window



    ''' <summary>
    ''' Loads the notes of the record whose Alert_No equals alrtNo into disp_AA2_Descrip, provided
    ''' the record passes the period filter. It then refreshes the grid, sets edit access and
    ''' updates the buttons.
    ''' </summary>
    Private Sub Fill_AA2sDtl(alrtNo As Short)

        Dim cur_rowIndex As Integer
        Dim cur_colIndex As Integer
        ' The caller's prog_ctrl is kept here so that both Try blocks can hand it back unchanged
        ' in Finally.
        Dim saveProgCtrl As Boolean = prog_ctrl

        Try
            prog_ctrl = True

            cur_rowIndex = -1
            cur_colIndex = -1
            If alrtNo = 0 Then cur_rowIndex = 0
            ' With no period chosen, "Current only" is selected so the filter below has a defined
            ' case.
            If cbo_ShowAA2s.SelectedIndex = -1 Then
                cbo_ShowAA2s.SelectedIndex = 0
            End If
        Catch ex As Exception
            If ProjStuf.uiTrace Then Logit.LogMulti("StudentInfo.Fill_AA2sDtl: Error(0) - " & ex.Message)
        Finally
            prog_ctrl = saveProgCtrl
        End Try

        '  The pupose of the following segment is to load the appropriate AA2 detail record into disp_AA2_Descrip
        '  No need to put the record into the student object.
        disp_AA2_Descrip.Clear()

        Dim shw_this_one As Boolean
        Dim chk_ended As Integer
        For i As Integer = 0 To cur_stud.Alertz2.Count - 1
            With cur_stud.Alertz2(i)
                If .Alert_No = alrtNo Then
                    ' chk_ended ranks the end date. 2 means still current: no end date (before
                    ' 1/3/1900), ending today or later, or alrtNo above 1. 1 means it ended this
                    ' period, and 0 means it ended before the recent start date. For example, with
                    ' alrtNo 1 and an end date of yesterday that falls after the recent start, the
                    ' result is 1.
                    If alrtNo > 1 OrElse .EndDate < #1/3/1900# Then chk_ended = 2 _
                    Else If .EndDate < Get_RecentStartDate() Then chk_ended = 0 _
                    Else If .EndDate < Date.Today Then chk_ended = 1 Else chk_ended = 2

                    ' Combo index 0 shows only chk_ended 2, and index 1 also admits 1. Any other
                    ' index shows everything, so in the example above the record is hidden only
                    ' under "Current only".
                    Select Case cbo_ShowAA2s.SelectedIndex
                        Case 0
                            If 2 <> chk_ended Then
                                shw_this_one = False
                            Else
                                shw_this_one = True
                            End If
                        Case 1
                            If chk_ended = 0 Then
                                shw_this_one = False
                            Else
                                shw_this_one = True
                            End If
                        Case Else
                            shw_this_one = True
                    End Select
                Else
                    shw_this_one = False
                End If
            End With
            If shw_this_one Then
                ' The collection is replaced by a new object built from the first matching record.
                ' Exit For stops the search, so at most one record's notes are loaded.
                disp_AA2_Descrip = New dispAA2Notes(cur_stud.Alertz2(i), False)
                Exit For
            End If
        Next
        disp_AA2_Descrip.PresentationOrder()
        ' AssureAA2Additions runs only when both permission checks allow editing.
        If canChangeAA2s() AndAlso OK2ChangeAA2s() Then
            AssureAA2Additions()
        End If
        ' From here on cur_colIndex is still -1, so the second branch below is not taken.
        cur_rowIndex = 0
        '***************************************************************
        ' Fill or Clear the Display And edit grids                     *
        '***************************************************************

        If disp_AA2_Descrip.Count > 0 Then
            ' The first note is placed at column 1. The parameterless overload is used when there
            ' are no notes, and it clears the notes text box.
            updateAA2Notes(disp_AA2_Descrip(cur_rowIndex), 1)
        Else
            updateAA2Notes()
        End If

        Try
            prog_ctrl = True

            Set_Access_AA2s(canChangeAA2s() AndAlso OK2ChangeAA2s())

            '   initialize the row and col settings
            If cur_rowIndex > -1 And cur_rowIndex < disp_AA2_Descrip.Count Then       ' if this is not true then something is wrong
                If lv_AA2sList.Items.Count > 0 Then Fill_AA2_Data()
                dg_AA2_Descrip.ScrollIntoView(dg_AA2_Descrip.Items(cur_rowIndex))

            ElseIf cur_colIndex > -1 And cur_colIndex < disp_AA2_Descrip.Count Then       ' if this is not true then something is wrong
                dg_AA2_Descrip_LocationSet(disp_AA2_Descrip(cur_colIndex), 1)
                dg_AA2_Descrip.ScrollIntoView(dg_AA2_Descrip.Items(cur_colIndex))

            ElseIf disp_AA2_Descrip.Count > 0 Then
                dg_AA2_Descrip_LocationSet(disp_AA2_Descrip(0), 1)
                dg_AA2_Descrip.ScrollIntoView(dg_AA2_Descrip.Items(0))

            Else
                ' Reached when no notes were loaded.
                Fill_AA2_Data()
            End If

        Catch ex As Exception
            If ProjStuf.uiTrace Then Logit.LogMulti("StudentInfo.Fill_AA2sDtl: Error - " & ex.Message)
        Finally
            prog_ctrl = saveProgCtrl
        End Try

        '***************************************************************
        '*  Set the buttons and data values for the current record     *
        '***************************************************************
        Set_AA2_Buttons()
    End Sub

    ''' <summary>
    ''' Rebuilds the list with no specific record requested and empty comment or health-history
    ''' records allowed to be removed.
    ''' </summary>
    Private Sub Fill_AA2slv()
        Fill_AA2slv(0, False)
    End Sub
    ''' <summary>
    ''' Rebuilds lv_AA2sList from cur_stud.Alertz2 and then selects the item whose Proc_No equals
    ''' alrtNo, or the first item when alrtNo is negative. Comment and health-history records with
    ''' no non-blank notes are removed from the student unless noDelete is True.
    ''' </summary>
    Private Sub Fill_AA2slv(alrtNo As Short, Optional noDelete As Boolean = False)
        Dim _stat As Integer
        Dim prog_ctrl_save As Boolean = prog_ctrl
        Try
            prog_ctrl = True
            Clear_Tab_Alerts2()
            _stat = cbo_ShowAA2s.SelectedIndex
            If _stat = -1 Then
                cbo_ShowAA2s.SelectedIndex = 0
                _stat = 0
            End If
        Catch ex As Exception
            Logit.LogMulti("StudentInfo.Fill_AA2slv: Error(0) - " & ex.Message)
        Finally
            prog_ctrl = prog_ctrl_save
        End Try
        '  should already be sorted in descending order of 'created date'
        Dim indx As Integer = -1
        Dim ShowThis As Boolean
        Dim recNo As Integer = 0
        Dim info_typ As Integer = Get_AlertType()
        ' Health history and comments (types 2 and 3) ignore the period combo and always show
        ' every record.
        If info_typ > 1 Then _stat = 2

        Dim recent_start As Date = SharedFns.Get_RecentStartDate()
        Dim is_curr As Boolean
        ' The loop runs backwards so that RemoveAt(ai) below does not shift the records still to
        ' be visited.
        For ai As Integer = cur_stud.Alertz2.Count - 1 To 0 Step -1
            With cur_stud.Alertz2(ai)
                If chk_ShowAllAA2s.IsChecked OrElse (info_typ = 0 AndAlso .isAlert) OrElse
                        (info_typ = 1 AndAlso .isAllergy) OrElse
                        (info_typ = 2 AndAlso .isHealthHist) OrElse
                        (info_typ = 3 AndAlso .isComment) Then
                    ' A record counts as current when it has no real end date (before 1/3/1900) or
                    ' ends today or later. Records that are current are shown in bold further
                    ' down.
                    is_curr = (.EndDate < #1/3/1900#) OrElse Not (.EndDate < Date.Today)
                    Select Case _stat
                        Case 0
                            ShowThis = is_curr
                        Case 1
                            ' "This year's" selects by start date against the recent start date,
                            ' not by end date.
                            ShowThis = (.StartDate >= recent_start)
                        Case 2
                            ShowThis = True
                    End Select
                    If ShowThis Then
                        Dim itm As New dispProc With {.IsEnabled = True}

                        ' The label is masked when every note of the record is confidential.
                        ' updateConfidential refills the list so this label follows changes to the
                        ' flag.
                        If .Notes.areAllConfidential Then
                            itm.Proc_Name = "[Confidential]"
                        Else
                            itm.Proc_Name = .AlertAllergy
                        End If

                        itm.Proc_No = .Alert_No
                        ' Seq_No -1 marks this list item as a whole record rather than a single
                        ' note.
                        itm.Seq_No = -1
                        itm.Student_Key = .Student_Key

                        Select Case .Alert_Type.ToUpper
                            Case "ALERT"
                                itm.FldColor = opt_AA2_Alert.Foreground
                            Case "ALLERGY"
                                itm.FldColor = opt_AA2_Allergy.Foreground
                            Case "COMMENT", "HEALTHHIST"
                                ' Blank notes are dropped, going backwards so the removals do not
                                ' skip entries. Each removal flags the student and the record's
                                ' Notes as modified.
                                For dx As Integer = .Notes.Count - 1 To 0 Step -1
                                    If .Notes(dx).Notes.Trim.Length = 0 Then
                                        .Notes.RemoveAt(dx)
                                        Me("Alertz") = True
                                        .Modified("Notes") = True
                                    End If
                                Next
                                If Not noDelete AndAlso .Notes.Count = 0 Then
                                    cur_stud.Alertz2.RemoveAt(ai)
                                    Me("Alertz") = True
                                    ' A removed record gets no list item and is not counted in
                                    ' recNo.
                                    Continue For
                                End If

                                If .Alert_Type.ToUpper() = "HEALTHHIST" Then itm.FldColor = opt_AA2_HH.Foreground _
                                Else itm.FldColor = opt_AA2_Comments.Foreground

                            Case Else
                                itm.FldColor = New SolidColorBrush(Colors.Black)
                        End Select
                        If is_curr Then itm.FontWt = "Bold"

                        If disp_AlertsAllergies.Count = 0 Then
                            disp_AlertsAllergies.Add(itm)
                        Else
                            ' Items are inserted at the front, which undoes the backward loop's
                            ' order. The sort on the next lines then orders them by name.
                            disp_AlertsAllergies.Insert(0, itm)
                        End If
                        recNo += 1
                    End If
                End If
            End With
        Next
        disp_AlertsAllergies.LastFldSorted = "0|XXX"
        disp_AlertsAllergies.SortByField("Proc_Name", False)
        Me.lv_AA2sList.ItemsSource = disp_AlertsAllergies

        If alrtNo < 0 Then
            ' The -99 passed by Fill_Tab_Alerts2 takes this path and selects the first item when
            ' any exist.
            If recNo > 0 Then indx = 0 Else indx = -1
        Else
            indx = disp_AlertsAllergies.FindIndex(alrtNo)
        End If
        '*   if indx = -1 then we are in trouble.

        If recNo > 0 AndAlso indx > -1 Then
            If indx = -1 Then indx = 0

            ' The selection is reset to -1 first, so setting indx always counts as a change, even
            ' if that index was already selected.
            lv_AA2sList.SelectedIndex = -1
            Try
                ' prog_ctrl is cleared so that the selection handler treats this change as a user
                ' selection. The Finally block restores the value saved on entry.
                prog_ctrl = False
                lv_AA2sList.SelectedIndex = indx        'This triggers the SelectionChanged event
            Catch ex As Exception
                Logit.LogMulti("StudentInfo.Fill_AA2slv: Error - " & ex.Message)
            Finally
                prog_ctrl = prog_ctrl_save
            End Try
        Else
            disp_AA2_Descrip.Clear()        ' There are no records in the DB,  Clear the notes listbox
        End If
        ' The parameterless overload rebinds the notes grid to whatever disp_AA2_Descrip now
        ' holds.
        updateAA2Notes()

        Set_AlertCounts()
        Set_Access_AA2s(OK2ChangeAA2s())

    End Sub

    ''' <summary>
    ''' Sets up the tab for the current student. The static prev_StuKey makes repeat calls for the
    ''' same student return at once, so the list is rebuilt only when the student changes.
    ''' </summary>
    Private Sub Fill_Tab_Alerts2()

        Static prev_StuKey As Integer = -1

        If Not StartUp_Shutdown Then
            If prev_StuKey = cur_stud.Student_Key Then Exit Sub Else prev_StuKey = cur_stud.Student_Key
            ' The period choices, the bindings and the created-by list are set up only while the
            ' combo holds fewer than two items, which in practice means once per window.
            If Me.cbo_ShowAA2s.Items.Count < 2 Then
                Me.cbo_ShowAA2s.Items.Clear()

                ' The N Value is determined by the top option button.
                Add_cbo_Item(cbo_ShowAA2s, "Current only")
                Add_cbo_Item(cbo_ShowAA2s, "This year's")
                Add_cbo_Item(cbo_ShowAA2s, "History")
                cbo_ShowAA2s.SelectedIndex = 0
                Me.lv_AA2sList.ItemsSource = disp_AlertsAllergies
                updateAA2Notes()

                If disp_SL_CreatedBy.Count = 0 Then
                    disp_SL_CreatedBy = New dispSimpleList
                    Load_NurseInits(disp_SL_CreatedBy, ProjStuf.NA_Users, False, False)
                    ' A blank item with key 0 is inserted at the top so that a note can show no
                    ' initials.
                    disp_SL_CreatedBy.Insert(0, New dispSimpleItem(0, ""))
                    dg_cbo_EnteredBy.ItemsSource = disp_SL_CreatedBy
                End If

                Dim prog_ctl_sav As Boolean = prog_ctrl
                ' prog_ctrl is cleared here so that setting the Alerts option and the saved
                ' show-all setting is handled as a user change.
                prog_ctrl = False
                opt_AA2_Alert.IsChecked = True
                chk_ShowAllAA2s.IsChecked = My.Settings.ShowAllAlerts
                prog_ctrl = prog_ctl_sav
            End If

            cmd_AA2Add.Visibility = Visibility.Visible
            cmd_AA2Chg.Visibility = Visibility.Visible

            ' The list is built normally only when the loaded records belong to the current
            ' student, judged by the first record's Student_Key. Otherwise the tab is cleared and
            ' editing is locked.
            If cur_stud.Alertz2.Count > 0 AndAlso cur_stud.Student_Key = cur_stud.Alertz2(0).Student_Key Then
                Fill_AA2slv(-99, False)
                If Me.lv_AA2sList.Items.Count = 0 Then
                    ' When the current filter shows nothing, ShowSomeAA2s switches the period back
                    ' to "Current only".
                    ShowSomeAA2s()
                End If
            Else
                disp_AlertsAllergies.Clear()
                disp_AA2_Descrip.Clear()
                If cur_stud.Alertz2.Count = 0 Then
                    Clear_Tab_Alerts2()
                Else
                    Fill_AA2slv()
                End If

                Set_Access_AA2s(False)
            End If
            Set_AlertCounts()
        End If

    End Sub

    ''' <summary>
    ''' Maps the checked radio button to 0 (alert), 1 (allergy), 2 (health history) or 3 (comments).
    ''' It falls back to 0 when none is checked.
    ''' </summary>
    Private Function Get_AlertType() As Integer

        If opt_AA2_Alert.IsChecked Then
            Return 0
        ElseIf opt_AA2_Allergy.IsChecked Then
            Return 1
        ElseIf opt_AA2_HH.IsChecked Then
            Return 2
        ElseIf opt_AA2_Comments.IsChecked Then
            Return 3
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Returns the record behind the selected list item. With no selection or no match it returns a
    ''' new, detached AlertGeneral, so changes made to it do not reach the student.
    ''' </summary>
    Private Function Get_CurrentAlert() As AlertGeneral
        Dim indx As Integer = GetCurrentAlert2Index()
        If indx = -1 Then
            Return New AlertGeneral
        Else
            Return cur_stud.Alertz2(indx)
        End If
    End Function
    Private Function GetCurrentAlert2Index() As Integer

        Dim indx As Integer = lv_AA2sList.SelectedIndex
        If indx = -1 Then Return -1

        Dim sel_item As dispProc = CType(lv_AA2sList.SelectedItem, dispProc)

        For i As Integer = 0 To cur_stud.Alertz2.Count - 1
            ' Each list item carries its record's Alert_No in Proc_No, so this linear search maps
            ' the selection back to its position in Alertz2.
            If sel_item.Proc_No = cur_stud.Alertz2(i).Alert_No Then
                Return i
            End If
        Next
        Return -1
    End Function

    Private Function Get_CurrentAlertNote() As AlertNote

        Dim SeqNo As Integer
        Dim i As Integer
        ' txt_AA2Notes.Tag holds Alert_No * 1000 + Seq_No, and -1 means no note. For example, a
        ' Tag of 12003 selects alert 12, note 3. This packing only works while Seq_No stays below
        ' 1000.
        Dim j As Integer = SharedFns.ParseInt(txt_AA2Notes.Tag.ToString, -1)

        If j > -1 Then
            SeqNo = j \ 1000
            With cur_stud.Alertz2
                For i = 0 To .Count - 1
                    If .Item(i).Alert_No = SeqNo Then
                        SeqNo = j Mod 1000
                        With .Item(i).Notes
                            For i2 As Integer = 0 To .Count - 1
                                If .Item(i2).Seq_No = SeqNo Then Return .Item(i2)
                            Next
                        End With
                    End If
                Next
            End With
        End If
        ' A new, detached AlertNote is returned when the Tag is -1 or has no match.
        Return New AlertNote

    End Function

    Private Function OK2ChangeAA2s() As Boolean
        ' Editing needs WRITE access to "tSI_Alerts", a School_No other than 999 and a selected
        ' student.
        If ProjStuf.UserAccess.GetAccess("tSI_Alerts") <> NA3_Util.UserAccess_Type.WRITE OrElse
        cur_stud.School_No = 999 OrElse Not StudentSelected() Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Sets the captions and visibility of the Add and Change buttons for the selected type, and
    ''' hides both buttons when editing is not allowed.
    ''' </summary>
    Private Sub Set_AA2_Buttons()

        If OK2ChangeAA2s() Then
            cmd_AA2Add.Visibility = Visibility.Visible
            Select Case Get_AlertType()
                Case 0
                    cmd_AA2Add.Content = "_Add a New Alert"
                    cmd_AA2Chg.Content = "Allow _Changes"
                    ' This check reads the "(0)" count that Set_AlertCounts writes into the
                    ' caption, so it depends on that caption format.
                    If opt_AA2_Alert.Content.ToString.Contains("(0)") Then cmd_AA2Chg.Visibility = Visibility.Collapsed
                Case 1
                    cmd_AA2Add.Content = "_Add a New Allergy"
                    cmd_AA2Chg.Content = "Allow _Changes"
                    If opt_AA2_Allergy.Content.ToString.Contains("(0)") Then cmd_AA2Chg.Visibility = Visibility.Collapsed
                Case 2
                    ' Health history and comments have no Add button. Their Change button also
                    ' covers additions.
                    cmd_AA2Add.Visibility = Visibility.Collapsed
                    cmd_AA2Chg.Content = "Allow _Changes / Additions"
                Case 3
                    cmd_AA2Add.Visibility = Visibility.Collapsed
                    cmd_AA2Chg.Content = "Allow _Changes / Additions"
            End Select
        Else
            cmd_AA2Add.Visibility = Visibility.Collapsed
            cmd_AA2Chg.Visibility = Visibility.Collapsed
        End If


    End Sub
    ''' <summary>
    ''' Applies edit access to the detail controls. is_open asks for editing, and the result is
    ''' read-only unless both the request and the two permission checks allow it.
    ''' </summary>
    Private Sub Set_Access_AA2s(is_open As Boolean)

        Dim can_change As Boolean = OK2ChangeAA2s() AndAlso canChangeAA2s()
        Dim is_ro As Boolean

        If Not OK2ChangeAA2s() Then is_open = False
        Set_AA2_Buttons()

        ' With an empty list nothing can be edited. If editing was requested, the button that
        ' starts a new entry is made bold to draw attention to it.
        If lv_AA2sList.Items.Count = 0 Then
            If is_open Then
                If Get_AlertType() < 2 Then
                    cmd_AA2Add.FontWeight = FontWeights.Bold
                Else
                    cmd_AA2Chg.Visibility = Visibility.Visible
                    cmd_AA2Chg.FontWeight = FontWeights.Bold
                End If
            End If
            is_open = False
        Else
            cmd_AA2Add.FontWeight = FontWeights.Regular
        End If

        is_ro = Not is_open OrElse Not can_change
        cbo_IsReadOnly(cbo_AA2, is_ro)
        cbo_AA2.IsEnabled = cur_stud.Student_Key > 0
        ' The text box is shown over the combo, as a required field of the same width, only when
        ' the first combo entry is chosen and editing is allowed.
        If cbo_AA2.SelectedIndex = 0 AndAlso Not is_ro Then
            txt_AA2.Background = brush_Required
            txt_AA2.Visibility = Visibility.Visible
            txt_AA2.Width = cbo_AA2.Width
        Else
            txt_AA2.Visibility = Visibility.Collapsed
        End If

        txt_AA2_Date_0.IsReadOnly = is_ro
        txt_AA2_Date_1.IsReadOnly = is_ro
        chk_PE_Excused.IsEnabled = Not is_ro
        dg_AA2_Descrip.IsReadOnly = is_ro

        ' The notes text also stays read-only when there are no notes or the current note is
        ' confidential.
        If is_ro OrElse disp_AA2_Descrip.Count = 0 OrElse Get_CurrentAlertNote.Confidential Then
            txt_AA2Notes.IsReadOnly = True
        Else
            txt_AA2Notes.IsReadOnly = False
        End If
        ' Do_Events lets the window process the visual changes before the method returns.
        SafeNativeMethods.Do_Events()
    End Sub
    ''' <summary>
    ''' Counts what each type would show under the current period choice and writes the counts into
    ''' the radio captions.
    ''' </summary>
    Private Sub Set_AlertCounts()
        Dim conAlrts As Integer = 0
        Dim conAlgys As Integer = 0
        Dim conHlth_His As Integer = 0
        Dim conComts As Integer = 0

        Dim cbo_idx As Integer

        Dim id As Date = SharedFns.Get_RecentStartDate()
        cbo_idx = cbo_ShowAA2s.SelectedIndex
        If cbo_idx = -1 Then cbo_idx = 0

        For i As Integer = 0 To cur_stud.Alertz2.Count - 1
            Dim shw_this_one As Boolean
            With cur_stud.Alertz2(i)
                Select Case cbo_idx
                    Case 0  'Is_Current
                        ' Only alerts and allergies are filtered by date. Health history and
                        ' comments are always counted, which matches Fill_AA2slv forcing them to
                        ' show everything.
                        If .isAlert OrElse .isAllergy Then
                            shw_this_one = (.EndDate < #1/3/1900# OrElse Not (.EndDate < Date.Today))
                        Else
                            shw_this_one = True
                        End If

                    Case 1  'Created this school yr
                        If .isAlert OrElse .isAllergy Then
                            shw_this_one = .StartDate >= id
                        Else
                            shw_this_one = True
                        End If

                    Case 2
                        shw_this_one = True
                End Select
                If shw_this_one Then
                    If .isAlert Then
                        conAlrts += 1
                    ElseIf .isAllergy Then
                        conAlgys += 1
                    ElseIf .isHealthHist Then
                        ' Health history and comments count notes rather than records. For
                        ' example, two comment records with 3 notes and 1 note give "Comments
                        ' (4)".
                        conHlth_His += .Notes.Count
                    ElseIf .isComment Then
                        conComts += .Notes.Count
                    End If
                End If
            End With
        Next
        opt_AA2_Alert.Content = "Alerts (" & conAlrts.ToString & ")"
        opt_AA2_Allergy.Content = "Allergies (" & conAlgys.ToString & ")"
        opt_AA2_HH.Content = "Health history (" & conHlth_His.ToString & ")"
        opt_AA2_Comments.Content = "Comments (" & conComts.ToString & ")"
    End Sub

    ''' <summary>
    ''' Copies the initials edited in the grid row onto the stored note. Nothing is treated as empty
    ''' text, and the student is flagged modified only when the value actually changes.
    ''' </summary>
    Private Sub Set_Note_Inits(itm As dispAA2Note)

        Dim new_inits As String
        Dim old_inits As AlertNote

        old_inits = Get_CurrentAlertNote()


        new_inits = itm.NurseInitials
        If new_inits Is Nothing Then
            itm.NurseInitials = ""
            new_inits = ""
        End If
        If old_inits.NurseInitials <> new_inits Then
            ' Get_CurrentAlertNote returns the note object held in the student's list when the Tag
            ' matches, so this assignment changes the stored note.
            old_inits.NurseInitials = new_inits

            Me("Alertz") = True
            Get_CurrentAlert.Modified("Notes") = True
            AssureAA2Additions()
            ' The grid is refreshed with the focus placed back on the edited row at column 2.
            updateAA2Notes(itm, 2)
        End If

    End Sub


    ''' <summary>
    ''' Switches the period combo back to "Current only" when there are records but the list came
    ''' out empty.
    ''' </summary>
    Private Sub ShowSomeAA2s()
        Dim saveProgCtrl As Boolean
        saveProgCtrl = prog_ctrl
        Try
            ' prog_ctrl is cleared so that the combo change is handled like a user choice. Finally
            ' restores it, even on the early Exit Sub.
            prog_ctrl = False
            If cur_stud.Alertz2.Count = 0 Then Exit Sub

            If cbo_ShowAA2s.SelectedIndex <> 0 Then

                cbo_ShowAA2s.SelectedIndex = 0

                SafeNativeMethods.Do_Events()
            End If
        Catch ex As Exception
            If ProjStuf.uiTrace Then Logit.LogMulti("StudentInfo.ShowSomeAA2s: Error - " & ex.Message)
        Finally
            prog_ctrl = saveProgCtrl
        End Try
    End Sub
    ''' <summary>
    ''' Rebinds the notes grid and focuses the first note, or clears the notes box when there are
    ''' none. Setting ItemsSource to Nothing first makes the grid take up the replaced collection.
    ''' </summary>
    Private Sub updateAA2Notes()
        dg_ClearEdits(Me.dg_AA2_Descrip)
        Me.dg_AA2_Descrip.ItemsSource = Nothing
        Me.dg_AA2_Descrip.ItemsSource = Me.disp_AA2_Descrip
        If disp_AA2_Descrip.Count > 0 Then
            dg_AA2_Descrip_LocationSet(disp_AA2_Descrip(0), 1)
        Else
            txt_AA2Notes.Text = ""
            ' A Tag of -1 makes Get_CurrentAlertNote return a detached note.
            txt_AA2Notes.Tag = -1
            txt_AA2Notes.IsReadOnly = True

        End If
    End Sub
    ''' <summary>
    ''' Rebinds the grid and focuses itm at column col. The static busy flag drops nested calls made
    ''' while one is already running, and any exception in the refresh is discarded.
    ''' </summary>
    Private Sub updateAA2Notes(ByRef itm As dispAA2Note, Optional col As Integer = 1)
        Static busy As Boolean
        If busy Then Exit Sub
        Try
            busy = True
            dg_ClearEdits(Me.dg_AA2_Descrip)
            Me.dg_AA2_Descrip.ItemsSource = Nothing
            Me.dg_AA2_Descrip.ItemsSource = Me.disp_AA2_Descrip
            dg_AA2_Descrip_LocationSet(itm, col)
        Catch ex As Exception
        Finally
            busy = False
        End Try
    End Sub
    ''' <summary>
    ''' Applies a grid row's Confidential flag to the stored note, refreshes the grid and the notes
    ''' box, starts or stops tmr_Alerts to match, and marks the record modified.
    ''' </summary>
    Private Sub updateConfidential(ByRef itm As dispAA2Note)
        Dim cur_alert As AlertGeneral
        Dim does_alert_show_confid As Integer

        cur_alert = Get_CurrentAlert()
        ' The count is taken before the flag changes, so the check at the end can compare the
        ' before and after states.
        does_alert_show_confid = countConfidential(cur_alert.Notes)
        Get_CurrentAlertNote.Confidential = itm.Confidential
        If itm.isOpen Then txt_AA2Notes.Text = itm.Notes

        If itm.Confidential Then
            tmr_Alerts.IsEnabled = True
            tmr_Alerts.Start()
        Else
            tmr_Alerts.Stop()
        End If
        dg_Refresh(Me.dg_AA2_Descrip)
        updateAA2Notes()
        ' After the rebind, the focus is placed on the changed row at column 0.
        dg_AA2_Descrip_LocationSet(itm, 0)

        Me("Alertz") = True
        With cur_alert
            .Modified("Notes") = True
            ' The confidential count is taken before and after the note's flag changes. The list is
            ' refilled when either count equals the number of notes, which refreshes the
            ' "[Confidential]" label.
            If does_alert_show_confid = .Notes.Count OrElse countConfidential(.Notes) = .Notes.Count Then
                Fill_AA2slv(.Alert_No, False)
            End If
        End With
    End Sub

End Class
