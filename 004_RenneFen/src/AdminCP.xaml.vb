' Lets the user narrow the student table by grade, school, teacher, birth and visit date ranges,
' gender, custom flags, custom lists, ID and name, and opens the student, visit and admin windows
' from that selection. Each filter change calls Chk_Count, which has Get_Studs build an AND-joined
' WHERE clause and run only a Count(*), then colours lbl_NumSelected with brush_Error when the
' count is over the configured limit. RetrieveButton and OK2Proceed read that label colour as the
' gate: a full Get_Studs load into the shared studlst_All happens only while the colour matches
' lbl_NumRetrieved. StartUp_Shutdown and prog_ctrl suppress these queries while the window is
' being filled or closed. Option Compare Text makes =, <> and Select Case on strings
' case-insensitive here, including the Remote_Cmd keywords.
Option Compare Text
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports NAV4_DBAcc
Imports NAV4_DBAcc.CntrlHelpers
Imports NAV4_DBAcc.SharedFns
Imports DorvaLor.Share_Rpts
Partial Public Class AdminCP
  ''' <summary>
  ''' Window geometry kept current by Form_LocationChanged and Form_SizeChanged and written out by
  ''' SetWindowValues when the window closes; each stays 0 if its handler never ran.
  ''' </summary>
  Private lastTop As Integer = 0
  Private lastLeft As Integer = 0
  Private lastHt As Integer = 0
  Private lastWid As Integer = 0
  ''' <summary>
  ''' Row limit from the Global/StudentLimit setting, 2000 when blank or not numeric; Chk_Count
  ''' reads the limit back from lbl_NumAllowed's text rather than from this field.
  ''' </summary>
  Private Studs_Allowed As Integer
  ''' <summary>
  ''' True only while AdminCP_Loaded fills the controls, so the combo and checkbox change handlers
  ''' skip Chk_Count during setup; the list box SelectionChanged handlers do not test it.
  ''' </summary>
  Private prog_ctrl As Boolean
  ''' <summary>
  ''' True from construction until Loaded begins and again from the start of closing; Chk_Count,
  ''' Get_Studs and the lost-focus handlers return at once while it is set, so no count query runs
  ''' against a half-built or closing window.
  ''' </summary>
  Private StartUp_Shutdown As Boolean
  Private disp_Teachers As dispSimpleList

  Public Sub New()
    InitializeComponent()
    ' Set before SetWindow and before any control is touched so that focus or selection events
    ' raised during construction cannot start a database count.
    StartUp_Shutdown = True
    SetWindow("AdminCP", Me)
    DisplayInfo.Text = ""
  End Sub

  ''' <summary>
  ''' Static inHere makes a Closing raised again while this handler is still running return
  ''' immediately; it is reset in Finally even if a step throws.
  ''' </summary>
  Private Sub AdminCP_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
    Static inHere As Boolean = False
    If (inHere) Then Exit Sub
    Try
      inHere = True
      ' Focus moves before StartUp_Shutdown is set, so a date or name box that still held focus
      ' runs its lost-focus validation and recount with the flag still false; swapping these two
      ' lines would skip that.
      txt_Student_ID.Focus()
      StartUp_Shutdown = True
      If (uiTrace) Then Logit.LogMulti("AdminCP.Load: Closing form")
      ' Saves the last position and size recorded by the LocationChanged and SizeChanged handlers
      ' under this window's name.
      SetWindowValues("AdminCP", Me.lastHt, lastWid, Me.lastTop, Me.lastLeft)
      Dim NextColorScheme As String = ProjStuf.Det_Next_ColorScheme
      If uiTrace Then Put2LogFile("ControlPanel.Closing: Setting next color scheme to be '" & NextColorScheme & "'.")
      ' A blank scheme name leaves the current WPF colours untouched.
      If (NextColorScheme.Length > 0) Then SetWPF_Colors(NextColorScheme)

      ' ShutDown runs only after the window settings and colour scheme have been handled; an
      ' exception anywhere above is only logged (when tracing) and the window still closes because
      ' e.Cancel is never set.
      ShutDown()
    Catch ex As Exception
      If (uiTrace) Then Logit.LogMulti("AdminCP_FormClosed: Error - " & ex.Message)
    Finally
      inHere = False
    End Try
  End Sub

  Private Sub AdminCP_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
    Dim tmp As String
    Dim new_col As Integer
    ' StartUp_Shutdown is cleared first, so list loads below that raise SelectionChanged already
    ' reach Chk_Count; prog_ctrl stays true until the end to keep the combo and checkbox handlers
    ' quiet.
    StartUp_Shutdown = False
    prog_ctrl = True
    If (uiTrace) Then Logit.LogMulti("AdminCP.Load: Start initializing form")
    disp_Teachers = New dispSimpleList
    ' Grade names come from the INI list, then AddInArchiveGrades adds more entries to the same
    ' list box.
    lst_Load_from_INI(NA_Globals.DBType, lst_Grades, "Grade_Level", True)
    AddInArchiveGrades(lst_Grades)
    ' Only schools with School_No above zero are loaded, sorted by number.
    tmp = "School_No > 0 Order By School_No"
    lst_Load_from_Tbl(NA_Globals.DBType, lst_Schools, "Schools", "School_No", "School_Name", tmp, "0000")
    ' Entries whose text contains " - ." are dropped before the blank row is inserted.
    RemoveUnusedSchools()
    If (uiTrace) Then Logit.LogMulti("AdminCP.Load: Schools list count = " & lst_Schools.Items.Count)
    ' A blank first row gives an unselected choice; Get_SchoolList skips it because its content
    ' trims to empty.
    Insert_lst_Item(lst_Schools, 0, " ")
    ' Example: a setting of "1500" gives 1500, while "" or "abc" both fall back to 2000.
    tmp = clsListParams.Value("Global", "StudentLimit").Trim
    If tmp.Length = 0 Then
      Studs_Allowed = 2000
    Else
      If IsNumeric(tmp) Then
        Studs_Allowed = CInt(tmp)
      Else
        Studs_Allowed = 2000
      End If
    End If
    ' The "###,##0" format shows 2000 as "[2,000]"; Chk_Count strips the brackets and comma to get
    ' 2000 back.
    lbl_NumAllowed.Content = "[" & Studs_Allowed.ToString("###,##0") & "]"
    ' A custom checkbox is shown only when its caption is non-blank, the field is listed in the
    ' global params and Use_Non_Std_Field accepts it; OrElse stops at the first failing test.
    ' Hidden keeps its layout space, and since a hidden box is never checked it adds no filter in
    ' Get_Studs.
    tmp = clsListParams.Value("Global", "CustomYN_1").Trim
    If tmp.Length = 0 OrElse GenTools.Non_Std_Field_Present(ProjStuf.iniGlobal_Params, "CustomYN_1") = False _
                        OrElse GenTools.Use_Non_Std_Field("CustomYN_1", NA_Globals.DBTables, 4) = False Then
      chk_CustomYN_1.Visibility = Visibility.Hidden
    Else
      chk_CustomYN_1.Content = tmp
    End If
    tmp = clsListParams.Value("Global", "CustomYN_2").Trim
    If tmp.Length = 0 OrElse GenTools.Non_Std_Field_Present(ProjStuf.iniGlobal_Params, "CustomYN_2") = False _
                        OrElse GenTools.Use_Non_Std_Field("CustomYN_2", NA_Globals.DBTables, 4) = False Then
      chk_CustomYN_2.Visibility = Visibility.Hidden
    Else
      chk_CustomYN_2.Content = tmp
    End If
    tmp = clsListParams.Value("Global", "CustomYN_3").Trim
    If tmp.Length = 0 OrElse GenTools.Non_Std_Field_Present(ProjStuf.iniGlobal_Params, "CustomYN_3") = False _
                        OrElse GenTools.Use_Non_Std_Field("CustomYN_3", NA_Globals.DBTables, 4) = False Then
      chk_CustomYN_3.Visibility = Visibility.Hidden
    Else
      chk_CustomYN_3.Content = tmp
    End If
    tmp = clsListParams.Value("Global", "CustomYN_4").Trim
    If tmp.Length = 0 OrElse GenTools.Non_Std_Field_Present(ProjStuf.iniGlobal_Params, "CustomYN_4") = False _
                        OrElse GenTools.Use_Non_Std_Field("CustomYN_4", NA_Globals.DBTables, 4) = False Then
      chk_CustomYN_4.Visibility = Visibility.Hidden
    Else
      chk_CustomYN_4.Content = tmp
    End If
    ' The four custom lists pair settings unevenly: slot 0 takes its caption from "Custom2", its
    ' items from "Custom_List2" and filters Insurance_Type; slot 1 uses "Custom", "Custom_List"
    ' and column Custom; slot 2 uses "Custom2_List" for both and column Custom2; slot 3 uses
    ' "Custom4", "Custom3_List" and column Custom4.
    tmp = clsListParams.Value("Global", "Custom2").Trim
    If tmp.Length = 0 OrElse GenTools.Non_Std_Field_Present(ProjStuf.iniGlobal_Params, "Custom2") = False _
                        OrElse GenTools.Use_Non_Std_Field("Custom2", NA_Globals.DBTables, 4) = False Then
      lbl_CustomList_0.Visibility = Visibility.Hidden
      cbo_CustomList_0.Visibility = Visibility.Hidden
    Else
      lbl_CustomList_0.Content = tmp
      new_col = INILists.GetSource("Custom_List2")
      cbo_Load_from_INI(new_col, cbo_CustomList_0, "Custom_List2")
      ' The empty first item lets the user pick no value; its trimmed text is empty, so Get_Studs
      ' adds no condition for it.
      Insert_cbo_Item(cbo_CustomList_0, 0, "")
    End If
    tmp = clsListParams.Value("Global", "Custom").Trim
    If tmp.Length = 0 OrElse GenTools.Non_Std_Field_Present(ProjStuf.iniGlobal_Params, "Custom") = False _
                        OrElse GenTools.Use_Non_Std_Field("Custom", NA_Globals.DBTables, 4) = False Then
      lbl_CustomList_1.Visibility = Visibility.Hidden
      cbo_CustomList_1.Visibility = Visibility.Hidden
    Else
      lbl_CustomList_1.Content = tmp
      new_col = INILists.GetSource("Custom_List")
      cbo_Load_from_INI(new_col, cbo_CustomList_1, "Custom_List")
      Insert_cbo_Item(cbo_CustomList_1, 0, "")
    End If
    tmp = clsListParams.Value("Global", "Custom2_List").Trim
    If tmp.Length = 0 OrElse GenTools.Non_Std_Field_Present(ProjStuf.iniGlobal_Params, "Custom2_List") = False _
                        OrElse GenTools.Use_Non_Std_Field("Custom2_List", NA_Globals.DBTables, 4) = False Then
      lbl_CustomList_2.Visibility = Visibility.Hidden
      cbo_CustomList_2.Visibility = Visibility.Hidden
    Else
      lbl_CustomList_2.Content = tmp
      new_col = INILists.GetSource("Custom2_List")
      cbo_Load_from_INI(new_col, cbo_CustomList_2, "Custom2_List")
      Insert_cbo_Item(cbo_CustomList_2, 0, "")
    End If
    tmp = clsListParams.Value("Global", "Custom4").Trim
    If tmp.Length = 0 OrElse GenTools.Non_Std_Field_Present(ProjStuf.iniGlobal_Params, "Custom4") = False _
                        OrElse GenTools.Use_Non_Std_Field("Custom4", NA_Globals.DBTables, 4) = False Then
      lbl_CustomList_3.Visibility = Visibility.Hidden
      cbo_CustomList_3.Visibility = Visibility.Hidden
    Else
      lbl_CustomList_3.Content = tmp
      new_col = INILists.GetSource("Custom3_List")
      cbo_Load_from_INI(new_col, cbo_CustomList_3, "Custom3_List")
      Insert_cbo_Item(cbo_CustomList_3, 0, "")
    End If
    If uiTrace Then Logit.LogMulti("AdminCP.Load: Custom fields set up")
    ' With nothing selected yet, Get_Studs builds no WHERE clause, so this first count is normally
    ' the whole Students table.
    Chk_Count()
    If (uiTrace) Then Logit.LogMulti("AdminCP.Load: Exiting procedure")
    ' Cleared last so later user changes to combos and checkboxes trigger recounts.
    prog_ctrl = False
    Me.Cursor = System.Windows.Input.Cursors.Arrow
  End Sub

  Private Sub Form_LocationChanged(sender As Object, e As System.EventArgs) Handles Me.LocationChanged
    ' Mod 10000 bounds the value before CInt; for example a Top of 12345 is stored as 2345, and
    ' negative positions keep their sign.
    lastTop = CInt(Me.Top Mod 10000)
    lastLeft = CInt(Me.Left Mod 10000)
  End Sub

  Private Sub Form_SizeChanged(sender As Object, e As System.Windows.SizeChangedEventArgs) Handles Me.SizeChanged
    lastHt = CInt(Me.ActualHeight Mod 10000)
    lastWid = CInt(Me.ActualWidth Mod 10000)
  End Sub

  Private Sub Form_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
    Try
      ' Ctrl+Enter is consumed here with a beep, so it never reaches the focused control.
      If e.KeyboardDevice.Modifiers = ModifierKeys.Control AndAlso e.Key = Key.Enter Then
        SoundBeep()
        e.Handled = True
      End If
    Catch ex As Exception
      Put2LogFile("AdminCP_PreviewKeyDown: Error - " & ex.Message)
    End Try
  End Sub

  Public WriteOnly Property Remote_Cmd() As String
    Set(cmd As String)
      'Enables another form to command this one.
      If cmd.Length < 4 Then Exit Property
      ' Only the first four characters select the action and the comparison ignores case, so
      ' "exitNow" closes the window; anything shorter than four characters was already ignored
      ' above.
      If (uiTrace) Then Logit.LogMulti("AdminCP.Remote_Cmd: " & cmd)
      Dim CmdRoot As String = (cmd & "    ").Substring(0, 4)
      Select Case CmdRoot
        Case "Exit"
          Me.Close()
        Case "Conn"
        Case "RBld"
          ' Replaces the shared student list with a new empty one and turns off ShowByGrade, so
          ' later windows see no retrieved students until Retrieve runs again.
          studlst_All = New StudLst
          NA_Globals.ShowByGrade = False
        Case "Rest"
          ' The window closes first and a fresh splash window is then shown.
          Me.Close()
          Call New NA_Splash().Show()
      End Select
    End Set
  End Property

  ''' <summary>
  ''' Returns the same comma-separated school numbers that Get_Studs uses in its School_No IN
  ''' clause.
  ''' </summary>
  Public ReadOnly Property SelectedSchools() As String
    Get
      'This is required only so the Visits form can get the schools selected so it can initialize
      Return Get_SchoolList()
    End Get
  End Property

  Private Sub cmd_Admin_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles cmd_Admin.Click
    Dim wdwIdx As Integer
    ' An already open Admin window is brought to the front instead of a second one being created;
    ' the same pattern is used for DaysMedsProcs and Visits.
    wdwIdx = Get_Form_Index("Admin")
    If (wdwIdx >= 0) Then
      Form2Front(CType(My.Application.Windows(wdwIdx), Admin))
    Else
      Dim Admin As New Admin
      Admin.Show()
    End If
  End Sub

  Private Sub cmd_Clear_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles cmd_Clear.Click
    ClearButton()
  End Sub

  Private Sub cmd_DaysMPs_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles cmd_DaysMPs.Click
    Dim wdwIdx As Integer
    wdwIdx = Get_Form_Index("DaysMedsProcs")
    If (wdwIdx >= 0) Then
      Form2Front(CType(My.Application.Windows(wdwIdx), DaysMedsProcs))
    Else
      Dim DaysMPs As New DaysMedsProcs
      DaysMPs.Show()
    End If
  End Sub

  Private Sub cmd_GetStuds_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles cmd_GetStuds.Click
    RetrieveButton()
  End Sub

  Private Sub cmd_Quit_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles cmd_Quit.Click
    If (uiTrace) Then send_Trace_Email()
    Me.Close()
  End Sub

  Private Sub cmd_StudentInfo_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles cmd_StudentInfo.Click
    StudentsButton()
  End Sub

  Private Sub cmd_Visits_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles cmd_Visits.Click
    Dim wdwIdx As Integer
    ' Visits opens only when OK2Proceed sees a retrieved, within-limit selection.
    If (OK2Proceed()) Then
      wdwIdx = Get_Form_Index("Visits")
      If (wdwIdx >= 0) Then
        Form2Front(CType(My.Application.Windows(wdwIdx), Visits))
      Else
        Dim New_Visit As New Visits
        New_Visit.Show()
      End If
    End If
  End Sub

  Private Sub Check_KeyPress_Date(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles txt_RptDate_0.PreviewTextInput, txt_RptDate_1.PreviewTextInput, txt_RptDate_2.PreviewTextInput, txt_RptDate_3.PreviewTextInput
    FldValidation.KeypressValidate_Date(sender, e)
  End Sub

  Private Sub Check_KeyPress_Text(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles txt_Student_ID.PreviewTextInput, txt_Name.PreviewTextInput
    FldValidation.KeypressValidate_Text(sender, e)
  End Sub

  ''' <summary>
  ''' Fills in today's date in M/dd/yy form unless the box is read-only; the lost-focus handler then
  ''' validates it like typed input.
  ''' </summary>
  Private Sub txt_Date_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles txt_RptDate_0.MouseDoubleClick, txt_RptDate_1.MouseDoubleClick, txt_RptDate_2.MouseDoubleClick, txt_RptDate_3.MouseDoubleClick
    Dim txtBox As TextBox = sender
    If txtBox.IsReadOnly Then Exit Sub
    txtBox.Text = DateTime.Today.ToString("M/dd/yy")
  End Sub

  Private Sub txt_MouseUp(ByVal sender As Object, ByVal e As DependencyPropertyChangedEventArgs) Handles txt_Student_ID.IsMouseCaptureWithinChanged, txt_Name.IsMouseCaptureWithinChanged, txt_RptDate_0.IsMouseCaptureWithinChanged, txt_RptDate_1.IsMouseCaptureWithinChanged, txt_RptDate_2.IsMouseCaptureWithinChanged, txt_RptDate_3.IsMouseCaptureWithinChanged
    MouseClickInTextbox(sender)
  End Sub

  Private Sub txt_Name_GotFocus(eventSender As Object, eventArgs As System.Windows.RoutedEventArgs) Handles txt_Name.GotFocus
    FldValidation.GotFocusTasks(txt_Name)
    DisplayInfo.Text = "Enter a student's last name, or the first portion of it."
  End Sub

  Private Sub txt_Name_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_Name.PreviewLostKeyboardFocus
    ' During startup or shutdown a name change does not trigger a count.
    If StartUp_Shutdown Then Exit Sub
    Chk_Count()
  End Sub

  Private Sub txt_RptDate_GotFocus(eventSender As Object, eventArgs As System.Windows.RoutedEventArgs) Handles txt_RptDate_0.GotFocus, txt_RptDate_1.GotFocus, txt_RptDate_2.GotFocus, txt_RptDate_3.GotFocus
    Dim Indx As Integer
    Dim TxtBox As TextBox = Nothing
    Dim Msg As String = ""
    ' ResolveControlIndex maps the sender to 0-3 (0 and 1 are the birth-date From/To boxes, 2 and
    ' 3 the visit-date From/To boxes); -1 means the sender is not one of them.
    Indx = ResolveControlIndex(eventSender, TxtBox)
    If Indx = -1 Then Exit Sub
    FldValidation.GotFocusTasks(TxtBox)
    Select Case Indx
      Case 0
        Msg = "Enter the beginning date in a range of birth dates."
      Case 1
        Msg = "Enter the ending date in a range of birth dates."
      Case 2
        Msg = "Enter the beginning date in a range for clinic visits."
      Case 3
        Msg = "Enter the ending date in a range for clinic visits."
    End Select
    DisplayInfo.Text = Msg
  End Sub

  Private Sub txt_RptDate_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_RptDate_0.PreviewLostKeyboardFocus, txt_RptDate_1.PreviewLostKeyboardFocus, txt_RptDate_2.PreviewLostKeyboardFocus, txt_RptDate_3.PreviewLostKeyboardFocus
    Dim eventSender As Object = sender
    Static inHere As Boolean = False
    Dim Msg As String
    Dim SearchDate As String
    Dim IDOrder As String
    Dim OtherDate As String
    Dim Indx As Integer
    Dim PairedIndx As Integer
    Dim TxtBox As TextBox = Nothing
    ' ShowMsg and Focus below can move keyboard focus while this runs; the static inHere flag
    ' makes any nested call return at once and is reset in Finally on every exit path.
    If (inHere OrElse StartUp_Shutdown) Then Exit Sub

    Indx = ResolveControlIndex(eventSender, TxtBox)
    If Indx = -1 Then Exit Sub
    Try
      inHere = True
      SearchDate = TxtBox.Text
      ' An emptied box returns here without calling Chk_Count, so clearing a date does not refresh
      ' the count from this handler.
      If SearchDate.Length = 0 Then Exit Sub
      If Date_Chk(SearchDate, 3, "M/dd/yyyy") Then
        ' After Date_Chk accepts the text, the value "1/01/1900" blanks the box while SearchDate
        ' keeps "1/1/1900" for the order check below; any other date is rewritten in M/dd/yy form.
        If SearchDate = "1/01/1900" Then
          SearchDate = "1/1/1900"
          TxtBox.Text = ""
        Else
          TxtBox.Text = CDate(SearchDate).ToString("M/dd/yy")
        End If
        ' Even indexes are From boxes paired with the next index, odd ones are To boxes paired
        ' with the previous one; for example index 3 is checked against index 2.
        If (Indx Mod 2 = 0) Then PairedIndx = Indx + 1 Else PairedIndx = Indx - 1
        With txt_RptDate_0
          Dim PairedField As TextBox = GetControl(txt_RptDate_0, PairedIndx)
          OtherDate = PairedField.Text.Trim
          If OtherDate.Length > 0 Then
            If Indx Mod 2 = 0 Then
              ' A From date later than its To date is rejected; equal dates pass. The comparison
              ' runs only when the partner box is non-blank.
              If CDate(SearchDate) > CDate(OtherDate) Then
                Msg = "That 'From Date' does not preceed the 'To Date'." & CRLF
                Msg &= "Please enter a Valid 'From Date' ."
                ShowMsg(Msg, "Invalid Date Entered")
                TxtBox.Text = ""
                TxtBox.Focus()
                ' Handling PreviewLostKeyboardFocus cancels the focus change, so the cursor stays
                ' in the now-cleared box.
                e.Handled = True
                Exit Sub
              End If
            Else
              If CDate(SearchDate) < CDate(OtherDate) Then
                Msg = "That 'To Date' does not come after the 'From Date'." & CRLF
                Msg &= "Please enter a Valid 'To Date' ."
                ShowMsg(Msg, "Invalid Date Entered")
                TxtBox.Text = ""
                TxtBox.Focus()
                e.Handled = True
                Exit Sub
              End If
            End If
          End If
        End With
      Else
        ' Text that Date_Chk rejects is cleared with a beep and message, naming the From or To
        ' side by the index's parity.
        If (Indx Mod 2 = 0) Then IDOrder = "From Date" Else IDOrder = "To Date"
        Msg = "An invalid date has been entered." & CRLF
        Msg &= "Please enter a valid " & IDOrder & "."
        SoundBeep()
        ShowMsg(Msg, "Invalid Date Entered")
        TxtBox.Text = ""
        TxtBox.Focus()
        e.Handled = True
        Exit Sub
      End If
      ' The count is refreshed only after the date has passed both the format and the pairing
      ' checks; any exception is swallowed.
      Chk_Count()
    Catch ex As Exception
      'Possibly no error msg needed; just exit sub
    Finally
      inHere = False
    End Try
  End Sub

  Private Sub txt_Student_ID_GotFocus(eventSender As Object, eventArgs As System.Windows.RoutedEventArgs) Handles txt_Student_ID.GotFocus
    FldValidation.GotFocusTasks(txt_Student_ID)
    DisplayInfo.Text = "Enter a student's complete Student ID."
  End Sub

  Private Sub txt_Student_ID_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_Student_ID.PreviewLostKeyboardFocus
    ' PrevID remembers the last ID seen, so leaving the box with an unchanged ID does nothing; for
    ' example tabbing out of "123" twice retrieves only once.
    Static PrevID As String = ""
    Dim NewID As String
    Static inHere As Boolean = False
    NewID = ""
    If (inHere) Then Exit Sub
    Try
      inHere = True
      NewID = txt_Student_ID.Text.Trim
      ' Only a changed, non-blank ID during normal operation clears all other filters and
      ' retrieves by ID alone.
      If StartUp_Shutdown = False Then
        If PrevID <> NewID Then
          If NewID.Length > 0 Then
            Me.ClearButton()
            lbl_NumSelected.Content = "Selected: 0"
            ' Resetting the label to lbl_NumRetrieved's brush clears any brush_Error colour, which
            ' RetrieveButton would otherwise treat as over the limit.
            lbl_NumSelected.Foreground = lbl_NumRetrieved.Foreground
            ' ClearButton also blanks this box, so the ID is written back before retrieving.
            txt_Student_ID.Text = NewID
            If RetrieveButton() > 0 Then
              StudentsButton()
              ' When at least one student matches, StudentInfo opens and focus stays in this box.
              e.Handled = True
            End If
          End If
        End If
      End If
    Catch ex As Exception
      If (uiTrace) Then Put2LogFile("AdminCP.txt_Student_ID_PreviewLostKeyboardFocus: Error=" & ex.Message)
    Finally
      ' PrevID is updated in Finally, including after an error or during startup and shutdown.
      PrevID = NewID
      inHere = False
    End Try
  End Sub

  Private Sub cbo_PreviewTextInput(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles cbo_CustomList_0.PreviewTextInput, cbo_CustomList_1.PreviewTextInput, cbo_CustomList_2.PreviewTextInput, cbo_CustomList_3.PreviewTextInput
    chk_cbo_Input(sender, e)
  End Sub

  Private Sub cbo_CustomList_GotFocus(eventSender As Object, eventArgs As System.Windows.RoutedEventArgs) Handles cbo_CustomList_0.GotFocus, cbo_CustomList_1.GotFocus, cbo_CustomList_2.GotFocus, cbo_CustomList_3.GotFocus
    DisplayInfo.Text = "Select the appropriate value for your Custom data field."
  End Sub

  Private Sub cbo_CustomList_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_CustomList_0.SelectionChanged, cbo_CustomList_1.SelectionChanged, cbo_CustomList_2.SelectionChanged, cbo_CustomList_3.SelectionChanged
    If prog_ctrl Then Exit Sub
    Chk_Count()
  End Sub

  Private Sub lst_Grades_GotFocus(eventSender As Object, eventArgs As System.Windows.RoutedEventArgs) Handles lst_Grades.GotFocus
    DisplayInfo.Text = "Select one or more grades to get the students you want."
  End Sub

  ''' <summary>
  ''' Changing grades rebuilds the teacher list, which drops any teacher selection, and then
  ''' recounts.
  ''' </summary>
  Private Sub lst_Grades_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles lst_Grades.SelectionChanged
    Build_TeacherList()
    Chk_Count()
  End Sub

  Private Sub lst_Schools_GotFocus(eventSender As Object, eventArgs As System.Windows.RoutedEventArgs) Handles lst_Schools.GotFocus
    DisplayInfo.Text = "Select one or more schools to get the students you want."
  End Sub

  Private Sub lst_Schools_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles lst_Schools.MouseDoubleClick
    'A double-click here selects just one school (that school) and activates the retrieval
    Dim elementAtPoint As Object = GetElementFromPoint(lst_Schools, e.GetPosition(lst_Schools))
    If elementAtPoint Is Nothing Then Exit Sub
    Dim item As ListBoxItem = TryCast(elementAtPoint, ListBoxItem)

    If Equals(item, Nothing) Then
      Dim point As Point = e.GetPosition(lst_Schools)
      Dim element As Object = GetElementFromPoint(lst_Schools, point)
      If element Is Nothing Then Exit Sub
      item = CType(element, ListBoxItem)
    End If
    ' Content is read as the school text; a blank row leaves everything unchanged.
    Dim School_Name As String = item.Content.Trim
    If School_Name.Length = 0 Then Exit Sub
    ClearButton()
    ' The label colour is reset first; setting SelectedIndex next raises SelectionChanged, whose
    ' Chk_Count recolours the label before RetrieveButton tests it, so an over-limit single school
    ' is still refused.
    lbl_NumSelected.Content = "Selected: 0"
    lbl_NumSelected.Foreground = lbl_NumRetrieved.Foreground
    lst_Schools.SelectedIndex = Get_lst_index(lst_Schools, School_Name, False, True)
    RetrieveButton()
  End Sub

  Private Sub lst_Schools_SelectionChanged(eventSender As Object, eventArgs As System.Windows.Controls.SelectionChangedEventArgs) Handles lst_Schools.SelectionChanged
    Build_TeacherList()
    Chk_Count()
  End Sub

  Private Sub lst_Students_GotFocus(eventSender As Object, eventArgs As System.Windows.RoutedEventArgs) Handles lst_Students.GotFocus
    DisplayInfo.Text = "Selecting the students you want has no effect here. You can do that on subsequent forms."
  End Sub

  Private Sub lst_Students_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles lst_Students.MouseDoubleClick
    'A double-click here selects that student (highlighted) and returns to its SI form. 
    'If you double-click on other than a student or outside the range of students, you just get the SI form.
    Dim elementAtPoint As Object = GetElementFromPoint(lst_Students, e.GetPosition(lst_Students))
    If elementAtPoint Is Nothing Then Exit Sub
    Dim item As ListBoxItem = TryCast(elementAtPoint, ListBoxItem)

    If Equals(item, Nothing) Then
      Dim point As Point = e.GetPosition(lst_Students)
      Dim element As Object = GetElementFromPoint(lst_Students, point)
      If element Is Nothing Then Exit Sub
      item = CType(element, ListBoxItem)
    End If
    ' Each row's Tag holds the Student_Key given to Add_lst_Item in RetrieveButton; it is sent to
    ' StudentInfo as a "Slct" command.
    StudentsButton(item.Tag.ToString)
  End Sub

  Private Sub lst_Teachers_GotFocus(eventSender As Object, eventArgs As System.Windows.RoutedEventArgs) Handles lst_Teachers.GotFocus
    DisplayInfo.Text = "Select one or more teachers to get the students you want."
  End Sub

  Private Sub lst_Teachers_SelectionChanged(eventSender As Object, eventArgs As System.Windows.Controls.SelectionChangedEventArgs) Handles lst_Teachers.SelectionChanged
    Chk_Count()
  End Sub

  Private Sub chk_YN_Checked(sender As Object, e As System.Windows.RoutedEventArgs) Handles chk_Male.Checked, chk_Female.Checked, chk_CustomYN_1.Checked, chk_CustomYN_2.Checked, chk_CustomYN_3.Checked, chk_CustomYN_4.Checked
    If prog_ctrl Then Exit Sub
    Chk_Count()
  End Sub

  Private Sub chk_YN_Unchecked(sender As Object, e As System.Windows.RoutedEventArgs) Handles chk_Male.Unchecked, chk_Female.Unchecked, chk_CustomYN_1.Unchecked, chk_CustomYN_2.Unchecked, chk_CustomYN_3.Unchecked, chk_CustomYN_4.Unchecked
    If prog_ctrl Then Exit Sub
    Chk_Count()
  End Sub

  ''' <summary>
  ''' Rebuilds lst_Teachers and the shared Teacherlst_All from the selected schools and grades.
  ''' Example: schools "3, 7" and grade list "5" give "School_No IN(3, 7) And (Grade IN(5) OR
  ''' Grade_too IN(5)) Order By Last_Name, First_Name"; with no school selected the range 1 to 998
  ''' is used instead.
  ''' </summary>
  Public Sub Build_TeacherList()
    Dim indx As Integer
    Dim list As String
    Dim sNum As String
    Dim Teach_Key As Integer
    Dim Rcds As Integer
    Dim tmp_TeacherLst As Teachers
    Dim New_Teacher As Teacher

    If (uiTrace) Then Logit.LogMulti("AdminCP.Build_TeacherList: Starting")
    list = Get_SchoolList()
    ' Grades are taken as grade numbers (asGrade True), matching the teachers' Grade and Grade_too
    ' columns, not Yr_Started_K.
    sNum = Get_GradeList(True)
    tmp_TeacherLst = New Teachers
    lst_Teachers.Items.Clear()
    Teacherlst_All.Clear()
    If list.Length > 0 Then
      list = "School_No IN(" & list & ")"
    Else
      list = "School_No Between 1 and 998"
    End If
    If sNum.Length > 0 Then
      ' The school part is always present at this point, so " And " is always added before the
      ' grade condition.
      If list.Length > 0 Then list &= " And "
      list &= "(Grade IN(" & sNum & ") OR Grade_too IN(" & sNum & "))"
    End If
    list &= " Order By Last_Name, First_Name"
    Rcds = tmp_TeacherLst.Load_col(list, False)
    ' A blank row with tag -1 and an empty Teacher go in first, so lst_Teachers and Teacherlst_All
    ' stay aligned index for index.
    Add_lst_Item(lst_Teachers, "", -1)
    Teacherlst_All.Add(New Teacher)
    For indx = 0 To Rcds - 1
      New_Teacher = tmp_TeacherLst(indx)
      ' Each row reads as the full name followed by the school number in brackets, for example
      ' "name(3)", and its tag is the Teacher_Key.
      sNum = "(" & New_Teacher.School_No.ToString & ")"
      list = New_Teacher.FullName & sNum
      Teach_Key = New_Teacher.Teacher_Key
      Add_lst_Item(lst_Teachers, list, Teach_Key)
      New_Teacher = Nothing
      Teacherlst_All.Add(tmp_TeacherLst.Get_Teacher_Rec(Teach_Key))
    Next
    If (uiTrace) Then Logit.LogMulti("AdminCP.Build_TeacherList: # items loaded = " & Teacherlst_All.Count.ToString)
  End Sub

  ''' <summary>
  ''' Recomputes the matching-student count without loading rows. Example: label "[2,000]" gives a
  ''' limit of 2000; a count of 2000 keeps the normal colour, 2001 switches to brush_Error, which
  ''' RetrieveButton and OK2Proceed then read.
  ''' </summary>
  Public Sub Chk_Count()
    If StartUp_Shutdown Then Exit Sub
    If (uiTrace) Then Logit.LogMulti("AdminCP.Chk_Count: Entering")
    Dim stCnt As Integer = Get_Studs(True)
    lbl_NumSelected.Content = "Selected: " & stCnt.ToString("###,##0")
    Dim tst As String = lbl_NumAllowed.Content.ToString.Replace("[", "").Replace("]", "").Replace(",", "")
    Dim MaxStuds As Integer = ParseInt(tst)
    If (stCnt > MaxStuds) Then
      lbl_NumSelected.Foreground = brush_Error
    Else
      lbl_NumSelected.Foreground = lbl_NumRetrieved.Foreground
    End If
    If (uiTrace) Then Logit.LogMulti("AdminCP.Chk_Count: # students found: " & stCnt.ToString)
  End Sub

  ''' <summary>
  ''' Each reset raises the matching SelectionChanged or Unchecked handler, so one clear can rebuild
  ''' the teacher list and recount several times; lst_Students keeps its rows and only loses its
  ''' selection.
  ''' </summary>
  Private Sub ClearButton()
    lst_Students.SelectedIndex = -1
    lst_Grades.SelectedIndex = -1
    lst_Schools.SelectedIndex = -1
    lst_Teachers.SelectedIndex = -1
    Me.txt_Student_ID.Text = ""
    Me.txt_Name.Text = ""
    Me.txt_RptDate_0.Text = ""
    Me.txt_RptDate_1.Text = ""
    Me.txt_RptDate_2.Text = ""
    Me.txt_RptDate_3.Text = ""
    chk_Female.IsChecked = False
    chk_Male.IsChecked = False
    chk_CustomYN_1.IsChecked = False
    chk_CustomYN_2.IsChecked = False
    chk_CustomYN_3.IsChecked = False
    chk_CustomYN_4.IsChecked = False
    cbo_CustomList_0.SelectedIndex = -1
    cbo_CustomList_1.SelectedIndex = -1
    cbo_CustomList_2.SelectedIndex = -1
    cbo_CustomList_3.SelectedIndex = -1
  End Sub

  ''' <summary>
  ''' With asGrade True each selected grade name becomes its Convert_Grade number; with False that
  ''' number is turned into a start-of-kindergarten year for the Students.Yr_Started_K column. Blank
  ''' rows are skipped and the result is "" when nothing is selected.
  ''' </summary>
  Public Function Get_GradeList(ByVal asGrade As Boolean) As String
    Dim ThisItem As ListBoxItem
    Dim list As String = ""
    Dim gName As String
    Dim GrdAbsYear As Integer
    Dim Grd_indx As Integer
    If Me.lst_Grades.SelectedItems.Count = 0 Then Return ""
    For Grd_indx = 0 To lst_Grades.Items.Count - 1
      ThisItem = CType(lst_Grades.Items(Grd_indx), ListBoxItem)
      If ThisItem.IsSelected Then
        gName = ThisItem.Content.ToString.Trim
        If gName.Length > 0 Then
          GrdAbsYear = Convert_Grade(gName)
          If asGrade = False Then GrdAbsYear = Get_Yr_Started_K(CShort(GrdAbsYear))
          If (list.Length > 0) Then list &= ", "
          list &= GrdAbsYear.ToString
        End If
      End If
    Next Grd_indx
    Return list
  End Function

  ''' <summary>
  ''' Each selected row contributes its first word, joined with ", ", for School_No IN clauses;
  ''' blank rows are skipped.
  ''' </summary>
  Public Function Get_SchoolList() As String
    Dim item1 As ListBoxItem
    Dim list As String = ""
    Dim Data As String
    If lst_Schools.SelectedItems.Count = 0 Then Return ""
    For schl_indx = 0 To lst_Schools.Items.Count - 1
      item1 = CType(lst_Schools.Items(schl_indx), ListBoxItem)
      If item1.IsSelected Then
        Data = First_Word(item1.Content.ToString.Trim)
        If (Data.Length > 0) Then
          If (list.Length > 0) Then list &= ", "
          list &= Data
        End If
      End If
    Next schl_indx
    Return list
  End Function

  ''' <summary>
  ''' Joins every active filter with " AND ", with AddingNow marking that a condition already
  ''' exists. Example: one grade plus only Female checked gives "Yr_Started_K IN (...) AND Gender =
  ''' 'F'". just_count True runs only Count(*); False loads the rows into studlst_All.
  ''' </summary>
  Private Function Get_Studs(ByVal just_count As Boolean) As Integer
    Dim thisItem As ListBoxItem
    Dim list As String
    Dim wkTxt As String
    Dim tmpAns As Object
    Dim Cnt As Integer = 0
    Dim AddingNow As Boolean
    Dim StudRec As SqlClient.SqlDataReader = Nothing
    Dim FormIndx As Integer
    If (StartUp_Shutdown) Then Return 0
    If (uiTrace) Then Logit.LogMulti("AdminCP.Get_Studs: Entering")
    Me.Cursor = Input.Cursors.Wait
    Try
      Dim tmp As Integer
      If just_count = False Then 'Close any open SIs
        ' Before a full load, every open StudentInfo window is sent "Update" and closed; walking
        ' backward keeps the index valid as closed windows leave the collection. Errors are logged
        ' per window so the rest still close.
        For FormIndx = My.Application.Windows.Count - 1 To 0 Step -1
          Try
            If My.Application.Windows(FormIndx).Name = "StudentInfo" Then
              Dim win As StudentInfo
              win = DirectCast(My.Application.Windows(FormIndx), StudentInfo)
              win.Remote_Cmd = "Update"
              win.Close()
            End If
          Catch ex As Exception
            If (uiTrace) Then Logit.LogMulti("Projstuf.ShutDown: Error updating/closing SI forms - " & ex.Message)
          End Try
        Next
      End If

      list = ""
      AddingNow = False
      If lst_Grades.SelectedItems.Count > 0 Then 'Get grades selected
        wkTxt = Get_GradeList(False)
        If (wkTxt.Length > 0) Then
          If (AddingNow) Then
            list &= " AND "
          Else
            AddingNow = True
          End If
          list &= "Yr_Started_K IN (" & wkTxt & ")"
        End If
      End If

      If lst_Teachers.SelectedItems.Count > 0 Then 'Get teachers selected
        wkTxt = ""
        For tmp = 0 To lst_Teachers.Items.Count - 1
          thisItem = CType(lst_Teachers.Items(tmp), ListBoxItem)
          If thisItem.IsSelected Then
            ' The blank first teacher row carries tag -1, so selecting it adds -1 to this list.
            Dim Teach_Key As String = thisItem.Tag.ToString.Trim
            If (Teach_Key.Length > 0) Then
              If (wkTxt.Length > 0) Then wkTxt &= ", "
              wkTxt &= Teach_Key
            End If
          End If
        Next tmp
        If (wkTxt.Length > 0) Then
          If (AddingNow) Then
            list &= " AND "
          Else
            AddingNow = True
          End If
          list &= "Teacher_Key IN (" & wkTxt & ")"
        End If
      End If

      If lst_Schools.SelectedItems.Count > 0 Then 'Get schools
        wkTxt = Get_SchoolList()
        If (wkTxt.Length > 0) Then
          If (AddingNow) Then
            list &= " AND "
          Else
            AddingNow = True
          End If
          list &= "School_No IN (" & wkTxt & ")"
        End If
      End If

      '''date of birth range
      wkTxt = txt_RptDate_0.Text
      tmpAns = txt_RptDate_1.Text
      ' Both birth dates give a Between; only one gives an open-ended >= or <= bound.
      ' GenDB.Prep_Fld turns each parsed date into the literal placed in the SQL.
      If wkTxt.Length > 0 AndAlso tmpAns.Length > 0 Then 'Birth date range
        If (AddingNow) Then
          list &= " AND "
        Else
          AddingNow = True
        End If
        wkTxt = GenDB.Prep_Fld(CDate(wkTxt))
        tmpAns = GenDB.Prep_Fld(CDate(tmpAns))
        list &= "Date_of_Birth Between " & wkTxt & " AND " & tmpAns
      ElseIf wkTxt.Length > 0 Then
        If (AddingNow) Then
          list &= " AND "
        Else
          AddingNow = True
        End If
        wkTxt = GenDB.Prep_Fld(CDate(wkTxt))
        list &= "Date_of_Birth >= " & wkTxt
      ElseIf tmpAns.Length > 0 Then
        If (AddingNow) Then
          list &= " AND "
        Else
          AddingNow = True
        End If
        tmpAns = GenDB.Prep_Fld(CDate(tmpAns))
        list &= "Date_of_Birth <= " & tmpAns
      End If

      '''clinic visit date range
      wkTxt = txt_RptDate_2.Text
      tmpAns = txt_RptDate_3.Text
      ' Visit dates filter through a subquery of distinct Student_Key values from Visit_Log, so a
      ' student with several visits in the range is still counted once.
      If wkTxt.Length > 0 AndAlso tmpAns.Length > 0 Then 'Clinic Visit date range
        If (AddingNow) Then
          list &= " AND "
        Else
          AddingNow = True
        End If
        wkTxt = GenDB.Prep_Fld(CDate(wkTxt))
        tmpAns = GenDB.Prep_Fld(CDate(tmpAns))
        wkTxt = "Visit_Date Between " & wkTxt & " AND " & tmpAns
        wkTxt = "Select Distinct Student_Key From Visit_Log (Nolock) Where " & wkTxt
        list &= "Student_Key IN (" & wkTxt & ")"
      ElseIf wkTxt.Length > 0 Then
        If (AddingNow) Then
          list &= " AND "
        Else
          AddingNow = True
        End If
        wkTxt = GenDB.Prep_Fld(CDate(wkTxt))
        wkTxt = "Visit_Date >= " & wkTxt
        wkTxt = "Select Distinct Student_Key from Visit_Log (Nolock) Where " & wkTxt
        list &= "Student_Key IN (" & wkTxt & ")"
      ElseIf tmpAns.Length > 0 Then
        If (AddingNow) Then
          list &= " AND "
        Else
          AddingNow = True
        End If
        tmpAns = GenDB.Prep_Fld(CDate(tmpAns))
        wkTxt = "Visit_Date <= " & tmpAns
        wkTxt = "Select Distinct Student_Key from Visit_Log (Nolock) Where " & wkTxt
        list &= "Student_Key IN (" & wkTxt & ")"
      End If

      ''' Handle Gender
      tmpAns = chk_Female.IsChecked = chk_Male.IsChecked
      If CBool(tmpAns) = False Then
        tmpAns = chk_Female.IsChecked
        If CBool(tmpAns) Then wkTxt = "F" Else wkTxt = "M"
        If (AddingNow) Then
          list &= " AND "
        Else
          AddingNow = True
        End If
        list &= "Gender = '" & wkTxt & "'"
      End If

      ' A checked custom box requires a non-zero flag; an unchecked box adds no condition, it does
      ' not require zero.
      tmpAns = chk_CustomYN_1.IsChecked
      If tmpAns Then
        If AddingNow Then
          list &= " AND "
        Else
          AddingNow = True
        End If
        list &= "CustomYN_1 <> 0"
      End If
      tmpAns = chk_CustomYN_2.IsChecked
      If tmpAns Then
        If AddingNow Then
          list &= " AND "
        Else
          AddingNow = True
        End If
        list &= "CustomYN_2 <> 0"
      End If
      tmpAns = chk_CustomYN_3.IsChecked
      If tmpAns Then
        If AddingNow Then
          list &= " AND "
        Else
          AddingNow = True
        End If
        list &= "CustomYN_3 <> 0"
      End If
      tmpAns = chk_CustomYN_4.IsChecked
      If tmpAns Then
        If AddingNow Then
          list &= " AND "
        Else
          AddingNow = True
        End If
        list &= "CustomYN_4 <> 0"
      End If

      ''' Handle Student ID
      wkTxt = txt_Student_ID.Text
      If wkTxt.Length > 0 Then
        If AddingNow Then
          list &= " AND "
        Else
          AddingNow = True
        End If
        ' Student ID must match exactly; single quotes are doubled inside the literal.
        list &= "Student_ID = '" & wkTxt.Replace("'", "''") & "'"
      End If

      'Handle Student Name
      wkTxt = txt_Name.Text
      If wkTxt.Length > 0 Then
        If AddingNow Then
          list &= " AND "
        Else
          AddingNow = True
        End If
        ' NameFilter supplies the clause for the current database type.
        list &= NameFilter(NA_Globals.DBType, wkTxt)
      End If

      ' Custom lists match by prefix of the chosen text's length; for example "Medi" gives
      ' "Left(Insurance_Type, 4) = 'Medi'". Each branch of the Select Case emits the same
      ' expression.
      wkTxt = Get_cbo_SelectedText(cbo_CustomList_0).Trim
      If wkTxt.Length > 0 Then
        If AddingNow Then
          list &= " AND "
        Else
          AddingNow = True
        End If
        Select Case NA_Globals.DBType
          Case eDBType.AccDB
            list &= "Left(Insurance_Type, " & wkTxt.Length.ToString & ") = '" & wkTxt.Replace("'", "''") & "'"
          Case eDBType.SQLsr
            list &= "Left(Insurance_Type, " & wkTxt.Length.ToString & ") = '" & wkTxt.Replace("'", "''") & "'"
          Case eDBType.SQLsr_Ex
            list &= "Left(Insurance_Type, " & wkTxt.Length.ToString & ") = '" & wkTxt.Replace("'", "''") & "'"
          Case Else
            list &= "Left(Insurance_Type, " & wkTxt.Length.ToString & ") = '" & wkTxt.Replace("'", "''") & "'"
        End Select
      End If

      wkTxt = Get_cbo_SelectedText(cbo_CustomList_1).Trim
      If wkTxt.Length > 0 Then
        If AddingNow Then
          list &= " AND "
        Else
          AddingNow = True
        End If
        Select Case NA_Globals.DBType
          Case eDBType.AccDB
            list &= "Left(Custom, " & wkTxt.Length.ToString & ") = '" & wkTxt.Replace("'", "''") & "'"
          Case eDBType.SQLsr
            list &= "Left(Custom, " & wkTxt.Length.ToString & ") = '" & wkTxt.Replace("'", "''") & "'"
          Case eDBType.SQLsr_Ex
            list &= "Left(Custom, " & wkTxt.Length.ToString & ") = '" & wkTxt.Replace("'", "''") & "'"
          Case Else
            list &= "Left(Custom, " & wkTxt.Length.ToString & ") = '" & wkTxt.Replace("'", "''") & "'"
        End Select
      End If

      wkTxt = Get_cbo_SelectedText(cbo_CustomList_2).Trim
      If wkTxt.Length > 0 Then
        If AddingNow Then
          list &= " AND "
        Else
          AddingNow = True
        End If
        Select Case NA_Globals.DBType
          Case eDBType.AccDB
            list &= "Left(Custom2, " & wkTxt.Length.ToString & ") = '" & wkTxt.Replace("'", "''") & "'"
          Case eDBType.SQLsr
            list &= "Left(Custom2, " & wkTxt.Length.ToString & ") = '" & wkTxt.Replace("'", "''") & "'"
          Case eDBType.SQLsr_Ex
            list &= "Left(Custom2, " & wkTxt.Length.ToString & ") = '" & wkTxt.Replace("'", "''") & "'"
          Case Else
            list &= "Left(Custom2, " & wkTxt.Length.ToString & ") = '" & wkTxt.Replace("'", "''") & "'"
        End Select
      End If

      wkTxt = Get_cbo_SelectedText(cbo_CustomList_3).Trim
      If wkTxt.Length > 0 Then
        If AddingNow Then
          list &= " AND "
        Else
          AddingNow = True
        End If
        Select Case NA_Globals.DBType
          Case eDBType.AccDB
            list &= "Left(Custom4, " & wkTxt.Length.ToString & ") = '" & wkTxt.Replace("'", "''") & "'"
          Case eDBType.SQLsr
            list &= "Left(Custom4, " & wkTxt.Length.ToString & ") = '" & wkTxt.Replace("'", "''") & "'"
          Case eDBType.SQLsr_Ex
            list &= "Left(Custom4, " & wkTxt.Length.ToString & ") = '" & wkTxt.Replace("'", "''") & "'"
          Case Else
            list &= "Left(Custom4, " & wkTxt.Length.ToString & ") = '" & wkTxt.Replace("'", "''") & "'"
        End Select
      End If

      ' With no filters at all, the count covers every row in Students; no returned row or an
      ' unreadable row leaves the count at 0.
      If just_count Then
        If list.Length > 0 Then list = "Where " & list
        wkTxt = "Select Count(*) as Cnt From Students (Nolock) " & list
        StudRec = DB_Access.Run_SQL_Select(NA_Globals.DBType, wkTxt)
        If StudRec.HasRows Then
          If StudRec.Read Then
            Cnt = GenDB.CatchNullI(StudRec, 0)
          Else
            Cnt = 0
          End If
        Else
          Cnt = 0
        End If
      Else 'Do full retrieval - not just a count
        ' A full load with no filters is refused with a message and returns 0 through Exit Try;
        ' the StudentInfo windows above have already been closed by then.
        If list.Trim.Length = 0 Then 'error condition; just clear student list
          Cnt = 0
          wkTxt = "Please make some selection in order to retrieve students."
          ShowMsg(wkTxt, "Some Selection Required")
          Exit Try
        Else
          list &= " Order By Last_Name, First_Name, Middle_Initial"
          ' The shared list is emptied, reloaded in name order, then passed to addBlankStudItem;
          ' the return value from Load_col is the count reported to the caller.
          studlst_All.Clear()
          Cnt = studlst_All.Load_col(list)
          addBlankStudItem(studlst_All)
        End If
      End If

      If uiTrace Then Logit.LogMulti("AdminCP.Get_Studs: Exiting")

    Catch ex As Exception
      ' On any error the count becomes 0 and HandleError decides whether the exception is
      ' rethrown.
      Cnt = 0
      rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log, 235312, _
                                    "Error attempting to retrieve student data.", ex, _
                                    "No remedy is available.", "AdminCP.Get_Studs")
      If (rethrow) Then Throw
    Finally
      ' The reader is closed (it is Nothing after a full load) and the cursor restored on every
      ' path.
      DB_Access.CloseDataReader(StudRec)
      Me.Cursor = Cursors.Arrow
    End Try
    Return Cnt
  End Function

  ''' <summary>
  ''' Allows moving on only when the selected-count label has the normal brush and studlst_All holds
  ''' students from a retrieval; a brush_Error label means the current filters are over the limit.
  ''' </summary>
  Private Function OK2Proceed() As Boolean
    If IsNothing(lbl_NumSelected.Foreground) Then
      ShowMsg("You must select some students (by pressing" & CRLF & _
              "the 'Retrieve' button) before you can go" & CRLF & _
              "on to that part of the program.", "No Students Selected")
      Return False
    End If
    If lbl_NumSelected.Foreground.ToString = lbl_NumRetrieved.Foreground.ToString Then
      If studlst_All.Count = 0 Then
        ShowMsg("You must select some students (by pressing" & CRLF & _
                "the 'Retrieve' button) before you can go" & CRLF & _
                "on to that part of the program.", "No Students Selected")
        Return False
      Else
        Return True
      End If
    Else
      ShowMsg("You must reduce the number of students selected" & CRLF & _
              "before you can go on to other parts of the program.", "Too many Students")
      Return False
    End If
  End Function

  Private Sub RemoveUnusedSchools()
    ' Walks backward so RemoveAt does not shift rows not yet checked.
    For i = lst_Schools.Items.Count - 1 To 0 Step -1
      If lst_Schools.Items(i).ToString.Contains(" - .") Then
        lst_Schools.Items.RemoveAt(i)
      End If
    Next
  End Sub

  ''' <summary>
  ''' Returns -1 when refused because the label shows brush_Error or has no brush, otherwise the
  ''' number loaded (0 or more); the Student ID handler opens StudentInfo only for a result above 0.
  ''' </summary>
  Private Function RetrieveButton() As Integer
    Dim StudsFound = 0
    Dim StudRec As StudItem
    If IsNothing(lbl_NumSelected.Foreground) _
          OrElse lbl_NumSelected.Foreground.ToString = brush_Error.ToString Then
      ShowMsg("The number of students retrieved" & CRLF & _
              "would exceed the maximum allowed." & CRLF & CRLF & _
              "Please narrow your selection more.", "Too many Students")
      StudsFound = -1
    Else
      StudsFound = Get_Studs(False)
      If StudsFound < 0 Then StudsFound = 0
      lbl_NumRetrieved.Content = "Retrieved: " & StudsFound.ToString("###,##0")
      Add_lst_Item(lst_Students, "", -1)
      lst_Students.Items.Clear()
      ' The list box is rebuilt from studlst_All, skipping blank names; each row's Tag is the
      ' Student_Key that lst_Students_MouseDoubleClick passes on.
      For Each StudRec In studlst_All
        If StudRec.Student_Name.Trim.Length > 0 Then
          Add_lst_Item(lst_Students, StudRec.Student_Name, StudRec.Student_Key)
        End If
      Next
    End If
    Return StudsFound
  End Function

  Private Sub StudentsButton(Optional openWith As String = "")
    Dim NewStudInfo As StudentInfo
    If OK2Proceed() = False Then Exit Sub
    ' Pass_Data is "0" only while the StudentInfo window is created and shown, then reset to "".
    Pass_Data = "0"
    NewStudInfo = New StudentInfo
    NewStudInfo.Show()
    ' A student key, when given, is sent after Show as "Slct" plus the key.
    If openWith.Trim.Length > 0 Then NewStudInfo.Remote_Cmd = "Slct" & openWith
    Pass_Data = ""
  End Sub

  Private Sub vb_Info_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles vb_Info.MouseLeftButtonUp
    Dim About As New About_NA
    About.ShowDialog()
  End Sub

  Private Sub vb_Info_MouseRightButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles vb_Info.MouseRightButtonUp
    ' Reloads user data for the main connection, local school and nurse initials, then refreshes
    ' the globals.
    SetUserData(NA_Globals.ConnectionStringMain, Lcl_School.School_No, NA_Globals.NursesInitials, True)
    ProjStuf.SetGlobals()
  End Sub
End Class
