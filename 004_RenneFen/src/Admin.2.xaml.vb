' Option Compare Text makes string equality, ordering and Select Case in this class ignore case,
' so Remote_Cmd accepts "meds" and the version check in cmd_SaveLetter_Click compares text rather
' than numbers. The Admin window manages its own lifecycle: on load it shows itself and runs
' InitForm, and on close it saves its layout and, for administrators, resets the current user to
' SYS. Its Reports tab deletes and saves form letters and care plan templates, each keyed by an
' owning school number. That number is 999 for administrators, and otherwise comes from
' tLcl_School when it lies in 1..999. The tab also clears, counts and saves the report criteria
' held in rpt_SelFlds, while prog_ctrl and StartUp_Shutdown flag programmatic or start/stop
' phases.
Option Compare Text

Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports NAV4_DBAcc
Imports DorvaLor

Imports NA_rtfEditor.NA_rtfEditor

Partial Public Class Admin
    Inherits Window

#Region "Global Data Declarations"

    Public Property cur_Imm As Int32 = 0
    Public Property cur_Ordr As Int32 = 0
    Public Property isMainNurse As Boolean = True

    Private saved_SelCrit As New List(Of TxtNum)
    ''' <summary>
    ''' prog_ctrl starts True and is cleared only when Admin_Loaded finishes; cmd_SaveLetter_Click
    ''' raises it around its own list selection and then restores the saved value.
    ''' </summary>
    Private prog_ctrl As Boolean = True, edocIsOpen As Boolean = False
    ''' <summary>
    ''' Sized from the school collection's count when the instance is created, then filled by the
    ''' constructor's CopyTo.
    ''' </summary>
    Private lstSchlsOrig(ProjStuf.allSchls.Count - 1) As Integer
    Private RptOrder As New List(Of String)
    Private TchrBldgText As String = "Building"
    Private useYN1 As Boolean = False, useYN2 As Boolean = False, useYN3 As Boolean = False, useYN4 As Boolean = False
    Private PreviousTab As Integer = -1
    ''' <summary>
    ''' True while the window is starting, cleared after Admin_Loaded, and set True again as soon as
    ''' closing begins.
    ''' </summary>
    Private StartUp_Shutdown As Boolean = True
    Private disp_SL_Grades As New dispSimpleList, disp_SL_Schools As New dispSimpleList, disp_SL_fldValues As New dispSimpleList
    Private disp_FldsList As New dispAuxInfo, disp_ImmReqs As New dispImmReqs
    Private disp_SL_CS_List As New dispSimpleList, disp_SL_CS_Fonts As New dispSimpleList
#End Region

#Region "Form's ""Main"" Routines (Window Loading, Closing, Error, etc)"

    ''' <summary>
    ''' The array field above is already sized when this runs, so CopyTo only fills it after the
    ''' window is registered.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Generic.SetWindow("Admin", Me)
        ProjStuf.allSchls.CopyTo(lstSchlsOrig)
    End Sub

    ''' <summary>
    ''' Only the first four characters pick the action, so "Meds..." and "MEDS" both match; values
    ''' shorter than four characters are ignored.
    ''' </summary>
    Public WriteOnly Property Remote_Cmd As String
        Set(ByVal Value As String)
            Dim cmd As String
            If Value.Length < 4 Then Exit Property
            cmd = (Value & "    ").Substring(0, 4)
            Select Case cmd
                Case "Meds"
                    tab_Admin.SelectedItem = tab_Admin_Lists
                    opt_ListType_0.IsChecked = True
                    lst_Lists.SelectedIndex = CntrlHelpers.Get_lst_index(lst_Lists, "Medications", True, True)
                Case "Init"
                    ' The current initials are kept in cmd before the combo is reloaded, so
                    ' Set_NurseInitials can restore the same selection afterwards.
                    cmd = cbo_NurseInits.Text
                    Dim userfile As New NA_Users, schl As Short
                    Dim i2 As Integer
                    ' The school number is the leading digits of the selected school text, or -1
                    ' when there are none.
                    schl = CShort(SharedFns.ParseInt(Share_Rpts.GetLeadingNos(Get_cbo_SelectedText(cbo_School_No)), -1))
                    i2 = userfile.Get_Users(schl)
                    ' When the chosen school has no users, the list falls back to school 999's
                    ' users, and that school is used for setting the initials.
                    If i2 = 0 Then
                        schl = 999
                        i2 = userfile.Get_Users(CShort(999))
                    End If
                    Call Generic.Load_NurseInits(cbo_NurseInits, userfile, False, False)
                    Call Generic.Set_NurseInitials(cbo_NurseInits, userfile, schl, cmd)
            End Select
        End Set
    End Property

    ''' <summary>
    ''' tLcl_School supplies the owning school number for non-administrators; edoc is the care plan
    ''' document whose type and file cmd_SaveLetter_Click checks.
    ''' </summary>
    Private tLcl_School As School = New School, Tchrlst_cur As New Teachers,
            current_Teacher As New Teacher, current_Contact As New ContLink, edoc As New ExtDocument,
            Imm_Notc As New Ini_Data, ListParms As New clsListParams, lclMedsLst As New NAV4_DBAcc.MedsList,
            cur_med As New MedItem, lst_DB_Loc As New clsOrderedList

    Private Sub Admin_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
        ' Static guard against re-entry while closing; the Finally clears it, so a cancelled close
        ' can be retried later.
        Static closingNow As Boolean
        If closingNow Then Exit Sub
        closingNow = True
        Try
            ' A wait cursor means work is still running, so the close is cancelled and the layout
            ' saves below are skipped.
            If Cursor.Equals(Cursors.Wait) Then
                SharedFns.ShowMsg("Please wait until this program has finished its processing (the cursor will no longer be an hourglass).", "Data is being Processed")
                e.Cancel = True
                Exit Sub
            End If

            ' In reports-only mode, the position is saved and the whole program shuts down,
            ' skipping the list and grid layout saves further down.
            If ProjStuf.rptsOnly Then
                Call Generic.SetWindowValues("Admin", Me.lastHt, Me.lastWid, Me.lastTop, Me.lastLeft)
                Call ProjStuf.ShutDown()
                Exit Sub
            End If
            ' Focus moves to the editable school field and pending UI events are processed before
            ' the window is hidden.
            If Not txt_School_0.IsReadOnly AndAlso txt_School_0.Visibility = Visibility.Visible Then
                txt_School_0.Focus()
                Call SafeNativeMethods.Do_Events()
            End If
            StartUp_Shutdown = True : Me.Visibility = Visibility.Hidden
            If ProjStuf.NA_Globals.IsAdministrator Then
                ProjStuf.NA_Globals.NursesInitials = "SYS" : ProjStuf.curUser = ProjStuf.SetCurUser(999, "SYS")
                ProjStuf.UserAccess = New clsPgmAccs
                ' With no matching user record, the access string has every 0 and 1 changed to 2,
                ' so "CV_22110" becomes "CV_22222".
                If ProjStuf.curUser = -1 Then
                    Dim lvl As String = "App_2 CV_22110 SI_22211022211 ADM_22211112211 PDA_2"
                    lvl = lvl.Replace("0"c, "2"c) : lvl = lvl.Replace("1"c, "2"c)
                    ProjStuf.UserAccess.AccessLevel = lvl
                Else
                    ProjStuf.UserAccess.AccessLevel = ProjStuf.NA_Users(ProjStuf.curUser).Access_Level
                End If
            End If
        Catch ex As Exception
        Finally
            ' Runs even after the Exit Sub branches above, because Finally always executes.
            closingNow = False
        End Try
        ' Reached only when neither early exit was taken; the layouts are stored under these keys.
        Call Generic.lv_Config_Save(gv_FldsList, "Admin_lv_FldsList")
        Call Generic.dg_Config_Save(dg_ImmReqs, "Admin_dg_ImmReqs")
        cbo_Teachers.ItemsSource = Nothing
        Call Generic.SetWindowValues("Admin", Me.lastHt, Me.lastWid, Me.lastTop, Me.lastLeft)
    End Sub

    ''' <summary>
    ''' Kept current by the LocationChanged and SizeChanged handlers and written out by
    ''' SetWindowValues on close.
    ''' </summary>
    Private lastTop As Integer = 0, lastLeft As Integer = 0
    Private lastHt As Integer = 0, lastWid As Integer = 0

    Private Sub Admin_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
        Try
            If ProjStuf.uiTrace Then ProjStuf.Logit.LogMulti("Admin:Form_Loaded-Entering procedure")
            Me.Show()
            Call InitForm()

        Catch ex As Exception
            ProjStuf.rethrow = ProjStuf.errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235202, "Error initializing Admin form.",
                    ex, "No remedy is available.", "Admin:Admin_Loaded")
            If ProjStuf.rethrow Then Throw
        Finally
            Cursor = Cursors.Arrow
            ' Both flags are cleared even if InitForm throws, so the window does not stay in its
            ' startup state.
            StartUp_Shutdown = False : prog_ctrl = False
        End Try
    End Sub

    Private Sub Form_PreviewKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.PreviewKeyDown
        Try
            ' Only Ctrl alone with Enter is swallowed, with a beep; Ctrl+Shift+Enter still reaches
            ' the controls.
            If e.KeyboardDevice.Modifiers = ModifierKeys.Control AndAlso e.Key = Key.Enter Then
                SharedFns.SoundBeep() : e.Handled = True
            End If
        Catch ex As Exception
            Share_Rpts.Put2LogFile("Admin_PreviewKeyDown: Error - " & ex.Message)
        End Try
    End Sub

    Private Sub Form_LocationChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LocationChanged
        ' Mod 10000 limits each value to four digits, so a Top of 12345 is stored as 2345; a
        ' negative value keeps its sign.
        lastTop = CInt(Me.Top Mod 10000) : lastLeft = CInt(Me.Left Mod 10000)
    End Sub

    Private Sub Form_SizeChanged(ByVal sender As Object, ByVal e As SizeChangedEventArgs) Handles Me.SizeChanged
        lastHt = CInt(Me.ActualHeight Mod 10000) : lastWid = CInt(Me.ActualWidth Mod 10000)
    End Sub
#End Region

#Region "Tab: ""Admin"" (Others)"

    Private Sub cmd_Admin_Click(ByVal eventSender As Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles cmd_Admin.Click
        ' Static flag that ignores repeated clicks while Send2Detail is still running.
        Static working As Boolean
        If working Then Exit Sub
        Try
            working = True
            ' Administrators go to the global school, everyone else to the school held in
            ' tLcl_School.
            If ProjStuf.NA_Globals.IsAdministrator Then
                Generic.Send2Detail(ProjStuf.Lcl_School.School_No, 0, False)
            Else
                Generic.Send2Detail(tLcl_School.School_No, 0, False)
            End If
        Catch ex As Exception
            ProjStuf.rethrow = ProjStuf.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235206, "Error opening Visits form.", ex,
                    "No remedy is available.", "Admin:cmd_Admin_Click")
            If ProjStuf.rethrow Then Throw
        Finally
            working = False
        End Try
    End Sub

    Private Sub cmd_Passwords_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles cmd_Passwords.Click
        Try
            Dim winidx As Integer = Get_Form_Index("PgmAccess")
            ' Get_Form_Index returns -1 when no PgmAccess window is open, which keeps the form to
            ' a single instance.
            If winidx >= 0 Then             'Access Passwords form is already open, so bring it to front
                Call Form2Front(DirectCast(My.Application.Windows(winidx), PgmAccess))
            Else                            'Access Passwords form isn't open, so open it
                Dim MyForm As New PgmAccess : MyForm.Show()
            End If
        Catch ex As Exception
            ProjStuf.rethrow = ProjStuf.errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235558, "Error displaying Password/Program Access form.", ex,
                    "No remedy is available.", "Admin:cmd_Passwords_Click")
            If ProjStuf.rethrow Then Throw
        End Try
    End Sub

    Private Sub cmd_Quit_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles cmd_Quit.Click
        Me.Close()
    End Sub
#End Region

#Region "Tab: ""Reports"""
    Private Sub cmd_2RptCriteria_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles cmd_2RptCriteria.Click
        tab_Admin.SelectedItem = tab_Admin_Selections
    End Sub

    Private Sub cmd_DelLetter_Click(ByVal eventSender As Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles cmd_DelLetter.Click
        Try
            ' Deletion applies only when the form-letter/care-plan report option is chosen.
            If Not opt_RptFor_3.IsChecked Then Exit Sub
            Dim sSql As String, lstSel As Integer
            lstSel = lst_Reports.SelectedIndex
            If lstSel = -1 Then Exit Sub            'Nothing is selected; nothing to delete
            Dim cur_ltr As String = txt_LetterName.Text.Trim, sch As Short, selitem As String
            ' sch is the user's own school: 999 for administrators, or when tLcl_School's number
            ' falls outside 1..999.
            If ProjStuf.NA_Globals.IsAdministrator Then
                sch = 999
            Else
                If tLcl_School.School_No > 0 AndAlso tLcl_School.School_No < 1000 Then
                    sch = tLcl_School.School_No
                Else
                    sch = 999
                End If
            End If
            selitem = Get_lst_ItemText(lst_Reports, lstSel)
            If selitem.Length = 0 Then Exit Sub  'Currently selected item is a group header
            ' List text has the form "owner - name". For example, "012 - Notice" gives selsch 12
            ' and name "Notice"; a name with no hyphen is treated as owned by the user's school.
            Dim i1 As Integer = selitem.IndexOf("-"c), selsch As Integer
            If i1 > -1 Then
                selsch = SharedFns.ParseInt(selitem.Substring(0, i1))
                selitem = selitem.Substring(i1 + 1).Trim
            Else : selsch = sch
            End If
            ' A name typed in the text box overrides the name taken from the list.
            If cur_ltr.Length = 0 Then cur_ltr = selitem
            ' Deleting another school's item is refused for school 999 items. For any other
            ' school, it is refused when that school is missing or its nurse initials differ from
            ' the current nurse's initials.
            If sch <> selsch AndAlso ProjStuf.CurrentUser <> ProjStuf.UserType.None AndAlso ProjStuf.CurrentUser <> ProjStuf.UserType.StandAlone Then
                Dim noPermission As Boolean = selsch = 999
                If Not noPermission Then
                    Dim selSchls As New Schools
                    If selSchls.Get_Schools(CShort(selsch)) = 0 OrElse selSchls(0).Nurse_Initials <> ProjStuf.NA_Globals.NursesInitials Then noPermission = True
                End If
                If noPermission Then
                    selitem = "You are not allowed to delete this letter."
                    SharedFns.ShowMsg(selitem, "Permission to Delete Denied")
                    Exit Sub
                End If
            End If
            Dim msg As String
            ' Whether the rich-text box is visible tells a form letter apart from a care plan.
            If rtb_Letter.IsVisible Then                'A form letter is selected
                msg = "Verify Form Letter deletion"
                selitem = "Are you sure you want to permanently delete the letter"
            Else                                        'A care plan is selected
                msg = "Verify Care Plan deletion"
                selitem = "Are you sure you want to permanently delete the Care Plan template"
            End If
            selitem &= ProjStuf.CRLF & ProjStuf.CRLF & "      '" & cur_ltr & "' ?"
            ' No is the default button, so pressing Enter cancels.
            If MessageBoxResult.No = MessageBox.Show(selitem, msg, MessageBoxButton.YesNo,
                                    MessageBoxImage.Question, MessageBoxResult.No) Then Exit Sub

            If rtb_Letter.IsVisible Then                'A form letter is selected
                ' Form letters are matched by name and owning school, with the name limited to 64
                ' characters as in the save.
                sSql = "Delete From FormLetters Where FormLetter_Name = " & GenDB.Prep_Fld(cur_ltr, 64)
                sSql &= " And School_No = " & selsch.ToString
            Else                                        'A care plan is selected
                ' Care plan templates share Student_Key 99900000 and are matched by the
                ' description "owner - name".
                sSql = "Delete From ExtDocuments Where Student_Key = 99900000"
                sSql &= " And Document_Type = 'CarePlan'"
                sSql &= " And ShortDescription = " & GenDB.Prep_Fld(selsch.ToString & " - " & cur_ltr, 256)
            End If
            ' Administrators delete through the configured database type; everyone else deletes
            ' through MSAccess.
            If ProjStuf.NA_Globals.IsAdministrator Then
                Call ProjStuf.DB_Access.Run_SQL_Cmd(ProjStuf.NA_Globals.DBType, sSql)
            Else
                Call ProjStuf.DB_Access.Run_SQL_Cmd(DBTypes.MSAccess, sSql)
            End If
            ' The item is removed from the list without reloading it; for letters, the selection
            ' moves to the previous row, or stays on row 0.
            lst_Reports.Items.RemoveAt(lstSel)
            If rtb_Letter.IsVisible AndAlso lst_Reports.Items.Count > 0 Then
                If lstSel > 0 Then lstSel -= 1
                lst_Reports.SelectedIndex = lstSel
            End If
        Catch ex As Exception
            ProjStuf.rethrow = ProjStuf.errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235211, "Error encountered while deleting the form letter.",
                    ex, "No remedy is available.", "Admin:cmd_DelLetter_Click")
            If ProjStuf.rethrow Then Throw
        End Try
    End Sub

    Private Sub cmd_SaveLetter_Click(ByVal eventSender As Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles cmd_SaveLetter.Click
        ' Static re-entry guard; the caller's cursor is saved so the Finally can restore it.
        Static working As Boolean
        If working Then Exit Sub
        Dim msg As String, cur_ltr As String, idx As Integer, sel As Integer
        Dim crsr As Cursor = Me.Cursor
        Me.Cursor = Cursors.Wait
        Try
            working = True
            cur_ltr = txt_LetterName.Text.Trim
            If ProjStuf.NA_Globals.IsAdministrator Then
                sel = 999
            Else
                If tLcl_School.School_No > 0 AndAlso tLcl_School.School_No < 1000 Then
                    sel = tLcl_School.School_No
                Else
                    sel = 999
                End If
            End If
            ' With no typed name, the part of the selected item after the hyphen becomes the name;
            ' when that is blank, the save stops and asks for a name.
            If cur_ltr.Length = 0 Then
                cur_ltr = Get_lst_ItemText(lst_Reports, lst_Reports.SelectedIndex).Trim
                msg = cur_ltr : idx = msg.IndexOf("-"c)
                If idx > -1 Then msg = msg.Substring(idx + 1).Trim
                If msg.Length = 0 Then
                    msg = "Please enter a name for this form letter."
                    SharedFns.ShowMsg(msg, "Form Letter Name Required")
                    If txt_LetterName.IsEnabled AndAlso txt_LetterName.Visibility = Visibility.Visible Then txt_LetterName.Focus()
                    Exit Sub
                End If
            Else
                msg = cur_ltr.Trim
            End If
            ' Names are cut to 64 characters; the deletion code uses the same length for its name.
            If msg.Length > 64 Then msg = msg.Substring(0, 64)

            Dim tmp As String
            If rtb_Letter.IsVisible Then                            'Form Letter
                ' The RTF file name is preferred, and the control's text is used when there is no
                ' file.
                tmp = Generic.RTF_Control_GetFileName(rtb_Letter)
                If tmp.Length = 0 Then tmp = Generic.RTF_Control_GetText(rtb_Letter)
                ' The 8000-character limit applies only when the database version string sorts
                ' below "4.10.00". For example, 10000 characters report (2000/8000) formatted as
                ' "25.0%".
                If tmp.Length > 8000 AndAlso
                            ProjStuf.NA_Globals.VersionNo_db < "4.10.00" Then
                    msg = "The text and formatting of this form letter exceeds the capacity of the record." & ProjStuf.CRLF
                    msg &= "The capacity is exceeded by " & ((tmp.Length - 8000) / 8000.0).ToString("###,##0.0%") & "."
                    msg &= ProjStuf.CRLF & ProjStuf.CRLF
                    msg &= "Since data would be lost by saving this text, the letter will not be saved until it is shortened."
                    SharedFns.ShowMsg(msg, "Form Letter Too Long")
                    Exit Sub
                End If
                ' A database error here goes to its own handler; if it is not rethrown, the code
                ' still goes on to refresh the list.
                Try
                    Dim LtrData As New FormLetters, tmp2 As String = Get_cbo_SelectedText(cbo_FormLtrTypes)
                    If tmp2.Trim.Length = 0 Then tmp2 = "Regular"
                    LtrData.Update(CShort(sel), msg, tmp, tmp2, ProjStuf.NA_Globals.DBType, True)
                Catch ex As Exception
                    ProjStuf.rethrow = ProjStuf.errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235223, "Error encountered while saving form letter.", ex,
                         "No remedy is available.", "Admin:cmd_SaveLetter_Click")
                    If ProjStuf.rethrow Then Throw
                End Try
                ' After the update, the list label is rebuilt as "owner - name".
                msg = SharedFns.BLZ(sel.ToString("000")) & " - " & msg
                tmp = Get_lst_ItemText(lst_Reports, lst_Reports.SelectedIndex)
                If Not tmp.Contains(msg) Then
                    ' Setting the combo's selection to -1 and back raises its selection change
                    ' twice, before the new label is looked up and selected.
                    sel = cbo_FormLtrTypes.SelectedIndex
                    cbo_FormLtrTypes.SelectedIndex = -1
                    cbo_FormLtrTypes.SelectedIndex = sel
                    lst_Reports.SelectedIndex = CntrlHelpers.Get_lst_index(lst_Reports, msg.Trim, False)
                End If
            ElseIf edoc.Document_Type = "CarePlan" Then             'Care Plan
                tmp = edoc.FileName.Trim
                If tmp.Length > 0 Then
                    If IO.File.Exists(tmp) Then
                        Dim lBinRec() As Byte = Generic.GetBlobDataFromFile(tmp)
                        ' A file of 10 bytes or fewer is treated as unreadable.
                        If lBinRec.Length > 10 Then
                            msg = SharedFns.BLZ(sel.ToString("000")) & " - " & msg
                            If edoc.ShortDescription <> msg.Trim Then
                                edoc.ShortDescription = msg.Trim
                                ' Because idx is 0, the test is true only when the label is not in
                                ' the list (index -1); a new entry then gets a sequence number one
                                ' above the highest.
                                idx = 0
                                If idx > CntrlHelpers.Get_lst_index(lst_Reports, msg.Trim, False) Then edoc.Seq_No = CShort(1 + Generic.GetCarePlanHighestSeqNo())
                            End If
                            edoc.BlobData = lBinRec
                            Dim cp As New ExtDocuments
                            cp.DB_UpdRec(edoc, -1)
                            tmp = Get_lst_ItemText(lst_Reports, lst_Reports.SelectedIndex)
                            If Not tmp.Contains(msg) Then
                                Dim savctrl As Boolean = prog_ctrl
                                Try
                                    sel = cbo_FormLtrTypes.SelectedIndex
                                    cbo_FormLtrTypes.SelectedIndex = -1
                                    cbo_FormLtrTypes.SelectedIndex = sel
                                    ' prog_ctrl stays raised while the list is selected in code
                                    ' and goes back to its earlier value even if selecting fails.
                                    prog_ctrl = True
                                    lst_Reports.SelectedIndex = CntrlHelpers.Get_lst_index(lst_Reports, msg.Trim, False)
                                Catch ex As Exception
                                Finally
                                    prog_ctrl = savctrl
                                End Try
                            End If
                        Else        'Error encountered attempting to read plan text
                            msg = "The Care Plan's text could not be read from the file;" & ProjStuf.CRLF
                            msg &= "therefore the Care Plan cannot be saved."
                            SharedFns.ShowMsg(msg, "Care Plan Not Found")
                        End If
                    Else        'Care Plan's file not found
                        msg = "The Care Plan's edited file cannot be found;" & ProjStuf.CRLF
                        msg &= "therefore the Care Plan cannot be saved."
                        SharedFns.ShowMsg(msg, "Care Plan Not Found")
                    End If
                Else            'Care Plan's File Name not found
                    msg = "The Care Plan's edit file cannot be found;" & ProjStuf.CRLF
                    msg &= "therefore the Care Plan cannot be saved."
                    SharedFns.ShowMsg(msg, "Care Plan Not Found")
                End If
            Else            'No Care Plan has been selected
                msg = "A Care Plan has not been selected."
                SharedFns.ShowMsg(msg, "Care Plan Not Found")
            End If
        Catch ex As Exception
            ProjStuf.rethrow = ProjStuf.DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235224, "Error attempting to save letter data to database.",
                    ex, "No remedy is available.", "Admin:cmd_SaveLetter_Click")
            If ProjStuf.rethrow Then Throw
        Finally
            Me.Cursor = crsr
            working = False
        End Try
    End Sub

    ''' <summary>
    ''' Holds the criteria being built; cmd_Clear_Click empties it, cmd_CountRecs_Click queries with
    ''' it, and cmd_CritSave_Click names and saves it.
    ''' </summary>
    Private rpt_SelFlds As sqlItems = New RptCriteria
    Private customs As List(Of String) = New List(Of String)

    Private Sub cmd_Clear_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles cmd_Clear.Click      'Reset criteria to defaults
        Dim SelRpt As Integer
        rpt_SelFlds.Clear() : disp_FldsList.Clear() : lst_SavedCrit.SelectedIndex = -1
        txt_CriteriaName.Text = ""
        SelRpt = lst_Reports.SelectedIndex
        ' Default dates depend on the report, so nothing is reset beyond the criteria until a
        ' report has been selected.
        If SelRpt > -1 Then
            Call Set_Dflt_Dates(ProjStuf.Open_IRpts.Get_Rpt(Get_lst_ItemKey(lst_Reports, SelRpt)).ReportName, False)
        Else
            SharedFns.ShowMsg("First select the report that you want to create.", "Report Not Selected")
            lst_Reports.Focus() : Exit Sub
        End If
        ' The tree's second node (index 1) is selected after the field list is refreshed.
        lv_FldsList.Items.Refresh() : CType(tv_SelFlds.Items.Item(1), TreeViewItem).IsSelected = True
        ' With no criteria, a blank item (-1) is edited. When row 0 is already selected,
        ' reassigning it raises no selection change, so set_Operation is called directly.
        If rpt_SelFlds.Count = 0 Then
            Call set_Operation(New sqlItem(-1))
        ElseIf lv_FldsList.SelectedIndex = 0 Then
            Call set_Operation(rpt_SelFlds(0))
        Else : lv_FldsList.SelectedIndex = 0
        End If
        ' Clearing always returns the report process to step 1.
        Call Set_RptStepNo(1)
    End Sub

    Private Sub cmd_CountRecs_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles cmd_CountRecs.Click
        Dim s_qry As String, rcds As String, sel As Integer, r As GenericReport, v As New clsSQL_Tables
        lbl_CountRecs.Content = ""
        If lst_Reports.SelectedIndex = -1 Then
            s_qry = "First you need to select the report that you want to run (on the 'Reports' tab)." & ProjStuf.CRLF
            SharedFns.ShowMsg(s_qry, "No Report Specified") : Exit Sub
        End If
        sel = Get_lst_ItemKey(lst_Reports, lst_Reports.SelectedIndex)
        r = Build_SQL_Clauses(sel)
        ' Build_SQL_Clauses returns Nothing to stop the count.
        If r Is Nothing Then Exit Sub
        r.ReportCriteria = rpt_SelFlds : s_qry = r.GetSQLStatement(0)
        ' The record count comes back as text; an empty result is treated as a failure, and the
        ' SQL is logged.
        rcds = ProjStuf.DB_Access.ScalarResult(ProjStuf.NA_Globals.DBType, s_qry)
        If rcds.Length = 0 Then
            Share_Rpts.Put2LogFile("Admin.cmd_CountRecs_Click: SQL=" & s_qry)
            s_qry = "Unexpected error (4)." & ProjStuf.CRLF &
                    "Cannot check # of records."
            SharedFns.ShowMsg(s_qry, "Internal Error") : Exit Sub
        End If
        lbl_CountRecs.Content = rcds
    End Sub

    Private Sub cmd_CritSave_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles cmd_CritSave.Click
        Dim sel As Integer = rpt_SelFlds.School_No, tmp As String
        ' A school number outside 1..999 is replaced with the user's own school, worked out the
        ' same way as for letters.
        If sel < 1 OrElse sel > 999 Then
            If ProjStuf.NA_Globals.IsAdministrator Then
                sel = 999
            Else
                If tLcl_School.School_No > 0 AndAlso tLcl_School.School_No < 1000 Then
                    sel = tLcl_School.School_No
                Else
                    sel = 999
                End If
            End If
            rpt_SelFlds.School_No = CShort(sel)
        End If
        ' A name already on the criteria wins, and the text box is read only when that name is
        ' blank; a typed name is cut to 64 characters and written back to the box.
        tmp = rpt_SelFlds.Name.Trim
        If tmp.Length = 0 Then
            tmp = txt_CriteriaName.Text.Trim
            If tmp.Length = 0 Then
                rpt_SelFlds.Name = ""
                SharedFns.ShowMsg("Please enter the name for this selection criteria.", "Name Required")
                Exit Sub
            End If
            If tmp.Length > 64 Then tmp = tmp.Substring(0, 64) : txt_CriteriaName.Text = tmp
            rpt_SelFlds.Name = tmp
        End If
        Call Crit_Save(sel, tmp)
    End Sub
#End Region

End Class
