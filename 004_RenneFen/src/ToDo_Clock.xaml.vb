' Shows a clock face, drawn by moving an hour circle and a rotating minute pointer over an image,
' next to tabbed lists of medication, visit, screening and to-do entries that need attention.
' Other windows push entries in and out through the default Remote_Cmd property. Load_ToDos reads
' To_Do rows into the TDs cache, and Load_Types filters that cache into the visible to-do list and
' into referral follow-ups on the visit list. A five-second DispatcherTimer redraws the clock when
' the minute or hour changes and calls Notify once per minute to raise alarms for due to-dos.
' Option Compare Text makes every = and Select Case string test here case-insensitive, while
' String.Contains and StartsWith stay case-sensitive.
Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Input
Imports System.Windows.Threading
Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.CntrlHelpers
Imports RenneFen.ProjStuf
Imports DorvaLor
Imports DorvaLor.Share_Rpts

Public Class ToDo_Clock

#Region "Form-level Declarations"

    ''' <summary>
    ''' The last seen window position and size. The location and size handlers keep them current,
    ''' Closing saves them, and cmd_Show_Click uses lastHt and lastWid when leaving clock-only mode.
    ''' </summary>
    Private lastTop As Integer
    Private lastLeft As Integer
    Private lastHt As Integer
    Private lastWid As Integer
    ''' <summary>
    ''' Size captured when the window loads. cmd_Show_Click never restores the window smaller than
    ''' this, and it overwrites orig_Wid when it switches to clock-only mode.
    ''' </summary>
    Private orig_Ht As Integer
    Private orig_Wid As Integer
    ''' <summary>
    ''' True while the constructor and the Loaded handler run. lv_GotFocus raises it temporarily and
    ''' then puts back the value it found.
    ''' </summary>
    Private prog_ctrl As Boolean
    ''' <summary>
    ''' True when at least one of the medication, visit and screening lists holds an entry. Start,
    ''' Rem, RemLMed and RemScrn recount it, and Add sets it to True whatever the entry type.
    ''' </summary>
    Private have_MVSs As Boolean
    ''' <summary>
    ''' Set once in Loaded from the global ShowClock parameter. SetTime and the timer redraw the
    ''' clock only when it is True.
    ''' </summary>
    Private shoClock As Boolean
    ''' <summary>
    ''' True only when the To_Do table was found in the database at load. Otherwise the To-Do tab is
    ''' removed.
    ''' </summary>
    Private to_do_Available As Boolean
    ''' <summary>
    ''' Tracks what TDs holds: -1 means nothing or a forced reload, 0 means the recent set, and 1
    ''' means every row. Load_ToDos skips the query when the cached set already matches the chosen
    ''' period.
    ''' </summary>
    Private TD_haveAll As Integer
    ''' <summary>
    ''' Cache of To_Do records. Load_ToDos fills it, and Load_Types, Notify and hasVisitRec read it
    ''' without querying again.
    ''' </summary>
    Private TDs As To_Dos
    Private WithEvents tmr_Clock As DispatcherTimer
    Private disp_SL_Meds As dispSimpleList
    Private disp_SL_Visits As dispSimpleList
    Private disp_SL_Screenings As dispSimpleList
    Private disp_To_Dos As dispVisits
    ''' <summary>
    ''' Field the to-do list was last sorted on. lv_Sort records it so that Load_Types can reapply
    ''' the same order after each rebuild.
    ''' </summary>
    Private last_TD_sort As String

#End Region

    Public Sub New()
        InitializeComponent()
        prog_ctrl = True
        lastTop = 0
        lastLeft = 0
        lastHt = 0
        lastWid = 0
        orig_Ht = 0
        orig_Wid = 0
        SetWindow("ToDo_Clock", Me)
        have_MVSs = False
        shoClock = False
        to_do_Available = False
        TD_haveAll = -1
        TDs = New To_Dos
        tmr_Clock = New DispatcherTimer
        disp_SL_Meds = New dispSimpleList
        disp_SL_Visits = New dispSimpleList
        disp_SL_Screenings = New dispSimpleList
        disp_To_Dos = New dispVisits
        ' Each list view is bound to its backing collection here. InitData later rebinds the same
        ' collection objects and never creates new ones.
        lv_Meds.ItemsSource = disp_SL_Meds
        lv_Visits.ItemsSource = disp_SL_Visits
        lv_Screenings.ItemsSource = disp_SL_Screenings
        lv_To_Dos.ItemsSource = disp_To_Dos
        last_TD_sort = "Description"
    End Sub

#Region "Code-Driven Event Handlers and Processes/Functions"

    ''' <summary>
    ''' This property is used to send commands programatically to this window.  
    ''' Syntax for those commands are:
    '''     "Start"  (no parms) = Initialize the clock
    '''     "Add"    (parm = "<A/M/S/V><key>|"  + A = Log entered; M = Med record, key = student key.
    '''                                               S = Screening record, key = student key.
    '''                                               V = Visit record, key = student key.
    '''              parm = "<A/M/S/V><key>|<text>|<AddlInfo>" A = Log item; M = Med record, key = student key,
    '''                                               text = description
    '''                                               S = Screening record, key = student key,
    '''                                               text = description
    '''                                               V = Visit record, key = student key,
    '''                                               text = description
    '''                                               AddlInfo = school no., inits, and seq_no (separated by spaces)
    '''     "Rem"    (parm = A<key>|AddlInfo  + Remove matching Med/Screening/Visit clock entries.
    '''     "RemScrn" (parm = <key>|)  = Remove Screening record.
    '''     "RemLMed" (parm = <key>|)  = Remove Low Med record.
    ''' </summary>
    ''' <param name="cmd"></param>
    ''' <remarks></remarks>
    Default Property Remote_Cmd(cmd As String) As String
        Get
            ' The two-element array is replaced by the Split result, so act_cmd holds as many
            ' fields as the command text has.
            Dim act_cmd(2) As String
            Dim fnd_ky As Integer
            Dim is_fnd As String
            Dim itmkey As String
            Dim TabCode As String

            ' In the getter the whole query arrives as the index argument, for example
            ' "IsDisp|V1234|abc". Text without a '|' gives back an empty string.
            act_cmd = cmd.Split("|"c)
            If act_cmd.Length < 2 Then
                Remote_Cmd = ""     ' parse failed
                Exit Property
            End If
            ' Only "IsDisp" is answered. It returns "Y" or "N", and any other verb returns an
            ' empty string.
            Select Case act_cmd(0)
                Case "IsDisp"
                    ' For "IsDisp|V1234|abc", TabCode is "V", fnd_ky is 1234 and itmkey is "abc".
                    ' The full "V1234" is passed on as AddlInfo. The leading "0" keeps the number
                    ' text non-empty when nothing follows the letter.
                    TabCode = (act_cmd(1) & " ").Substring(0, 1)
                    fnd_ky = ParseInt("0" & (act_cmd(1) & "  ").Substring(1).Trim, 0)
                    itmkey = If(act_cmd.Length > 2, act_cmd(2).Trim, "")
                    If isDisplayed(TabCode, fnd_ky, itmkey, act_cmd(1)) Then
                        is_fnd = "Y"
                    Else
                        is_fnd = "N"
                    End If
                    SafeNativeMethods.Do_Events()
                Case Else
                    is_fnd = ""
            End Select
            Remote_Cmd = is_fnd
        End Get
        Set(value As String)
            Dim itm_key As Integer
            Dim parms As String()
            Dim loc_chk As Integer

            ' loc_chk records how far the command got, so the error message can show the step that
            ' failed.
            Try
                loc_chk = 0
                ' The setter's value holds the fields, for example "M1234|tag|text". The command
                ' verb comes from the property index.
                parms = value.Split("|"c)
                loc_chk = 1
                ' The key is the digits after the type letter, so "M1234" gives 1234 and a bare
                ' "M" gives 0.
                itm_key = ParseInt("0" & (parms(0) & " ").Substring(1))
                ' Verbs match without regard to case because of Option Compare Text.
                Select Case cmd
                    Case "Start"
                        loc_chk = 4
                        ' Start draws the current time, recounts the lists and makes the window
                        ' visible. Its Exit Property skips the shared tail at the end of the
                        ' setter.
                        If shoClock Then _
                           SetTime(Date.Now.Hour, Date.Now.Minute)
                        have_MVSs = disp_SL_Meds.Count > 0 OrElse disp_SL_Visits.Count > 0 _
                                                                   OrElse disp_SL_Screenings.Count > 0
                        If Visibility <> Visibility.Visible Then
                            Visibility = Visibility.Visible
                        End If
                        loc_chk = 5
                        Exit Property
                    Case "Refresh"
                        ' InitData empties all three simple lists, including entries added earlier
                        ' through Add. TD_haveAll is not reset, so Load_ToDos may reuse the cached
                        ' TDs while Load_Types rebuilds the lists from them.
                        InitData()
                        Load_ToDos()
                        Load_Types()
                        Exit Property
                    Case "ToDo_Refresh"
                        ' Resetting TD_haveAll to -1 forces Load_ToDos to query again. The
                        ' medication, visit and screening entries are left in place.
                        TD_haveAll = -1
                        Load_ToDos()
                        Load_Types()
                        Exit Property
                    Case "Add"
                        Dim AddTest As Boolean
                        Dim dsi As dispSimpleItem
                        Dim dispTyp As String
                        AddTest = False
                        ' A '*' anywhere in the second field marks the entry as a test item. The
                        ' marker is stripped before the tag is built, and the flag ends up in
                        ' IsEnabled.
                        If parms.Length > 1 Then
                            If parms(1).Contains("*") Then
                                AddTest = True
                                parms(1) = parms(1).Replace("*", "")
                            End If
                        End If
                        loc_chk = 6
                        dsi = New dispSimpleItem
                        dsi.Key = itm_key
                        ' The tag is the type letter followed by the second field, for example
                        ' "V17". A value with fewer than three fields fails on parms(2) and is
                        ' handled by the Catch block.
                        dsi.Tag = (parms(0) & " ").Substring(0, 1) & parms(1)
                        dsi.Text = parms(2).Trim
                        dsi.IsEnabled = AddTest

                        ' A duplicate ends the command early. The clock is not redrawn and the
                        ' window is not made visible, because Exit Property skips the shared tail.
                        If isDisplayed((parms(0) & " ").Substring(0, 1), itm_key, dsi.Text, parms(1)) Then
                            Exit Property
                        End If

                        loc_chk = 7
                        ' Only M, S and V entries are stored. A and E entries are dropped, but
                        ' have_MVSs is still set to True below.
                        dispTyp = dsi.Tag.Substring(0, 1)
                        Select Case dispTyp
                            Case "M" : disp_SL_Meds.Add(dsi)
                                lv_Meds.Items.Refresh()
                            Case "S" : disp_SL_Screenings.Add(dsi)
                                lv_Screenings.Items.Refresh()
                            Case "V" : disp_SL_Visits.Add(dsi)
                                lv_Visits.Items.Refresh()
                            Case "A" 'nothing to do ...
                            Case "E" ' Something is screwed up ...
                        End Select
                        loc_chk = 8
                        have_MVSs = True
                        loc_chk = 9
                        SafeNativeMethods.Do_Events()
                    Case "Rem"
                        loc_chk = 10
                        ' Each branch removes only the first entry with a matching key. Exit For
                        ' must follow RemoveAt at once, because the loop's upper bound was fixed
                        ' before any item was removed.
                        Select Case (parms(0) & " ").Substring(0, 1)
                            Case "M"
                                loc_chk = 11
                                For ptr = 0 To disp_SL_Meds.Count - 1
                                    If disp_SL_Meds(ptr).Key = itm_key Then
                                        loc_chk = 12
                                        disp_SL_Meds.RemoveAt(ptr)
                                        lv_Meds.Items.Refresh()
                                        Exit For
                                    End If
                                Next
                            Case "S"
                                loc_chk = 13
                                For ptr = 0 To disp_SL_Screenings.Count - 1
                                    If disp_SL_Screenings(ptr).Key = itm_key Then
                                        loc_chk = 14
                                        disp_SL_Screenings.RemoveAt(ptr)
                                        lv_Screenings.Items.Refresh()
                                        Exit For
                                    End If
                                Next
                            Case "V"
                                loc_chk = 15
                                For ptr = 0 To disp_SL_Visits.Count - 1
                                    If disp_SL_Visits(ptr).Key = itm_key Then
                                        ' A visit is removed when the second field is "0", which
                                        ' acts as a wildcard, or equals the whole tag text after
                                        ' the letter. For example, "V1234|17" removes the entry
                                        ' with key 1234 and tag "V17".
                                        If parms(1) = "0" OrElse (disp_SL_Visits(ptr).Tag & "  ").Substring(1).Trim = parms(1) Then
                                            loc_chk = 16
                                            disp_SL_Visits.RemoveAt(ptr)
                                            lv_Visits.Items.Refresh()
                                            Exit For
                                        End If
                                    End If
                                Next
                            ' A and E need no removal, but the counts below are still recomputed.
                            Case "A", "E"
                                loc_chk = 17
                                ' nothing to do ...
                        End Select
                        have_MVSs = disp_SL_Meds.Count > 0 _
                                           OrElse disp_SL_Visits.Count > 0 _
                                           OrElse disp_SL_Screenings.Count > 0
                        loc_chk = 18
                    Case "RemLMed"
                        loc_chk = 19
                        ' Only the first medication entry with this key whose text contains "Low
                        ' Meds:" is removed. The match is case-sensitive because it uses
                        ' String.Contains.
                        For ptr = 0 To disp_SL_Meds.Count - 1
                            If disp_SL_Meds(ptr).Key = itm_key AndAlso
                                    disp_SL_Meds(ptr).Text.Contains("Low Meds:") Then
                                loc_chk = 20
                                disp_SL_Meds.RemoveAt(ptr)
                                lv_Meds.Items.Refresh()
                                Exit For
                            End If
                        Next
                        have_MVSs = disp_SL_Meds.Count > 0 _
                                           OrElse disp_SL_Visits.Count > 0 _
                                           OrElse disp_SL_Screenings.Count > 0
                        loc_chk = 21
                    Case "RemScrn"
                        loc_chk = 22
                        ' A screening entry is removed only when its text names a referral or a
                        ' screening "from" a source. Other screenings for the same student stay in
                        ' the list.
                        For ptr = 0 To disp_SL_Screenings.Count - 1
                            If disp_SL_Screenings(ptr).Key = itm_key Then
                                If disp_SL_Screenings(ptr).Text.Contains("referral from") OrElse
                                    disp_SL_Screenings(ptr).Text.Contains("screening from") Then
                                    loc_chk = 23
                                    disp_SL_Screenings.RemoveAt(ptr)
                                    lv_Screenings.Items.Refresh()
                                    Exit For
                                End If
                            End If
                        Next
                        have_MVSs = disp_SL_Meds.Count > 0 _
                                           OrElse disp_SL_Visits.Count > 0 _
                                           OrElse disp_SL_Screenings.Count > 0
                        loc_chk = 24
                    Case Else
                        loc_chk = 25
                        ' Do Nothing ...
                End Select
                loc_chk = 26
                ' Every command that reaches this point redraws the clock and forces the window
                ' visible. That includes unknown verbs.
                If shoClock Then _
                   SetTime(Date.Now.Hour, Date.Now.Minute)
                loc_chk = 27
                Visibility = Visibility.Visible
                loc_chk = 28
            Catch ex As Exception
                ' The error and the last loc_chk step reached go to the shared handler. Its answer
                ' decides whether the exception is thrown again to the caller.
                If uiTrace Then _
                   Logit.LogMulti("nncloc.Remote_Cmd: Error - " & ex.Message)
                rethrow = errhdlr.HandleError(CType(12, Error_Handler.ErrActions),
                                              235527, "Error updating Nic/Noc clock (locn = " &
                                              loc_chk.ToString & "): " & ex.Message,
                                              ex, "", "nncloc:Remote_Cmd(Set)")
                If rethrow Then
                    Throw
                End If
            End Try
        End Set
    End Property

    Private Sub ToDo_Clock_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' The timer is stopped first so that no tick runs while the window closes. Then the
        ' current tab name and the last geometry are saved for the next load.
        tmr_Clock.Stop()
        My.Settings.ToDo_Clock_LastTab = CType(tab_ToDo.SelectedItem, TabItem).Name
        SetWindowValues("ToDo_Clock", lastHt, lastWid,
                         lastTop, lastLeft)
    End Sub

    Private Sub ToDo_Clock_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        Me.Show()
        DisplayInfo.Text = ""
        ' An empty ShowClock parameter counts as "Y". The clock is shown when the first character
        ' is Y or T in either case.
        Dim strt As String = clsListParams.Value("Global", "ShowClock").Trim
        If strt.Length = 0 Then : strt = "Y" : End If
        shoClock = "YT".Contains(strt(0).ToString.ToUpper)
        If shoClock Then
            SetTime(Date.Now.Hour, Date.Now.Minute)
        Else
            ' Without the clock, the clock panel is collapsed and the title drops any mention of
            ' the clock.
            dp_Clock.Visibility = Visibility.Collapsed
            Me.Title = "Nurse's Aide: To-Do"
        End If
        ' The size is captured after the clock choice and before any clock-only shrink, so it
        ' reflects the full layout.
        orig_Ht = CInt(Me.Height)
        orig_Wid = CInt(Me.Width)
        ' When clock-only mode was saved last time, the Show button toggle is replayed so the
        ' window reopens in the compact layout.
        If shoClock AndAlso My.Settings.ToDo_Clock_ClockOnly Then
            orig_Wid = CInt(img_Smiley.ActualWidth) + 200
            cmd_Show_Click(Me, New RoutedEventArgs)
        End If
        ' The query returns the object id only when dbo.To_Do exists as a user table. An empty
        ' result hides the To-Do tab.
        strt = "Select id from dbo.sysobjects"
        strt &= " Where id = object_id(N'dbo.To_Do')"
        strt &= " and OBJECTPROPERTY(id, N'IsUserTable') = 1"
        strt = DB_Access.ScalarResult(NA_Globals.DBType, strt)
        to_do_Available = (strt.Length > 0)
        If Not to_do_Available Then
            tab_ToDo.Items.Remove(tab_ToDo_ToDo)
        End If
        InitData()
        ' The type filter puts "(All)" at index 0 and each To_Do_Types entry at its position plus
        ' one.
        Call Add_cbo_Item(cbo_Type, "(All)", 0)
        For ptr As Integer = 0 To To_Do_Types.Count - 1
            Call Add_cbo_Item(cbo_Type, To_Do_Types(ptr), ptr + 1)
        Next
        ' Setting SelectedIndex raises the combo boxes' SelectionChanged handlers. That is how the
        ' first load of to-dos and types happens.
        cbo_Period.SelectedIndex = 0
        cbo_Type.SelectedIndex = 0

        ' Each tab is collapsed when the user has no access to the matching area, so the tab
        ' restore below skips hidden tabs.
        If UserAccess.GetAccess("tCV") = NA3_Util.UserAccess_Type.NONE Then
            tab_ToDo_Visits.Visibility = Visibility.Collapsed
        End If
        If UserAccess.GetAccess("tSI_Medications") = NA3_Util.UserAccess_Type.NONE Then
            tab_ToDo_Meds.Visibility = Visibility.Collapsed
        End If
        If UserAccess.GetAccess("tSI_Screenings") = NA3_Util.UserAccess_Type.NONE Then
            tab_ToDo_Screenings.Visibility = Visibility.Collapsed
        End If
        ' The tab saved at the last close is reselected only if it is still visible. An unknown
        ' saved name falls back to the medication tab.
        Select Case My.Settings.ToDo_Clock_LastTab
            Case "tab_ToDo_Meds"
                If tab_ToDo_Meds.Visibility = Visibility.Visible Then
                    tab_ToDo.SelectedItem = tab_ToDo_Meds
                End If
            Case "tab_ToDo_Visits"
                If tab_ToDo_Visits.Visibility = Visibility.Visible Then
                    tab_ToDo.SelectedItem = tab_ToDo_Visits
                End If
            Case "tab_ToDo_Screenings"
                If tab_ToDo_Screenings.Visibility = Visibility.Visible Then
                    tab_ToDo.SelectedItem = tab_ToDo_Screenings
                End If
            Case "tab_ToDo_ToDo"
                If tab_ToDo_ToDo.Visibility = Visibility.Visible Then
                    tab_ToDo.SelectedItem = tab_ToDo_ToDo
                End If
            Case Else
                If tab_ToDo_Meds.Visibility = Visibility.Visible Then
                    tab_ToDo.SelectedItem = tab_ToDo_Meds
                End If
        End Select

        AddHandler tmr_Clock.Tick, AddressOf tmr_Clock_Tick
        ' A five-second interval keeps the minute change at most five seconds late. Setting
        ' IsEnabled starts the timer.
        tmr_Clock.Interval = New TimeSpan(0, 0, 5)
        tmr_Clock.IsEnabled = True
        ' Loading is done, so user-driven processing can begin.
        prog_ctrl = False
    End Sub

    Private Sub Form_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        ' Mod 10000 keeps the value small enough for an Integer, so an off-screen position such as
        ' -32000 becomes -2000.
        lastTop = CInt(Me.Top Mod 10000)
        lastLeft = CInt(Me.Left Mod 10000)
    End Sub

    Private Sub Form_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles Me.SizeChanged
        lastHt = CInt(Me.ActualHeight Mod 10000)
        lastWid = CInt(Me.ActualWidth Mod 10000)
    End Sub

    Private Sub Form_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
        Try
            ' Only Ctrl with no other modifier counts, so Ctrl+Enter beeps and is swallowed while
            ' Ctrl+Shift+Enter passes through.
            If e.KeyboardDevice.Modifiers = ModifierKeys.Control Then
                If e.Key = Key.Enter Then
                    SoundBeep()
                    e.Handled = True
                End If
            End If
        Catch ex As Exception
            Put2LogFile("ToDo_Clock_PreviewKeyDown: Error - " & ex.Message)
        End Try
    End Sub

    Private Sub tmr_Clock_Tick(sender As Object, e As EventArgs) Handles tmr_Clock.Tick
        ' These static values persist across ticks. Starting at -1 makes the first tick draw both
        ' hands and run Notify.
        Static last_hr As Integer = -1
        Static last_Min As Integer = -1
        Dim hourVal As Integer
        Dim minutesVal As Integer

        minutesVal = Date.Now().Minute
        If shoClock Then
            ' The hour is reduced to 0 through 11, and SetTime turns 0 into 12. Passing -1 for the
            ' other hand skips that part of the drawing.
            hourVal = Date.Now.Hour Mod 12
            If last_Min <> minutesVal Then
                SetTime(-1, minutesVal)
            End If
            If last_hr <> hourVal Then
                SetTime(hourVal, -1)
                last_hr = hourVal
            End If
        End If
        ' Notify runs once per new minute even when the clock is hidden, so alarms still fire
        ' without the clock.
        If last_Min <> minutesVal Then
            Notify()
            last_Min = minutesVal
        End If
    End Sub

    Private Sub cmd_Close_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Close.Click
        Me.Close()
    End Sub

    Private Sub cmd_NewToDo_Click(sender As Object, e As RoutedEventArgs) Handles cmd_NewToDo.Click
        Dim Wnd As New ToDo_Edit
        Wnd.Show()
    End Sub

    Private Sub cmd_Print_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Print.Click
        ' The static flag blocks a second print while one is being built. The outer Finally clears
        ' it even when the error is thrown again.
        Static in_Print As Boolean
        If in_Print Then : Exit Sub : End If
        in_Print = True
        Try
            Dim f As String
            Dim newPCRpt As GenericReport
            Dim tbl_Hdr As String
            Dim this_tab As String
            Dim Med_List As dispSimpleList
            Dim SL_S As dispSimpleList
            Dim TD_List As dispVisits
            Try
                ' The report body is built as RTF: a font table header, then the current tab's
                ' heading, then each entry as " \par\par n) text", numbered from 1.
                f = "{\rtf1\ansi\ansicpg1252\deff0\deflang1033\deflangfe1033" &
                    "{\fonttbl{\f0\fmodern\fprq1\fcharset0 Arial;}{\f1\fswiss\fprq2\fcharset0 Arial;}}" & CRLF
                f &= "{\*\generator Msftedit 5.41.21.2508;}\viewkind4\uc1" & "\pard\nowidctlpar\f0\fs24\par" & CRLF

                this_tab = CType(tab_ToDo.SelectedItem, TabItem).Name
                Select Case this_tab
                    Case "tab_ToDo_Meds"
                        tbl_Hdr = "***** Medication records that need Attention *****"
                        f &= tbl_Hdr
                        Med_List = disp_SL_Meds
                        For X As Integer = 0 To Med_List.Count - 1
                            f &= " \par\par " & (X + 1).ToString & ") " & Med_List(X).Text
                        Next
                    Case "tab_ToDo_Visits"
                        tbl_Hdr = "***** Visit records that need Attention *****"
                        f &= tbl_Hdr
                        SL_S = disp_SL_Visits
                        For X As Integer = 0 To SL_S.Count - 1
                            f &= " \par\par " & (X + 1).ToString & ") " & SL_S(X).Text
                        Next
                    Case "tab_ToDo_Screenings"
                        tbl_Hdr = "***** Screening records that need Attention *****"
                        f &= tbl_Hdr
                        SL_S = disp_SL_Screenings
                        For X As Integer = 0 To SL_S.Count - 1
                            f &= " \par\par " & (X + 1).ToString & ") " & SL_S(X).Text
                        Next
                    Case "tab_ToDo_ToDo"
                        tbl_Hdr = "***** To-Do Items *****"
                        f &= tbl_Hdr
                        TD_List = disp_To_Dos
                        For X As Integer = 0 To TD_List.Count - 1
                            ' To-do lines show the due or start date, the time and the
                            ' description, in the list's current sort order.
                            f &= " \par\par " & (X + 1).ToString & ") " &
                                 TD_List(X).Visit_Date & "  " & TD_List(X).Time_In &
                                 "  " & TD_List(X).Description
                        Next
                End Select
                ' The text-only report template receives the title and RTF body. It is registered
                ' among the open reports and then submitted by its key name.
                newPCRpt = clsRptList.Get_RptByName("JustText")
                newPCRpt.Title = "To-Do Clock Reminders"
                newPCRpt.BodyText = f
                Open_IRpts.Add(newPCRpt)
                clsRptList.Submit(newPCRpt.KeyName)
            Catch ex As Exception
                rethrow = errhdlr.HandleError(CType(6, Error_Handler.ErrActions), 235313,
                                              "Error printing to-do list from To-Do clock.",
                                              ex, "", "ToDo_Clock:cmd_Print_Click")
                If rethrow Then : Throw : End If
            End Try
        Finally
            in_Print = False
        End Try
    End Sub

    Private Sub cmd_Refresh_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Refresh.Click
        ' A full refresh clears every list and forces a new to-do query. Entries added earlier
        ' through Remote_Cmd Add are lost, and only referral follow-ups come back from the to-do
        ' records.
        InitData()
        TD_haveAll = -1
        Load_ToDos()
        Load_Types()
    End Sub

    Private Sub cmd_Show_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Show.Click
        ' The button caption records the current mode. Clock-only mode saves the full width, hides
        ' the panes, removes the spacer height and narrows the window to the image plus 20.
        If cmd_Show.Content.ToString = "Clock _Only" Then
            My.Settings.ToDo_Clock_ClockOnly = True
            cmd_Show.Content = "_Show Tasks"
            dp_RightPane.Visibility = Visibility.Collapsed
            tab_ToDo.Visibility = Visibility.Collapsed
            orig_Wid = CInt(Me.ActualWidth)
            Me.Height = Me.Height - grd_SpaceHolder.ActualHeight
            Me.Width = img_Smiley.ActualWidth + 20
        Else
            My.Settings.ToDo_Clock_ClockOnly = False
            cmd_Show.Content = "Clock _Only"
            ' When leaving clock-only mode, each dimension uses the larger of the last seen size
            ' and the original. For example, an original height of 400 and a last height of 300
            ' gives 400.
            If lastHt > orig_Ht Then
                Me.Height = lastHt
            Else
                Me.Height = orig_Ht
            End If
            If lastWid > orig_Wid Then
                Me.Width = lastWid
            Else
                Me.Width = orig_Wid
            End If
            dp_RightPane.Visibility = Visibility.Visible
            tab_ToDo.Visibility = Visibility.Visible
        End If
    End Sub

    Private Sub cbo_PreviewTextInput(sender As Object, e As TextCompositionEventArgs) Handles cbo_Period.PreviewTextInput _
        , cbo_Type.PreviewTextInput
        chk_cbo_Input(sender, e)
    End Sub

    Private Sub cbo_Period_GotFocus(sender As Object, e As RoutedEventArgs) Handles cbo_Period.GotFocus
        DisplayInfo.Text = "Select the timeframe that you want to view."
    End Sub

    Private Sub cbo_Period_SelectionChanged(sender As Object, e As Controls.SelectionChangedEventArgs) Handles cbo_Period.SelectionChanged
        ' Marking the event handled stops the routed SelectionChanged from bubbling to handlers
        ' higher up. A period change may query again, so both loads run.
        e.Handled = True
        Load_ToDos()
        Load_Types()
    End Sub

    Private Sub cbo_Type_GotFocus(sender As Object, e As RoutedEventArgs) Handles cbo_Type.GotFocus
        DisplayInfo.Text = "Select the specific type of To-Dos you want to view (or All)."
    End Sub

    Private Sub cbo_Type_SelectionChanged(sender As Object, e As Controls.SelectionChangedEventArgs) Handles cbo_Type.SelectionChanged
        ' A type change only refilters the cached TDs, so Load_ToDos is not called.
        e.Handled = True
        Load_Types()
    End Sub

    ''' <summary>
    ''' The click is routed by the type of the element that was hit. A column header sorts the list,
    ''' and a check box acts only when it has just been checked, so unchecking does nothing.
    ''' </summary>
    Private Sub Listview_Click(sender As Object, e As RoutedEventArgs)
        Dim srcType As String

        If e.OriginalSource Is Nothing Then
            e.Handled = True
            Return
        End If
        srcType = e.OriginalSource.GetType.ToString
        If srcType.EndsWith("GridViewColumnHeader") Then
            ListViewSort(sender, e)
        ElseIf srcType.EndsWith("CheckBox") Then
            Dim itm_cb As CheckBox = TryCast(e.OriginalSource, CheckBox)
            If itm_cb Is Nothing OrElse itm_cb.DataContext Is Nothing Then
                e.Handled = True : Exit Sub
            End If
            If Not itm_cb.IsChecked.GetValueOrDefault Then
                e.Handled = True : Exit Sub
            End If
            Dim lvw As ListView = TryCast(sender, ListView)
            If lvw Is Nothing Then
                e.Handled = True : Exit Sub
            End If
            Select Case lvw.Name
                Case "lv_Meds"
                    Dim itm_Key As Integer = disp_SL_Meds.Get_Index(itm_cb.DataContext.ToString)
                    If itm_Key > -1 Then
                        Dim itm As dispSimpleItem = disp_SL_Meds(itm_Key)
                        If itm.IsChecked Then : ItemChecked(itm) : End If
                    End If
                Case "lv_Visits"
                    Dim itm_Key As Integer = disp_SL_Visits.Get_Index(itm_cb.DataContext.ToString)
                    If itm_Key > -1 Then
                        Dim itm As dispSimpleItem = disp_SL_Visits(itm_Key)
                        If itm.IsChecked Then
                            If itm.Text.Contains(": Referral follow-up") Then
                                ' A referral tag looks like "V12 101 ABC 3", which Load_Types
                                ' builds. Splitting it on spaces gives school 101, initials "ABC"
                                ' and sequence 3, which open the matching to-do.
                                Dim tmp() = itm.Tag.ToString.Split(" "c)
                                ShowToDo(CShort(tmp(1)), tmp(2), CShort(tmp(3)))
                            Else
                                ItemChecked(itm)
                            End If
                        End If
                    End If
                Case "lv_Screenings"
                    Dim itm_Key As Integer = disp_SL_Screenings.Get_Index(itm_cb.DataContext.ToString)
                    If itm_Key > -1 Then
                        Dim itm As dispSimpleItem = disp_SL_Screenings(itm_Key)
                        If itm.IsChecked Then : ItemChecked(itm) : End If
                    End If
                Case "lv_To_Dos"
                    ' For to-dos, the first checked row is opened, whichever check box raised the
                    ' click.
                    Dim indx As Integer = disp_To_Dos.FirstCheckedIndex
                    If indx > -1 Then
                        ViewToDo(disp_To_Dos(indx))
                    End If
            End Select
        End If
        e.Handled = True
    End Sub

    Private Sub ListViewSort(sender As Object, e As RoutedEventArgs)
        Dim sortBy_hdr As GridViewColumnHeader
        Dim fldName As String
        Dim the_LB As Binding
        Dim the_LV As ListView = TryCast(sender, ListView)

        If e Is Nothing Then : Exit Sub : End If
        sortBy_hdr = TryCast(e.OriginalSource, GridViewColumnHeader)
        If sortBy_hdr Is Nothing OrElse the_LV Is Nothing Then : Exit Sub : End If
        ' Sorting needs a column bound through DisplayMemberBinding. Templated columns have none,
        ' so the user only hears a beep.
        the_LB = TryCast(sortBy_hdr.Column.DisplayMemberBinding, Binding)
        If the_LB Is Nothing Then : SoundBeep() : Exit Sub : End If
        fldName = the_LB.Path.Path
        lv_Sort(the_LV, fldName)
        the_LB.Path.Path = fldName
    End Sub

    ''' <summary>
    ''' Each list view is sorted through its own collection, and the view is then refreshed. For
    ''' to-dos the field is remembered, so Load_Types can rebuild the list in the same order.
    ''' </summary>
    Private Sub lv_Sort(ByRef lv As ListView, ByRef colName As String)
        Select Case lv.Name
            Case "lv_Meds"
                disp_SL_Meds.SortByField(colName, False)
            Case "lv_Screenings"
                disp_SL_Screenings.SortByField(colName, False)
            Case "lv_Visits"
                disp_SL_Visits.SortByField(colName, False)
            Case "lv_To_Dos"
                disp_To_Dos.SortByField(colName, False)
                last_TD_sort = colName
            Case Else
                SoundBeep()
        End Select
        lv.Items.Refresh()
    End Sub

    Private Sub ListViewSort_Click(sender As Object, e As RoutedEventArgs)
        ListViewSort(sender, e)
    End Sub

    Private Sub lv_GotFocus(eventSender As Object, eventArgs As EventArgs) Handles lv_Meds.GotFocus, lv_Screenings.GotFocus,
            lv_Visits.GotFocus
        Dim lv_name As String
        Dim hold_ui As Boolean
        lv_name = CType(eventSender, ListView).Name

        ' prog_ctrl is raised while the first row is selected and then restored. The empty Catch
        ' block keeps a focus event from ever raising an error.
        hold_ui = prog_ctrl
        Try
            prog_ctrl = True
            Select Case lv_name
                Case "lv_Meds"
                    DisplayInfo.Text = "Check off desired student with soon to expire or low meds."
                    If lv_Meds.Items.Count > 0 Then
                        lv_Meds.SelectedIndex = 0
                    End If
                Case "lv_Screenings"
                    DisplayInfo.Text = "Check off desired student with recent open/referred screenings."
                    If lv_Screenings.Items.Count > 0 Then
                        lv_Screenings.SelectedIndex = 0
                    End If
                Case "lv_Visits"
                    DisplayInfo.Text = "Check off desired student to review visit that needs attention."
                    If lv_Visits.Items.Count > 0 Then
                        lv_Visits.SelectedIndex = 0
                    End If
            End Select
        Catch ex As Exception
        Finally
            prog_ctrl = hold_ui
        End Try
    End Sub

    Private Sub lv_MouseUp(sender As Object, e As MouseButtonEventArgs) Handles lv_Meds.MouseUp, lv_Screenings.MouseUp,
            lv_Visits.MouseUp, lv_To_Dos.MouseUp
        Dim lv As ListView
        Dim pt As Point
        Dim test_obj As Object

        e.Handled = True
        lv = CType(sender, ListView)
        ' The item under the pointer is cast to the row type of the list, and its check is
        ' toggled. Only a change to checked opens anything.
        pt = e.GetPosition(CType(lv, IInputElement))
        test_obj = GetElementFromPoint(lv, pt)
        If test_obj Is Nothing Then : Exit Sub : End If
        If lv.Name = "lv_To_Dos" Then
            Dim Item_ As dispVisit
            Item_ = CType(test_obj, dispVisit)
            Item_.IsChecked = Not Item_.IsChecked
            If Item_.IsChecked Then
                ViewToDo(Item_)
            End If
        Else
            Dim Item_ As dispSimpleItem
            Item_ = CType(test_obj, dispSimpleItem)
            Item_.IsChecked = Not Item_.IsChecked
            If Item_.IsChecked Then
                ' A visit whose text marks a referral follow-up opens its to-do, using fields
                ' parsed from the tag. Every other entry goes to ItemChecked.
                If Item_.Tag.ToString.StartsWith("V") AndAlso Item_.Text.Contains(": Referral follow-up") Then
                    Dim tmp() = Item_.Tag.ToString.Split(" "c)
                    ShowToDo(CShort(tmp(1)), tmp(2), CShort(tmp(3)))
                Else
                    ItemChecked(Item_)
                End If

            End If
        End If
    End Sub

    Private Sub lv_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles lv_Meds.PreviewKeyDown, lv_Screenings.PreviewKeyDown,
            lv_Visits.PreviewKeyDown, lv_To_Dos.PreviewKeyDown
        ' Space checks the selected row and opens it the same way a click does. Every other key
        ' goes to the shared navigation handling.
        If e.Key = Key.Space Then
            Dim lvw As ListView

            e.Handled = True
            lvw = CType(sender, ListView)
            If lvw.SelectedIndex <> -1 Then
                If lvw.Name = "lv_To_Dos" Then
                    Dim dv As dispVisit
                    dv = CType(lvw.SelectedItem, dispVisit)
                    dv.IsChecked = True
                    ViewToDo(dv)
                Else
                    Dim lvd As dispSimpleItem = CType(lvw.SelectedItem, dispSimpleItem)
                    lvd.IsChecked = True
                    If lvd.Tag.ToString.StartsWith("V") AndAlso lvd.Text.Contains(": Referral follow-up") Then
                        Dim tmp() = lvd.Tag.ToString.Split(" "c)
                        ShowToDo(CShort(tmp(1)), tmp(2), CShort(tmp(3)))
                    Else
                        ItemChecked(lvd)
                    End If
                End If
            End If
        Else
            lv_Process_NavigationKeys(sender, e)
        End If
    End Sub

    Private Sub lv_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles lv_Meds.SizeChanged, lv_Screenings.SizeChanged,
    lv_Visits.SizeChanged
        lv_Resize(sender, e)
    End Sub

    Private Sub tab_ToDo_SelectionChanged(sender As Object, e As Controls.SelectionChangedEventArgs) Handles tab_ToDo.SelectionChanged
        Dim this_tab As String

        If tab_ToDo.SelectedItem Is Nothing Then
            DisplayInfo.Text = ""
            Exit Sub
        End If
        ' The hint text comes from the tab control's current tab, not from the event source. A
        ' selection change bubbling up from a child just reapplies the same hint.
        this_tab = CType(tab_ToDo.SelectedItem, TabItem).Name
        Select Case this_tab
            Case "tab_ToDo_Meds"
                DisplayInfo.Text = "Check off desired student with soon to expire or low meds."
            Case "tab_ToDo_Screenings"
                DisplayInfo.Text = "Check off desired student with recent open/referred screenings."
            Case "tab_ToDo_Visits"
                DisplayInfo.Text = "Check off desired student to review visit that needs attention."
            Case "tab_ToDo_ToDo"
                DisplayInfo.Text = "Put a check in the box to review or edit the To-Do item."
        End Select
    End Sub

    ''' <summary>
    ''' The result is the start date when there is no recurrence or when the start is today or
    ''' later. Otherwise a numeric rule such as "3 Day(s)" or a list of weekdays moves the date to
    ''' the next occurrence on or after today.
    ''' </summary>
    Private Function CalcTD_NextDue_Date(ByVal startDat As Date, ByVal recurs As String) As Date
        Dim NxtDay As Date = startDat
        Dim td_date As Date = Date.Today

        recurs = recurs.Trim
        If recurs.Length = 0 OrElse startDat >= td_date Then
            Return NxtDay
        End If

        Dim TestNo As String
        Dim datDiff As Integer
        Dim delta As Integer
        Dim theUnits As String
        Dim Nos As Integer

        ' The leading number is the interval. A zero or negative interval leaves the start date
        ' unchanged.
        TestNo = GetLeadingNos(recurs)
        If TestNo.Length > 0 Then
            Nos = ParseInt(TestNo, 0)
            If Nos <= 0 Then
                Return NxtDay
            End If

            theUnits = (recurs & " ").Substring(TestNo.Length).Trim.ToUpper
            Select Case theUnits
                Case "DAY(S)"
                    ' For days, a start 10 days ago with an interval of 3 gives a remainder of 1,
                    ' so the result is today plus 2. That equals start plus 12, which is a whole
                    ' number of intervals.
                    datDiff = CInt(Math.Abs(startDat.Subtract(td_date).TotalDays))
                    If (datDiff Mod Nos) = 0 Then
                        NxtDay = td_date
                    Else
                        NxtDay = td_date.AddDays(CDbl(Nos - (datDiff Mod Nos)))
                    End If
                Case "MONTH(S)"
                    ' Months elapsed are counted from year and month, plus one when today's day of
                    ' the month is past the start day. The count is then rounded up to a multiple
                    ' of the interval. For a start on Jan 15, today Mar 20 and every 2 months, the
                    ' count is 3, rounded to 4, giving May 15.
                    datDiff = CInt((td_date.Year Mod 100) * 12 + td_date.Month - ((startDat.Year Mod 100) * 12 + startDat.Month))
                    If td_date.Day > startDat.Day Then
                        datDiff += 1
                    End If
                    If (datDiff Mod Nos) <> 0 Then
                        datDiff += (Nos - datDiff Mod Nos)
                    End If
                    NxtDay = startDat.AddMonths(datDiff)
                Case Else       '= "WEEK(S)"
                    ' This takes the weeks elapsed rounded up, rounds up to a multiple of n, and
                    ' counts from the start. With a start 10 days ago and every 2 weeks:
                    ' (10 + 6) \ 7 = 2, so the result is start + 14 days.
                    datDiff = CInt(Math.Abs(startDat.Subtract(td_date).TotalDays))
                    datDiff = CInt((datDiff + 6) \ 7)
                    If (datDiff Mod Nos) <> 0 Then
                        datDiff += (Nos - datDiff Mod Nos)
                    End If
                    NxtDay = startDat.AddDays(CDbl(datDiff * 7))
            End Select
        Else
            ' Without a leading number, Chk_DOW receives recurs and the empty TestNo. A non-empty
            ' TestNo afterwards is searched for the day tokens M, T-, W-, Th-, F-, S- and Su-.
            Chk_DOW(recurs, TestNo)
            If TestNo.Length > 0 Then
                delta = 0
                ' The trailing "-" lets the last token match its dash form. The dashes keep "T-"
                ' from matching "Th-" and "S-" from matching "Su-", and these matches are
                ' case-sensitive.
                TestNo &= "-"
                ' DayOfWeek names are the fixed enum names. Each branch leaves delta at 0 when
                ' today is listed, and otherwise counts forward from tomorrow to the first listed
                ' day. On a Wednesday with "M-F-", Friday is found first, so delta is 2.
                Select Case td_date.DayOfWeek.ToString
                    Case "Monday"
                        If Not TestNo.Contains("M") Then
                            If TestNo.Contains("T-") Then
                                delta += 1
                            ElseIf TestNo.Contains("W-") Then
                                delta += 2
                            ElseIf TestNo.Contains("Th-") Then
                                delta += 3
                            ElseIf TestNo.Contains("F-") Then
                                delta += 4
                            ElseIf TestNo.Contains("S-") Then
                                delta += 5
                            ElseIf TestNo.Contains("Su-") Then
                                delta += 6
                            End If
                        End If
                    Case "Tuesday"
                        If Not TestNo.Contains("T-") Then
                            If TestNo.Contains("W-") Then
                                delta += 1
                            ElseIf TestNo.Contains("Th-") Then
                                delta += 2
                            ElseIf TestNo.Contains("F-") Then
                                delta += 3
                            ElseIf TestNo.Contains("S-") Then
                                delta += 4
                            ElseIf TestNo.Contains("Su-") Then
                                delta += 5
                            ElseIf TestNo.Contains("M") Then
                                delta += 6
                            End If
                        End If
                    Case "Wednesday"
                        If Not TestNo.Contains("W-") Then
                            If TestNo.Contains("Th-") Then
                                delta += 1
                            ElseIf TestNo.Contains("F-") Then
                                delta += 2
                            ElseIf TestNo.Contains("S-") Then
                                delta += 3
                            ElseIf TestNo.Contains("Su-") Then
                                delta += 4
                            ElseIf TestNo.Contains("M") Then
                                delta += 5
                            ElseIf TestNo.Contains("T-") Then
                                delta += 6
                            End If
                        End If
                    Case "Thursday"
                        If Not TestNo.Contains("Th-") Then
                            If TestNo.Contains("F-") Then
                                delta += 1
                            ElseIf TestNo.Contains("S-") Then
                                delta += 2
                            ElseIf TestNo.Contains("Su-") Then
                                delta += 3
                            ElseIf TestNo.Contains("M") Then
                                delta += 4
                            ElseIf TestNo.Contains("T-") Then
                                delta += 5
                            ElseIf TestNo.Contains("W-") Then
                                delta += 6
                            End If
                        End If
                    Case "Friday"
                        If Not TestNo.Contains("F-") Then
                            If TestNo.Contains("S-") Then
                                delta += 1
                            ElseIf TestNo.Contains("Su-") Then
                                delta += 2
                            ElseIf TestNo.Contains("M") Then
                                delta += 3
                            ElseIf TestNo.Contains("T-") Then
                                delta += 4
                            ElseIf TestNo.Contains("W-") Then
                                delta += 5
                            ElseIf TestNo.Contains("Th-") Then
                                delta += 6
                            End If
                        End If
                    Case "Saturday"
                        If Not TestNo.Contains("S-") Then
                            If TestNo.Contains("Su-") Then
                                delta += 1
                            ElseIf TestNo.Contains("M") Then
                                delta += 2
                            ElseIf TestNo.Contains("T-") Then
                                delta += 3
                            ElseIf TestNo.Contains("W-") Then
                                delta += 4
                            ElseIf TestNo.Contains("Th-") Then
                                delta += 5
                            ElseIf TestNo.Contains("F-") Then
                                delta += 6
                            End If
                        End If
                    Case "Sunday"
                        If Not TestNo.Contains("Su-") Then
                            If TestNo.Contains("M") Then
                                delta += 1
                            ElseIf TestNo.Contains("T-") Then
                                delta += 2
                            ElseIf TestNo.Contains("W-") Then
                                delta += 3
                            ElseIf TestNo.Contains("Th-") Then
                                delta += 4
                            ElseIf TestNo.Contains("F-") Then
                                delta += 5
                            ElseIf TestNo.Contains("S-") Then
                                delta += 6
                            End If
                        End If
                End Select
                ' Weekday rules count from today and ignore the start date.
                NxtDay = td_date.AddDays(delta)
            End If
        End If
        Return NxtDay
    End Function

    ''' <summary>
    ''' This function will check for a visit/log record associated with this to-do.
    ''' </summary>
    ''' <param name="td">The to-do record in question.</param>
    ''' <returns>False - td refers to a student visit whose visit/log record no longer exists.
    ''' True - otherwise.</returns>
    Private Function hasVisitRec(ByVal td As To_Do) As Boolean
        Dim vl_mgr As New Visit_Logs
        Dim vl_seq As Short

        With td
            ' Only actions starting with "Visit:" are checked. Every other to-do, and any visit
            ' number below 1 or unparseable, counts as valid.
            If Not .Action.StartsWith("Visit:") Then : Return True : End If

            ' The text after the six characters of "Visit:" is the visit sequence, so "Visit:12"
            ' looks up log 12 for the to-do's student. A result of 0 means no log was found.
            vl_seq = CShort(ParseInt((.Action & " ").Substring(6), -1))
            If vl_seq < 1 Then : Return True : End If

            vl_mgr.Clear()
            If vl_mgr.Get_Log(.Student_Key, vl_seq) = 0 Then
                Return False
            End If
        End With
        Return True     ' otherwise its ok ...

    End Function

    Private Sub img_Smiley_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles img_Smiley.SizeChanged
        ' Every clock position is scaled from the image height, so a resize redraws both hands.
        If Not shoClock Then : Exit Sub : End If
        SetTime(Date.Now.Hour, Date.Now.Minute)
    End Sub

#End Region

#Region "Primary Functions/Subs"

    ''' <summary>
    ''' This function will initialize the to-do clock.
    ''' </summary>
    ''' <remarks>This function will NOT set the time value.</remarks>
    Private Sub InitData()
        ' The collections are emptied in place. Then each view is detached and reattached so that
        ' it rebuilds from the emptied lists.
        disp_SL_Meds.Clear()
        disp_SL_Visits.Clear()
        disp_SL_Screenings.Clear()
        disp_To_Dos.Clear()
        Call Set_Alarms(0)
        lv_Meds.ItemsSource = Nothing
        lv_Meds.ItemsSource = disp_SL_Meds
        lv_Visits.ItemsSource = Nothing
        lv_Visits.ItemsSource = disp_SL_Visits
        lv_Screenings.ItemsSource = Nothing
        lv_Screenings.ItemsSource = disp_SL_Screenings
        lv_To_Dos.ItemsSource = Nothing
        lv_To_Dos.ItemsSource = disp_To_Dos
    End Sub

    ''' <summary>
    ''' A match needs the same key. The tag text after the type letter is then compared with tg for
    ''' medications, with AddlInfo for screenings, and for visits only its first word with AddlInfo.
    ''' A value of "0" matches any tag. For a visit tag "V12 101 ABC 3", the compared word is "12".
    ''' </summary>
    Public Function isDisplayed(ByVal typ As String, ByVal ky As Integer, ByVal tg As String, ByVal AddlInfo As String) As Boolean
        Dim ptr As Integer

        Select Case typ
            Case "M"
                For ptr = 0 To disp_SL_Meds.Count - 1
                    If disp_SL_Meds(ptr).Key = ky Then
                        If (disp_SL_Meds(ptr).Tag & "  ").Substring(1).Trim = tg OrElse tg = "0" Then
                            Return True
                        End If
                    End If
                Next
            Case "S"
                For ptr = 0 To disp_SL_Screenings.Count - 1
                    If disp_SL_Screenings(ptr).Key = ky Then
                        If (disp_SL_Screenings(ptr).Tag & "  ").Substring(1).Trim = AddlInfo OrElse AddlInfo = "0" Then
                            Return True
                        End If
                    End If
                Next
            Case "V"
                Dim Tmp As String
                For ptr = 0 To disp_SL_Visits.Count - 1
                    If disp_SL_Visits(ptr).Key = ky Then
                        Tmp = (disp_SL_Visits(ptr).Tag & "  ").Substring(1) & " "
                        Tmp = Tmp.Substring(0, Tmp.IndexOf(" "))
                        If Tmp = AddlInfo OrElse AddlInfo = "0" Then
                            Return True
                        End If
                    End If
                Next
            ' Types other than M, S and V are never reported as shown.
            Case Else
                Return False
        End Select

        Return False
    End Function

    Private Sub ItemChecked(ByRef itm As dispSimpleItem)
        Dim TagStr As String
        Dim sKeyStr As String
        Dim entry_ceiling As Integer
        Dim entry_ptr As Integer
        Dim studIdx As Integer


        If Not itm.IsChecked Then
            Return
        End If
        ' The item is unchecked before acting, so the user must check it again to repeat the
        ' action.
        itm.IsChecked = False

        TagStr = itm.Tag
        sKeyStr = TagStr
        Select Case (TagStr & " ").Substring(0, 1)
            Case "A"
                ' An A tag sent through Rem removes nothing and only recounts have_MVSs.
                Remote_Cmd("Rem") = sKeyStr
            Case "V"
                sKeyStr = (sKeyStr & "  ").Substring(1).Trim
                If sKeyStr.Length = 0 Then
                    sKeyStr = "0"
                End If
                ' The lookup key is "studentkey|visitseq", with "0" when the tag has no sequence.
                ' It is compared with the Remote_Cmd value of each open VisitDtl window.
                sKeyStr = itm.Key.ToString & "|" & sKeyStr
                entry_ceiling = My.Application.Windows.Count - 1
                For entry_ptr = 0 To entry_ceiling
                    If My.Application.Windows(entry_ptr).GetType.Name = "VisitDtl" Then
                        If sKeyStr = CType(My.Application.Windows(entry_ptr), VisitDtl).Remote_Cmd Then
                            Exit For
                        End If
                    End If
                Next
                ' A For loop that runs to the end leaves its counter at ceiling plus one, which
                ' equals Count. A smaller value therefore means a matching window was found.
                If entry_ptr < My.Application.Windows.Count Then
                    Form2Front(My.Application.Windows(entry_ptr))
                Else
                    ' The detail view opens only for a student found in studlst_All. After
                    ' opening, the entry is removed from the list unless its text marks it
                    ' "On-Going". For example, key 1234 and tag "V12" send "V1234|12" to Rem.
                    studIdx = studlst_All.Find_Index(itm.Key)
                    If studIdx >= 0 Then
                        Call Send2Detail(itm.Key, CShort("0" & (itm.Tag & " ").Substring(1).Trim))
                        If Not itm.Text.Contains("On-Going") Then
                            Remote_Cmd("Rem") = "V" & sKeyStr
                        End If
                    End If
                End If
            Case "M", "S"
                sKeyStr = itm.Key.ToString
                TagStr = itm.Text
                ' The first keyword found in the text chooses a four-letter code plus the key, so
                ' "Hearing" with key 1234 gives "Hear 1234". A text naming both Vision and Other
                ' gets "Visi", and text with no known keyword gets "Slct".
                If TagStr.Contains("Vision") Then
                    TagStr = "Visi " & sKeyStr
                ElseIf TagStr.Contains("Hearing") Then
                    TagStr = "Hear " & sKeyStr
                ElseIf TagStr.Contains("Spinal") Then
                    TagStr = "Spin " & sKeyStr
                ElseIf TagStr.Contains("Ht/Wt") Then
                    TagStr = "HtWt " & sKeyStr
                ElseIf TagStr.Contains("Acanthosis") Then
                    TagStr = "Acan " & sKeyStr
                ElseIf TagStr.Contains("Head Lice") Then
                    TagStr = "Head " & sKeyStr
                ElseIf TagStr.Contains("Dental") Then
                    TagStr = "Dent " & sKeyStr
                ElseIf TagStr.Contains("Blood Press") Then
                    TagStr = "Bloo " & sKeyStr
                ElseIf TagStr.Contains("Drug") Then
                    TagStr = "Drug " & sKeyStr
                ElseIf TagStr.Contains("Other") Then
                    TagStr = "Othe " & sKeyStr
                ElseIf TagStr.Contains("Low Meds") OrElse
                        TagStr.Contains("Expiring Meds") Then
                    TagStr = "LowM " & sKeyStr
                Else
                    TagStr = "Slct " & sKeyStr
                End If
                ' An open StudentInfo window whose Remote_Cmd equals the student key is brought
                ' forward instead. A new window is shown before the command is sent to it.
                entry_ceiling = My.Application.Windows.Count - 1
                For ptr As Integer = 0 To entry_ceiling
                    If My.Application.Windows(ptr).GetType().Name = "StudentInfo" Then
                        If itm.Key.ToString = CType(My.Application.Windows(ptr), StudentInfo).Remote_Cmd Then
                            Form2Front(My.Application.Windows(ptr))
                            Return
                        End If
                    End If
                Next
                Dim sd As New StudentInfo
                sd.Show()
                sd.Remote_Cmd = TagStr
        End Select
    End Sub

    Private Sub Load_ToDos()
        Dim strt As String
        Dim TD_SelectInx As Integer
        Static in_Load_ToDos As Boolean = False

        ' Setting cbo_Period.SelectedIndex below raises SelectionChanged, which calls this routine
        ' again. The static flag turns that nested call into a no-op.
        If in_Load_ToDos Then : Exit Sub : End If
        Try
            in_Load_ToDos = True
            strt = "Select * From To_Do"
            ' Rows are limited to the listed schools and the current nurse's initials.
            strt &= " Where School_No IN(" & allSchls.ListofAllSchools & ")"
            strt &= " And Initials = " & GenDB.Prep_Fld(NA_Globals.NursesInitials)
            TD_SelectInx = cbo_Period.SelectedIndex
            If TD_SelectInx = -1 Then        ' initializing ...
                cbo_Period.SelectedIndex = 0
                TD_SelectInx = 0
            End If
            ' Period index 2 loads every row. Any other index loads rows starting on or after the
            ' recent-start date, plus open recurring ones. Indexes 0 and 1 share the same cached
            ' set, so switching between them does not query again.
            If TD_SelectInx = 2 Then
                If TD_haveAll = 1 Then
                    strt = ""
                Else
                    TD_haveAll = 1
                    TDs.Clear()
                End If
            Else
                If TD_haveAll <> 0 Then
                    TD_haveAll = 0
                    TDs.Clear()
                    strt &= " And (Start_Date >= " & GenDB.Prep_Fld(Get_RecentStartDate())
                    strt &= " Or (Recurs <> '' And Status Not IN('Completed', 'Cancelled')))"
                Else
                    strt = ""
                End If
            End If
            If strt.Length > 0 Then
                strt &= " Order By ShortDescription desc, Start_Date desc, Start_Time desc"
                TDs.Load_col(strt)
            End If
        Catch ex As Exception
            ' After a failure the cache state is reset, so the next call queries again.
            TD_haveAll = -1
            Put2LogFile("ToDo_Clock.Load_ToDos: Error - " & ex.Message)
        Finally
            in_Load_ToDos = False
        End Try
    End Sub

    ''' <summary>
    ''' This routine will populate the To-Dos tab.
    ''' </summary>
    ''' <remarks>NOTE: To-Dos with a status of "Completed" or "Cancelled" only turn up 
    ''' when a wider timeframe is selected.</remarks>
    Private Sub Load_Types()
        Dim Vdta As String
        Dim dv As dispVisit
        Dim td_sel As String
        Dim TD_SelectInx As Integer
        Dim schlStr As String
        Dim chkType As Boolean
        Static in_Load_Types As Boolean = False

        ' The static flag stops a nested call from rebuilding the list while it is being filled.
        If in_Load_Types Then : Exit Sub : End If
        Try
            in_Load_Types = True
            disp_To_Dos.Clear()
            TD_SelectInx = cbo_Period.SelectedIndex
            If TD_SelectInx < 0 Then TD_SelectInx = 0
            td_sel = CntrlHelpers.Get_cbo_SelectedText(cbo_Type).Trim
            If td_sel = "(All)" Then td_sel = ""
            chkType = (td_sel.Length = 0)
            ' The active-school list is wrapped in commas with spaces removed. The check for
            ' ",12," then cannot match school 1 or 112.
            schlStr = "," & allSchls.ListofActiveSchools.Replace(" ", "") & ","
            ' The loop runs backwards so that RemoveAt never shifts an index the loop has yet to
            ' visit. To-dos whose visit log is gone are deleted from the database and from the
            ' cache.
            For ptr As Integer = TDs.Count - 1 To 0 Step -1
                Dim td As To_Do = TDs(ptr)
                If Not hasVisitRec(TDs(ptr)) Then
                    Delete_To_Do_Rec(TDs(ptr))
                    TDs.RemoveAt(ptr)
                ElseIf td.ShortDescription.Contains(": Referral follow-up") Then
                    ' The visit sequence is the text after "Visit:". Open referral follow-ups for
                    ' active schools go to the Visits tab, not the To-Dos tab, and are skipped
                    ' when isDisplayed already finds that visit.
                    Vdta = (td.Action & "       ").Substring(6).Trim
                    If schlStr.Contains("," & td.School_No.ToString & ",") _
                            AndAlso td.Status <> "Cancelled" AndAlso td.Status <> "Completed" Then
                        If Not isDisplayed("V", td.Student_Key, "", Vdta) Then
                            disp_SL_Visits.Add(New dispSimpleItem)
                            With disp_SL_Visits(disp_SL_Visits.Count - 1)
                                .Key = TDs(ptr).Student_Key
                                .Tag = "V" & Vdta & " " & TDs(ptr).School_No.ToString & " " & TDs(ptr).Initials & " " & TDs(ptr).Seq_No.ToString
                                .Text = TDs(ptr).ShortDescription
                            End With
                        End If
                    End If
                Else
                    If chkType OrElse td.Type = td_sel Then
                        ' Period index 0 hides completed and cancelled to-dos. Those shown are
                        ' dated by their start date and colored "Error". Open ones show their next
                        ' due date from CalcTD_NextDue_Date.
                        If TD_SelectInx > 0 OrElse (td.Status <> "Cancelled" AndAlso td.Status <> "Completed") Then
                            dv = New dispVisit
                            dv.Tag = td.ToString
                            If td.Status = "Cancelled" OrElse td.Status = "Completed" Then
                                dv.Visit_Date = td.Start_Date.ToString("MM/dd/yy")
                                dv.VisitColor = "Error"
                            Else
                                dv.Visit_Date = CalcTD_NextDue_Date(td.Start_Date, td.Recurs).ToString("MM/dd/yy")
                                dv.VisitColor = False.ToString
                            End If
                            dv.Time_In = FmtTime(CInt(td.Start_Time), True)
                            If td.ShortDescription.Trim.Length > 0 Then
                                dv.Description = td.ShortDescription
                            Else
                                If td.LongDescription.Trim.Length > 0 Then
                                    ' A long description is cut to 125 characters, trimmed and
                                    ' ended with " ...".
                                    If td.LongDescription.Length > 125 Then
                                        dv.Description = td.LongDescription.Substring(0, 125).Trim & " ..."
                                    Else
                                        dv.Description = td.LongDescription
                                    End If
                                Else
                                    dv.Description = "[No description]"
                                End If
                            End If
                            disp_To_Dos.Add(dv)
                        End If
                    End If
                End If
            Next
            ' The view is detached while sorting by the remembered field and reattached
            ' afterwards, so it rebuilds once in the new order.
            lv_To_Dos.ItemsSource = Nothing
            disp_To_Dos.SortByField(last_TD_sort, True)
            lv_To_Dos.ItemsSource = disp_To_Dos
        Catch ex As Exception
            Put2LogFile("ToDo_Clock.Load_Types: Error - " & ex.Message)
        Finally
            in_Load_Types = False
        End Try
    End Sub

    ''' <summary>
    ''' This sub checks the to-do items to see if any alarms should be issued.
    ''' </summary>
    Private Sub Notify()
        Dim total_Recs As Integer
        Dim now_Time As Integer

        total_Recs = TDs.Count - 1
        For indx As Integer = 0 To total_Recs
            Dim this_td As To_Do
            this_td = TDs(indx)
            With this_td
                ' Notify_Time is an HHMM value, so anything outside 1 to 2359 is skipped, as are
                ' closed to-dos. The recurrence must also put the next notify date on today.
                If .Notify_Time <= 0 OrElse .Notify_Time >= 2360 OrElse
                        .Status = "Completed" OrElse .Status = "Cancelled" Then
                    Continue For
                End If
                If Date.Today <> CalcTD_NextDue_Date(.Notify_Date, .Recurs) Then
                    Continue For
                End If
                ' The current time in the same HHMM form, so 14:05 becomes 1405. Alarms whose time
                ' has not yet come are skipped.
                now_Time = CInt(Date.Now.Hour * 100) + Date.Now.Minute
                If .Notify_Time > now_Time Then : Continue For : End If
                ' Status_Date is stamped with the full current time. Later ticks on the same day
                ' see it after midnight today and stay quiet, while on the next day the old stamp
                ' lets the alarm fire again.
                If .Status <> "Notified" OrElse .Status_Date <= Date.Today Then
                    .Status = "Notified"
                    .Status_Date = Date.Now
                    Try
                        ' A failed save is only logged. The to-do window and the sound still
                        ' follow.
                        TDs.DB_UpdRec(TDs(indx))
                    Catch ex As Exception
                        Put2LogFile("ToDo_Clock.Notify: Error - " & ex.Message)
                    End Try
                    ShowToDo(.School_No, .Initials, .Seq_No)
                    SoundNotify()
                End If
            End With
            this_td = Nothing
        Next
    End Sub

    Private Sub SetTime(ByVal hr As Integer, ByVal min As Integer)
        Dim angle_inRad As Double
        Dim Rad_Pos As Double
        Dim NS_Pos As Double
        Dim WE_Pos As Double
        Static in_Set As Boolean

        ' The size unit is the image height divided by 250. The static flag blocks a nested redraw
        ' while one is in progress.
        If Not shoClock Then
            Exit Sub
        End If
        Dim ht_Size As Double
        Dim segSizeHt As Double
        ht_Size = img_Smiley.ActualHeight / 250           '.Height
        If in_Set Then
            Exit Sub
        End If
        Try
            in_Set = True
            If hr > 12 Then
                hr = hr Mod 12
            End If
            ' Passing -1 skips the hour part. Hour 0 is drawn at 12, and hours 10 to 12 get a
            ' larger circle and a shorter radius.
            If hr >= 0 AndAlso hr <= 12 Then
                Rad_Pos = ((img_Smiley.ActualHeight - ht_Size * 4) / 2)
                angle_inRad = (Math.PI / 6)
                If hr = 0 Then : hr = 12 : End If
                If hr > 9 Then
                    el_CircleHour.Height = ht_Size * 24
                    el_CircleHour.Width = ht_Size * 24
                    Rad_Pos -= (ht_Size * 12)
                Else
                    el_CircleHour.Height = ht_Size * 18
                    el_CircleHour.Width = ht_Size * 18
                    Rad_Pos -= (ht_Size * 9)
                End If
                ' Off-quarter hours start from the cosine and sine of 30 degrees. Each case then
                ' swaps or negates them into its place on the dial, with Y growing downward. Hour
                ' 2 gives x 0.866R and y -0.5R. Hour 4 has no case and keeps x 0.866R and y 0.5R.
                If (hr Mod 3) <> 0 Then       'ie, hr <> 3, 6, 9, or 12
                    WE_Pos = Math.Cos(angle_inRad) * Rad_Pos
                    NS_Pos = Math.Sin(angle_inRad) * Rad_Pos
                End If
                Select Case hr
                    Case 1
                        Dim hold As Double = NS_Pos
                        NS_Pos = -WE_Pos
                        WE_Pos = hold
                    Case 2
                        NS_Pos = -NS_Pos
                    Case 3
                        WE_Pos = Rad_Pos : NS_Pos = 0
                    Case 5
                        Dim hold As Double = NS_Pos
                        NS_Pos = WE_Pos
                        WE_Pos = hold
                    Case 6
                        WE_Pos = 0 : NS_Pos = Rad_Pos
                    Case 7
                        Dim hold As Double = NS_Pos
                        NS_Pos = WE_Pos
                        WE_Pos = -hold
                    Case 8
                        WE_Pos = -WE_Pos
                    Case 9
                        WE_Pos = -Rad_Pos : NS_Pos = 0
                    Case 10
                        WE_Pos = -WE_Pos : NS_Pos = -NS_Pos
                    Case 11
                        Dim hold As Double = NS_Pos
                        NS_Pos = -WE_Pos
                        WE_Pos = -hold
                    Case 12
                        WE_Pos = 0 : NS_Pos = -Rad_Pos
                End Select
                el_CircleHourTrans.X = WE_Pos
                el_CircleHourTrans.Y = NS_Pos
            End If

            ' Passing -1 skips the minute part. Minute 0 is treated as 60, so the pointer turns 6
            ' degrees per minute and reaches 360 on the hour.
            If min >= 0 AndAlso min <= 60 Then
                If min = 0 Then : min = 60 : End If
                pol_MinutePtrRotate.Angle = 6 * min
                Rad_Pos = (img_Smiley.ActualHeight - 3.0172413793103448 * ht_Size) / 2 - 20 * ht_Size
                segSizeHt = 20 * ht_Size
                angle_inRad = (Math.PI / 30)
                ' Each quarter hour uses the minute Mod 15 at 6 degrees per step. At minute 20 the
                ' angle is 30 degrees, giving x 0.866R and y 0.5R. The final offset adds the
                ' radius and segment size, so the translation is measured from the image corner,
                ' not the center.
                Select Case min
                    Case 1 To 15
                        If min = 15 Then
                            WE_Pos = Rad_Pos : NS_Pos = 0
                        Else
                            NS_Pos = -Math.Cos(angle_inRad * (min Mod 15)) * Rad_Pos
                            WE_Pos = Math.Sin(angle_inRad * (min Mod 15)) * Rad_Pos
                        End If
                    Case 16 To 30
                        If min = 30 Then
                            WE_Pos = 0 : NS_Pos = Rad_Pos
                        Else
                            WE_Pos = Math.Cos(angle_inRad * (min Mod 15)) * Rad_Pos
                            NS_Pos = Math.Sin(angle_inRad * (min Mod 15)) * Rad_Pos
                        End If

                    Case 31 To 45
                        If min = 45 Then
                            WE_Pos = -Rad_Pos : NS_Pos = 0
                        Else
                            NS_Pos = Math.Cos(angle_inRad * (min Mod 15)) * Rad_Pos
                            WE_Pos = -Math.Sin(angle_inRad * (min Mod 15)) * Rad_Pos
                        End If
                    Case Is >= 60
                        WE_Pos = 0 : NS_Pos = -Rad_Pos
                    Case Else
                        WE_Pos = -Math.Cos(angle_inRad * (min Mod 15)) * Rad_Pos
                        NS_Pos = -Math.Sin(angle_inRad * (min Mod 15)) * Rad_Pos
                End Select
                pol_MinutePtrTrans.X = WE_Pos + Rad_Pos + segSizeHt - 1
                pol_MinutePtrTrans.Y = NS_Pos + Rad_Pos + segSizeHt - 4
            End If
        Catch ex As Exception
            Put2LogFile("ToDo_Clock.SetTime: Error - " & ex.Message)
        Finally
            in_Set = False
        End Try
    End Sub

    Private Sub ShowToDo(schlNo As Short, inits As String, seqNo As Short)
        Dim Wnd As ToDo_Edit

        ' An open edit window is reused only when school, initials and a sequence above 0 all
        ' match. A sequence of 0 or less always opens a new window.
        For ptr As Integer = 0 To My.Application.Windows.Count - 1
            If "ToDo_Edit" = My.Application.Windows(ptr).GetType.Name Then
                Wnd = CType(My.Application.Windows(ptr), ToDo_Edit)
                If Wnd.School_No = schlNo AndAlso Wnd.Initials = inits AndAlso
                        Wnd.Seq_No > 0 AndAlso Wnd.Seq_No = seqNo Then
                    Form2Front(My.Application.Windows(ptr))
                    Return
                End If
            End If
        Next
        Wnd = New ToDo_Edit With {
            .School_No = schlNo, .Initials = inits, .Seq_No = seqNo
        }
        Wnd.Show()
    End Sub

    Public Sub SoundNotify()
        ' The static Audio object is created on first use and reused for every later alarm.
        Static alarm_sound As Microsoft.VisualBasic.Devices.Audio
        If alarm_sound Is Nothing Then
            alarm_sound = New Microsoft.VisualBasic.Devices.Audio
        End If
        alarm_sound.PlaySystemSound(System.Media.SystemSounds.Exclamation)
    End Sub

    Private Sub ViewToDo(ByRef itm As dispVisit)
        Dim itm_list() As String
        Dim schl_No As Integer
        Dim inits As String
        Dim seq_No As Integer

        If Not itm.IsChecked Then : Exit Sub : End If

        ' The to-do row is unchecked before opening, so the user must check it again to repeat.
        itm.IsChecked = False
        ' Dashes and parentheses are stripped and double spaces collapsed before splitting on
        ' spaces. A tag such as "101 ABC (3)" then gives school 101, initials "ABC" and sequence
        ' 3. Missing fields fall back to the local school, the nurse's initials and -1.
        itm_list = itm.Tag.ToString.Replace("-", "").Replace("(", "").Replace(")", "").Replace("  ", " ").Split(" "c)
        Select Case itm_list.GetUpperBound(0)
            Case < 0
                ReDim itm_list(2)
                itm_list(0) = Lcl_School.School_No.ToString
                itm_list(1) = NA_Globals.NursesInitials
                itm_list(2) = "-1"
            Case 0
                ReDim Preserve itm_list(2)
                itm_list(1) = NA_Globals.NursesInitials
                itm_list(2) = "-1"
            Case 1
                ReDim Preserve itm_list(2)
                itm_list(2) = "-1"
        End Select
        schl_No = ParseInt(itm_list(0), 0)
        ' A school number outside 1 to 999, or blank initials, falls back to the local values. A
        ' sequence below 1 becomes -1, so ShowToDo opens a fresh edit window.
        If schl_No < 1 OrElse schl_No > 999 Then
            schl_No = Lcl_School.School_No
        End If
        inits = itm_list(1).Trim
        If inits.Length = 0 Then : inits = NA_Globals.NursesInitials : End If
        seq_No = ParseInt(itm_list(2), 0)
        If seq_No < 1 Then : seq_No = -1 : End If
        ShowToDo(CShort(schl_No), inits, CShort(seq_No))
    End Sub

#End Region

End Class
