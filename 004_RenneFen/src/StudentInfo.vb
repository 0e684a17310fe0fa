' Runs the student information window, which edits one student record at a time. The constructor
' creates the current student and its display lists. Loaded checks access, fills the form and may
' preselect a student. Closing waits for running work, saves the record, then stores the layout
' and window geometry. Other windows drive the form through Remote_Cmd, whose four-letter prefixes
' are matched case-insensitively under Option Compare Text. The StudRecModified indexer maps
' section names to the record's modified flags and keeps a backup copy, and it ignores writes
' while StartUp_Shutdown is True.
Option Compare Text

Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Threading
Imports NAV4_DBAcc
Imports DorvaLor

Partial Public Class StudentInfo
    Inherits Window


    ''' <summary>
    ''' Leaves StartUp_Shutdown True so the StudRecModified setter ignores flag changes while the
    ''' form is being built. The Finally block of Loaded sets it back to False.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ' The remembered geometry stays zero until the LocationChanged and SizeChanged handlers
        ' run. Closing passes these four values to Generic.SetWindowValues.
        lastTop = 0
        lastLeft = 0
        lastHt = 0
        lastWid = 0
        Generic.SetWindow("StudentInfo", Me)
        StartUp_Shutdown = True
        prog_ctrl = True
        scrnDate_ForceTab = False
        lvFillList = "...."
        lvTabWasLastKey = False
        ' -1 is outside every valid list index.
        lastVisitSelected = -1
        ' The student handler is tied to cbo_Students and to this window before any list is
        ' filled.
        studHdlr = New clsHandleStuds()
        studHdlr.TargetComboBox = cbo_Students
        studHdlr.CallingForm = Me
        ' The alerts timer ticks every 5 seconds. It is not started here, and Closing stops it
        ' once the record is saved or abandoned.
        tmr_Alerts = New DispatcherTimer()
        tmr_Alerts.Interval = New TimeSpan(0, 0, 5)
        ' Creates an empty student with its Medz part, so Remote_Cmd and the indexer can use
        ' cur_stud before a real student is chosen.
        cur_stud = New Student()
        cur_stud.Medz = New MedGenerals()
        VaccineNotes = New ExtDocuments()
        ImmNotes = New List(Of TxtNum)()
        docs2BDeleted = New List(Of String)()
        disp_SL_Custom0 = New dispSimpleList()
        disp_SL_Custom1 = New dispSimpleList()
        disp_SL_Custom2 = New dispSimpleList()
        disp_SL_Custom3 = New dispSimpleList()
        disp_SL_ImmExempts = New dispSimpleList()
        disp_SL_TBInds = New dispSimpleList()
        disp_SL_DosesDosage = New dispSimpleList()
        disp_SL_DosesFreq = New dispSimpleList()
        disp_SL_DosesRoute = New dispSimpleList()
        disp_SL_ProcFreq = New dispSimpleList()
        disp_SL_TrackBroughtBy = New dispSimpleList()
        disp_SL_MedDisp = New dispSimpleList()
        disp_SL_CreatedBy = New dispSimpleList()
        disp_AA2_Descrip = New dispAA2Notes()
        disp_Meds = New dispMeds()
        disp_MedDoses = New dispMedDoses()
        disp_MedTracks = New dispMedTracks()
        disp_AlertsAllergies = New dispProcs()
        disp_Procs = New dispProcs()
        disp_ProcDtls = New dispProcDtls()
        disp_IHPs = New dispIHPs()
        disp_IHPDtls = New dispIHPDtls()
        ' Runs before Loaded checks ProjStuf.Immunz_All for Nothing, so dispImms receives whatever
        ' that value holds at construction time, including Nothing.
        disp_Imms = New dispImms(ProjStuf.Immunz_All)
        disp_Visits = New dispVisits()
        ' The screening display is built on the initial cur_stud object with the "Vision"
        ' category.
        disp_ScrnRecs = New dispScrnRecs(cur_stud, "Vision")
        disp_SL_SignsSymptoms = New dispSimpleList()
        disp_Spinals = New dispSpinals()
        ' The two shared immunization view states use indexes 0 and 1 and both start False.
        shared_CheckState_Imms = New dispSimpleItem(0, "chk_Exempts", False)
        shared_TBState_Imms = New dispSimpleItem(1, "show_TBInds", False)
    End Sub

    ''' <summary>
    ''' closingNow stops a second Closing event from running while the first is still working, for
    ''' example during the message box. A re-entered call does nothing and leaves Cancel unchanged.
    ''' </summary>
    Private Sub StudentInfo_Closing(ByVal sender As Object, ByVal EventArgs As CancelEventArgs) Handles Me.Closing
        Dim msg As String
        Dim tries As Integer = 0
        Dim userCancel As Boolean = False
        If Not closingNow Then
            closingNow = True
            Try
                ' Waits at most 20 polls of 0.25 s, about 5 s, for running work. After the 20th
                ' poll it returns before any save step, and the close is cancelled unless Loaded
                ' is closing the form (access denied) while it is still starting.
                While inProc.InProcess()
                    Share_Rpts.Delay(0.25)
                    tries += 1
                    If tries >= 20 Then
                        EventArgs.Cancel = Not StartUp_Shutdown
                        Exit Sub
                    End If
                End While
                ' Focus moves to cbo_Students and messages are pumped before the save. This lets
                ' the LostFocus handling of the control being edited run before Update_Student_Rec
                ' reads the record.
                cbo_Students.Focus()
                SafeNativeMethods.Do_Events()
                CloseSubForms()
                ' Set True so modification-flag writes during the save and teardown are ignored.
                ' Both cancel paths set it back to False because the form stays open.
                StartUp_Shutdown = True
                If ProjStuf.uiTrace Then ProjStuf.Logit.LogMulti("StudentInfo.Closing: calling Update_Student_Rec function")
                ' userCancel is read after the call, so the save reports a user cancellation
                ' through it. A user cancellation keeps the form open without the error prompt.
                If Update_Student_Rec(cur_stud, userCancel) Then
                    EventArgs.Cancel = False
                    tmr_Alerts.Stop()
                    cur_stud = Nothing
                    prog_ctrl = True
                Else
                    If userCancel Then
                        StartUp_Shutdown = False
                        EventArgs.Cancel = True
                        Exit Sub
                    End If
                    msg = "Error encountered when trying to save the current student's record." & ProjStuf.CRLF & ProjStuf.CRLF
                    msg = msg & "Press 'OK' to close this form (any changes will be saved for another attempt, later)." & ProjStuf.CRLF
                    msg &= "Press 'Cancel' to preserve the record and try to correct the error."
                    ' Cancel is the default button. On Cancel the form stays open and the "SI"
                    ' backup for this student is deleted. On OK the backup is left in place and
                    ' the window is hidden before teardown.
                    If MessageBoxResult.Cancel = MessageBox.Show(msg, "Continue closing Student Info form?", MessageBoxButton.OKCancel, MessageBoxImage.Exclamation, MessageBoxResult.Cancel) Then
                        StartUp_Shutdown = False
                        EventArgs.Cancel = True
                        ProjStuf.backupRec.Delete(cur_stud.Student_Key, "SI", "")
                        Exit Sub
                    End If
                    EventArgs.Cancel = False
                    tmr_Alerts.Stop()
                    Me.Visibility = System.Windows.Visibility.Hidden
                    cur_stud = Nothing
                    prog_ctrl = True
                End If
                ' Both close paths reach this point. Temporary documents are removed and every
                ' list and grid saves its column layout under its own key.
                Delete_TempDocs()
                Generic.lv_Config_Save(gv_MedsList, "StudentInfo_lv_MedsList")
                Generic.lv_Config_Save(gv_ProcsList, "StudentInfo_lv_ProcsList")
                Generic.lv_Config_Save(gv_Visits, "StudentInfo_lv_Visits")
                Generic.dg_Config_Save(dg_IHPs, "StudentInfo_dg_IHPs")
                Generic.dg_Config_Save(dg_Imms, "StudentInfo_dg_Imms")
                Generic.dg_Config_Save(dg_MedDoses, "StudentInfo_dg_MedDose")
                Generic.dg_Config_Save(dg_MedTrack, "StudentInfo_dg_MedTrack")
                Generic.dg_Config_Save(dg_Procs, "StudentInfo_dg_Procs")
                Generic.dg_Config_Save(dg_ScrnHist, "StudentInfo_dg_ScrnHist")
                Generic.dg_Config_Save(dg_Spinal, "StudentInfo_dg_Spinal")
                Generic.dg_Config_Save(dg_AA2_Descrip, "StudentInfo_dg_AA2_Descrip")
                ' Only non-administrators remove this window from the control panel's student
                ' record list.
                If Not ProjStuf.NA_Globals.IsAdministrator Then
                    ControlPanel.disp_StudRecs.DeleteItem(Me)
                End If
                Generic.SetWindowValues("StudentInfo", lastHt, lastWid, lastTop, lastLeft)
                For idx As Integer = 0 To My.Application.Windows.Count - 1
                    If My.Application.Windows(idx).GetType().Name = "ToDo_Clock" Then
                        CType(My.Application.Windows(idx), ToDo_Clock)("Refresh") = ""
                        Exit For
                    End If
                Next
                ' Detaching item sources has its own handler, so a failure here is only logged and
                ' does not cancel the close.
                Try
                    studlst_cur = Nothing
                    Tchrlst_cur = Nothing
                    If cbo_Students.ItemsSource IsNot Nothing Then cbo_Students.ItemsSource = Nothing
                    If cbo_Teacher_0.ItemsSource IsNot Nothing Then cbo_Teacher_0.ItemsSource = Nothing
                    If cbo_Grade_0.ItemsSource IsNot Nothing Then cbo_Grade_0.ItemsSource = Nothing
                    If cbo_Grade_1.ItemsSource IsNot Nothing Then cbo_Grade_1.ItemsSource = Nothing
                    If lv_ObsrvListDental.ItemsSource IsNot Nothing Then lv_ObsrvListDental.ItemsSource = Nothing
                    If lv_ObsrvListHL.ItemsSource IsNot Nothing Then lv_ObsrvListHL.ItemsSource = Nothing
                Catch ex As Exception
                    Share_Rpts.Put2LogFile("StudentInfo.Closing: Error - " & ex.Message)
                End Try
            Catch ex As Exception
                ' Any other failure cancels the close, so the form and the unsaved record stay
                ' available.
                EventArgs.Cancel = True
                ProjStuf.rethrow = ProjStuf.errhdlr.HandleError(Error_Handler.ErrActions.LogMsgBox, 235338,
                                              "Error closing Student Info form.", ex,
                                              "No remedy is available.", "StudentInfo:FormClosing")
                If ProjStuf.rethrow Then Throw
            Finally
                ' Runs on every exit path, including the Exit Sub returns, so a later close
                ' attempt can proceed.
                closingNow = False
            End Try
        End If
    End Sub

    Private Sub StudentInfo_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
        Try
            If ProjStuf.uiTrace Then ProjStuf.Logit.LogMulti("StudentInfo:Loaded-Entering 'Loaded' procedure.")
            ' A new progress tracker owns cmd_Quit while loading runs. ProgStop in the Finally
            ' block ends it on every path.
            inProc = New ProgProc()
            inProc.AddControl(cmd_Quit)
            inProc.ProgStart()
            ' Close() here raises Closing at once while StartUp_Shutdown is still True from the
            ' constructor.
            If ProjStuf.Immunz_All Is Nothing Then
                SharedFns.ShowMsg("You have not been granted permission to access the student's records.", "Access denied")
                If ProjStuf.uiTrace Then ProjStuf.Logit.LogMulti("StudentInfo:Loaded-No 'Immunz_All' data; exit procedure.")
                Close()
            ElseIf Not Generic.SetTabLevelAccess(Me) Then
                SharedFns.ShowMsg("You have not been granted permission to see student records.", "Access denied")
                If ProjStuf.uiTrace Then ProjStuf.Logit.LogMulti("StudentInfo:Load-User cannot access any tabs; exit procedure.")
                Close()
            Else
                Try
                    Show()
                    SafeNativeMethods.Do_Events()
                    ' The visit detail button is shown only when the "tCV" access level is above
                    ' NONE.
                    If ProjStuf.UserAccess.GetAccess("tCV") > NA3_Util.UserAccess_Type.NONE Then
                        cmd_Visit_Detail.Visibility = System.Windows.Visibility.Visible
                    Else
                        cmd_Visit_Detail.Visibility = System.Windows.Visibility.Collapsed
                    End If
                    ' InitForm fills studlst_cur, which the count checks below depend on.
                    InitForm()
                    If studlst_cur.Count() = 0 Then
                        cmd_AddStudent.Focus()
                    Else
                        ' With 2 to 4 entries, the entry at index 1 is preselected. For example,
                        ' Count 3 selects index 1. With 1 entry, or with 5 or more, nothing is
                        ' preselected. Both flags are cleared before the selection is made.
                        If studlst_cur.Count() > 1 AndAlso studlst_cur.Count() < 5 Then
                            prog_ctrl = False
                            StartUp_Shutdown = False
                            cbo_Students.SelectedIndex = 1
                        End If
                        cbo_Students.Focus()
                    End If
                Catch ex As Exception
                    ProjStuf.rethrow = ProjStuf.errhdlr.HandleError(Error_Handler.ErrActions.LogNotice, 235341,
                                                  "Error presenting form to user.", ex,
                                                  "No remedy is available.", "StudentInfo:StudentInfo_Loaded")
                    If ProjStuf.rethrow Then Throw
                End Try
                SafeNativeMethods.Do_Events()
                If ProjStuf.uiTrace Then ProjStuf.Logit.LogMulti("StudentInfo:Loaded-Leaving 'Load' procedure.")
            End If
        Catch ex As Exception
            ' Failures outside the inner Try are only written to the log file and are never
            ' rethrown.
            Share_Rpts.Put2LogFile("StudentInfo:Loaded-Error loading form: " & ex.Message)
        Finally
            Try
                ' The setter ignores this write while StartUp_Shutdown is True. So the clear takes
                ' effect only when the preselection branch has already set that flag False, and
                ' StartUp_Shutdown is reset just below.
                StudRecModified("All") = False
                prog_ctrl = False
                inProc.ProgStop()
            Catch ex As Exception
            End Try
            ' From here on, edits mark the record as modified and create backups.
            StartUp_Shutdown = False
        End Try
    End Sub

    ''' <summary>
    ''' Ctrl+Home focuses the student list. Ctrl+PageUp and Ctrl+PageDown step through it without
    ''' going below index 1. Ctrl+Enter is swallowed with a beep. Ctrl+Alt+L changes the user's
    ''' initials.
    ''' </summary>
    Private Sub StudentInfo_PreviewKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.PreviewKeyDown
        Dim keyCode As Integer = CInt(e.Key)
        Dim mods As ModifierKeys = e.KeyboardDevice.Modifiers
        Try
            Dim newIdx As Integer
            If mods = ModifierKeys.Control Then
                If keyCode = Key.Home Then
                    cbo_Students.Focus()
                    e.Handled = True
                ElseIf keyCode = Key.PageUp OrElse keyCode = Key.PageDown Then
                    newIdx = cbo_Students.SelectedIndex
                    ' PageUp stops at index 1. PageDown from index -1 (nothing selected) gives 0,
                    ' which is raised to 1. Neither key is marked Handled, so other handlers still
                    ' receive it.
                    If keyCode = Key.PageUp Then
                        If newIdx <= 1 Then Exit Sub
                        newIdx -= 1
                    Else
                        If newIdx >= cbo_Students.Items.Count - 1 Then Exit Sub
                        newIdx += 1
                        If newIdx = 0 Then newIdx = 1
                    End If
                    If newIdx > cbo_Students.Items.Count - 1 Then Exit Sub
                    cbo_Students.SelectedIndex = newIdx
                ElseIf keyCode = Key.Enter Then
                    SharedFns.SoundBeep()
                    e.Handled = True
                End If
            ElseIf mods = (ModifierKeys.Alt Or ModifierKeys.Control) AndAlso keyCode = Key.L Then
                Dim oldLevel As Integer = ProjStuf.NA_Globals.UserLevel
                newIdx = ProjStuf.ChangeInitials()
                ' Set_Access runs only when the user level has actually changed.
                If ProjStuf.NA_Globals.UserLevel <> oldLevel Then Set_Access(ProjStuf.NA_Globals.UserLevel)
            End If
        Catch ex As Exception
            ProjStuf.rethrow = ProjStuf.errhdlr.HandleError(Error_Handler.ErrActions.LogNotice, 235339,
                                          "Error processing student data.", ex,
                                          "No remedy is available.", "StudentInfo:StudentInfo_KeyUp")
            If ProjStuf.rethrow Then Throw
        End Try
    End Sub

    Private Sub Form_LocationChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LocationChanged
        ' Mod 10000 keeps the value in range before CInt rounds it. For example, Top 12345.6 gives
        ' 2345.6, which becomes 2346.
        lastTop = CInt(Top Mod 10000.0)
        lastLeft = CInt(Left Mod 10000.0)
    End Sub

    Private Sub Form_SizeChanged(ByVal sender As Object, ByVal e As SizeChangedEventArgs) Handles Me.SizeChanged
        ' Uses the rendered size rather than the requested Height and Width, with the same Mod
        ' 10000 limit as the location values.
        lastHt = CInt(Me.ActualHeight Mod 10000.0)
        lastWid = CInt(Me.ActualWidth Mod 10000.0)
    End Sub

    Public Property Remote_Cmd As String
        Get
            ' Returns an empty string after Closing has released cur_stud, otherwise the current
            ' student's key as text.
            If cur_stud Is Nothing Then
                Return ""
            Else
                Return cur_stud.Student_Key.ToString()
            End If
        End Get
        Set(ByVal value As String)
            Dim studIdx, idx As Integer
            ' Pads the value with spaces before taking 4 characters, so short values do not throw.
            ' For example, "Up" becomes "Up  ", which matches no case. For "Visi 1234", cmd is
            ' "Visi" and the argument is everything after the prefix.
            Dim cmd As String = (value & "    ").Substring(0, 4)
            Dim studKey As Integer
            Select Case cmd
                Case "Meds"
                    ' Medications are reloaded only for a student whose key is above zero, meaning
                    ' one already stored. The tab is refilled either way.
                    If cur_stud.Student_Key > 0 Then cur_stud.Medz.Get_Meds(cur_stud.Student_Key)
                    Fill_Tab(tab_SI_Medications)
                Case "Upda"
                    If ProjStuf.uiTrace Then ProjStuf.Logit.LogMulti("StudentInfo.Remote_cmd: calling Update_Student_Rec function")
                    ' The save result is not checked here.
                    Update_Student_Rec(cur_stud)
                Case "UpdP"
                    Fill_Tab(tab_SI_Procedures)
                    Fill_Procslv()
                Case "UpdV"
                    Fill_Tab(tab_SI_Visits)
                    ' Marks the medications as in use before the medication list is refilled.
                    cur_stud.Medz.SetInUse()
                    Fill_Medslv()
                Case "YrNK"
                    value = value.Substring(4).Trim()
                    ' An empty argument or "??" leaves the grade selection unchanged.
                    If value.Length <> 0 AndAlso value <> "??" Then
                        cbo_Grade_0.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_Grade_0, value)
                    End If
                ' Every item in cbo_Students must be a StudItem for this search. A key of zero or
                ' less leaves studIdx at -1, which clears the selection below.
                Case "Slct", "LowM", "Visi", "Hear", "Spin", "HtWt", "Acan", "Head", "Dent", "Bloo", "Othe", "Drug", "Proc"
                    value = value.Substring(4).Trim()
                    studKey = SharedFns.ParseInt(value)
                    studIdx = -1
                    If studKey > 0 Then
                        For idx = 0 To cbo_Students.Items.Count - 1
                            If studKey = CType(cbo_Students.Items(idx), StudItem).Student_Key Then
                                studIdx = idx
                                Exit For
                            End If
                        Next
                        If studIdx = -1 Then
                            ' A student missing from the list is loaded from the database only for
                            ' administrators or when the local school number is 999.
                            ' Non-administrators are limited to school 999 rows, and the student
                            ' is added only when exactly one row comes back.
                            If ProjStuf.NA_Globals.IsAdministrator OrElse ProjStuf.Lcl_School.School_No = 999 Then
                                Dim tmpList As New StudLst()
                                Dim whereStr As String = "Student_Key = " & GenDB.Prep_Fld(studKey)
                                If Not ProjStuf.NA_Globals.IsAdministrator Then whereStr &= " And School_No = 999"
                                idx = tmpList.Load_col(whereStr)
                                If idx = 1 Then studIdx = Add2StudList(tmpList(0))
                                tmpList = Nothing
                            End If
                            ' When the student cannot be found, the system asterisk sound plays
                            ' and the current selection and tab stay unchanged.
                            If studIdx = -1 Then
                                My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Asterisk)
                                Exit Property
                            End If
                        End If
                    End If
                    cbo_Students.SelectedIndex = studIdx
                    CntrlHelpers.Form2Front(Me)
                    ' "Slct" changes no tab. "Othe" opens the screenings tab without choosing a
                    ' sub-tab, because no case below matches it.
                    If cmd = "LowM" Then
                        tab_SI.SelectedItem = tab_SI_Medications
                    ElseIf cmd = "Proc" Then
                        tab_SI.SelectedItem = tab_SI_Procedures
                    ElseIf cmd <> "Slct" Then
                        tab_SI.SelectedItem = tab_SI_Screenings
                        Select Case cmd
                            Case "Visi"
                                tab_Scr.SelectedItem = Tab_Scr_Vision
                            Case "Hear"
                                tab_Scr.SelectedItem = Tab_Scr_Hearing
                            Case "Spin"
                                tab_Scr.SelectedItem = Tab_Scr_Spinal
                            Case "HtWt"
                                tab_Scr.SelectedItem = Tab_Scr_HtWt
                            Case "Acan"
                                tab_Scr.SelectedItem = Tab_Scr_Acanthosis
                            Case "Dent"
                                tab_Scr.SelectedItem = Tab_Scr_Dental
                            Case "Head"
                                tab_Scr.SelectedItem = Tab_Scr_HeadLice
                            Case "Bloo"
                                tab_Scr.SelectedItem = Tab_Scr_BP
                            Case "Drug"
                                tab_Scr.SelectedItem = Tab_Scr_drug
                        End Select
                    End If
                Case "UpdC"
                    If cur_stud.Student_Key > 0 Then
                        ' Reloads the student's links of type "S". The Contacts tab is refilled
                        ' only if it is the tab being shown.
                        studIdx = cur_stud.Contax.Get_Links(cur_stud.Student_Key, "S")
                        If tab_SI.SelectedItem.Equals(tab_SI_Contacts) Then
                            Fill_Tab(tab_SI_Contacts)
                        End If
                    End If
            End Select
        End Set
    End Property

    ''' <summary>
    ''' Default property, so Me("Medz") reads or writes a section's modified flag. The name is
    ''' trimmed and matched in upper case. An unknown name reads as False and is ignored on write.
    ''' </summary>
    Friend Default Property StudRecModified(ByVal typ As String) As Boolean
        Get
            Select Case typ.Trim().ToUpper()
                Case "ALL"
                    Return cur_stud.Modified("All")
                Case "ALERTZ"
                    Return cur_stud.Modified("Alertz")
                Case "ALLERGEEZ"
                    Return cur_stud.Modified("Allergeez")
                Case "ANY"
                    Return cur_stud.Modified("Any")
                Case "CONTAX"
                    Return cur_stud.Modified("Contax")
                Case "IANDI"
                    Return cur_stud.Modified("IandI")
                Case "IHPZ"
                    Return cur_stud.Modified("IHPz")
                Case "IMMUNZ"
                    Return cur_stud.Modified("Immunz")
                Case "MEDZ"
                    Return cur_stud.Modified("Medz")
                Case "PROCS"
                    Return cur_stud.Modified("Procs")
                Case "SCREENZ"
                    Return cur_stud.Modified("Screenz")
                Case "STUDENT"
                    Return cur_stud.Modified("Student")
                Case Else
                    Return False
            End Select
        End Get
        Set(ByVal value As Boolean)
            ' The setter has no "ANY" case, so writing "Any" exits without any effect.
            If Not StartUp_Shutdown Then
                Select Case typ.Trim().ToUpper()
                    Case "ALL"
                        cur_stud.Modified("All") = value
                    Case "ALERTZ"
                        cur_stud.Modified("Alertz") = value
                    Case "ALLERGEEZ"
                        cur_stud.Modified("Allergeez") = value
                    Case "CONTAX"
                        cur_stud.Modified("Contax") = value
                    Case "IANDI"
                        cur_stud.Modified("IandI") = value
                    Case "IHPZ"
                        cur_stud.Modified("IHPz") = value
                    Case "IMMUNZ"
                        cur_stud.Modified("Immunz") = value
                    Case "MEDZ"
                        cur_stud.Modified("Medz") = value
                    Case "PROCS"
                        cur_stud.Modified("Procs") = value
                    Case "SCREENZ"
                        cur_stud.Modified("Screenz") = value
                    Case "STUDENT"
                        cur_stud.Modified("Student") = value
                    Case Else
                        Exit Property
                End Select
                ' The label is enabled while any section is still modified. For example, clearing
                ' Medz while Contax is still True keeps the label enabled and the backup kept.
                lbl_Student.IsEnabled = Me.StudRecModified("Any")
                If value Then
                    ' Each True write saves a fresh "SI" backup of the whole current record. The
                    ' backup is deleted only once no section remains modified.
                    ProjStuf.backupRec.Student_Rec = cur_stud
                    ProjStuf.backupRec.Backup("SI", "")
                ElseIf Not lbl_Student.IsEnabled Then
                    ProjStuf.backupRec.Delete(cur_stud.Student_Key, "SI", "")
                End If
            End If
        End Set
    End Property

End Class
