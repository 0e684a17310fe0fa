' A WPF dialog where the user picks which kinds of incomplete records or counts a report should
' cover, and which dates it uses. The Loaded handler parses a saved, pipe-delimited settings
' string into the checkboxes and date boxes. The Run Report handler rebuilds that string in the
' same layout, saves it together with a separate dates string, and sets DialogResult to True.
' RptType chooses which pair of settings is read and written, so it must be set before the window
' loads. Option Compare Text makes every = and Select Case string comparison here
' case-insensitive.
Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports NAV4_DBAcc.SharedFns

Public Class IncompRecs
    ''' <summary>
    ''' These four fields hold the last geometry seen by the LocationChanged and SizeChanged
    ''' handlers, and Closing passes them to SetWindowValues. If neither event fires first, the
    ''' zeros set here are what gets passed.
    ''' </summary>
    Dim lastTop As Integer = 0
    Dim lastLeft As Integer = 0
    Dim lastHt As Integer = 0
    Dim lastWid As Integer = 0

    ''' <summary>
    ''' Holds only "Recs" or "Cnts". The constructor sets it to "Recs" and the RptType setter
    ''' changes it, and Loaded and cmd_RunRpt_Click branch on it to choose the settings keys.
    ''' </summary>
    Dim lcl_RptType As String

    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        'set window
        SetWindow("IncompRecs", Me)

        lcl_RptType = "Recs"
    End Sub

    ''' <summary>
    ''' Normalizes any input to one of two modes. Because the setter calls value.Trim, a Nothing
    ''' value throws, so callers must pass a string.
    ''' </summary>
    Public Property RptType As String
        Get
            Return lcl_RptType
        End Get
        Set(value As String)
            ' For example, " cnts " trims and uppercases to "CNTS" and selects counts mode, while
            ' "Counts" or "" falls through to "Recs".
            If value.Trim.ToUpper = "CNTS" Then
                lcl_RptType = "Cnts"
            Else
                lcl_RptType = "Recs"
            End If
        End Set
    End Property

    Private Sub IncompRecs_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        SetWindowValues("IncompRecs", lastHt, lastWid, lastTop, lastLeft)
    End Sub

    ''' <summary>
    ''' Restores the saved choices from a string laid out as: contact flag | imms codes | screening
    ''' types ; screening statuses | assess;start;stop | include flag. For example, " NR| NC| V H;
    ''' O|a;b;c|T" checks ContNone, ImmsNonComp, Vision, Hearing and Open, fills the three date
    ''' boxes with a, b and c, and checks ContInclud in Recs mode. Each nested If stops parsing
    ''' where the string runs out of fields.
    ''' </summary>
    Private Sub IncompRecs_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Dim strArray As String()
        Dim storeString As String
        Dim i As Integer

        DisplayInfo.Text = "Select the types of records you are interested in."
        If lcl_RptType = "Cnts" Then
            Title = "Incomplete Counts Selection"
            storeString = My.Settings.IncompCnts_Data.Trim
            ' The box is Hidden, so the user cannot check it in counts mode and the saved Cnts
            ' string ends with no "T".
            chk_ContInclud.Visibility = System.Windows.Visibility.Hidden
        Else
            Title = "Incomplete Records Selection"
            storeString = My.Settings.IncompRecs_Data.Trim
        End If

        ' Splitting an empty setting still yields one empty element, so this test passes, nothing
        ' is checked, and only the date defaults further down apply.
        strArray = storeString.Split("|")
        If strArray.Length > 0 Then
            ' Any non-blank text in field 0 checks the box; cmd_RunRpt_Click writes " NR" there.
            If strArray(0).Trim.Length > 0 Then
                chk_ContNone.IsChecked = True
            End If
            If strArray.Length > 1 Then
                'immunization records selection
                Dim SubArray As String() = strArray(1).Trim.Split(" ")
                For i = 0 To SubArray.Length - 1
                    Dim findVal As String = SubArray(i).ToUpper
                    If findVal = "NR" Then
                        chk_ImmsNoRecs.IsChecked = True
                    ElseIf findVal = "NC" Then
                        chk_ImmsNonComp.IsChecked = True
                    ElseIf findVal = "ND" Then
                        chk_ImmsNextDue.IsChecked = True
                    End If
                Next
                If strArray.Length > 2 Then
                    ' Field 2 holds two code lists split by ";". The letter R means Drug in the
                    ' first list and Referred in the second, so the semicolon is what keeps them
                    ' apart.
                    SubArray = strArray(2).Split(";")
                    If SubArray.Length > 0 Then
                        'headers
                        Dim hdrs As String() = SubArray(0).Trim.Split(" ")
                        For i = 0 To hdrs.Length - 1
                            Dim findVal As String = hdrs(i).ToUpper
                            If findVal = "V" Then
                                chk_Scr_Vision.IsChecked = True
                            ElseIf findVal = "H" Then
                                chk_Scr_Hearing.IsChecked = True
                            ElseIf findVal = "S" Then
                                chk_Scr_Spinal.IsChecked = True
                            ElseIf findVal = "W" Then
                                chk_Scr_HtWt.IsChecked = True
                            ElseIf findVal = "A" Then
                                chk_Scr_Acanth.IsChecked = True
                            ElseIf findVal = "L" Then
                                chk_Scr_HeadLice.IsChecked = True
                            ElseIf findVal = "D" Then
                                chk_Scr_Dental.IsChecked = True
                            ElseIf findVal = "R" Then
                                chk_Scr_Drug.IsChecked = True
                            End If
                        Next
                        If SubArray.Length > 1 Then
                            'subheaders
                            hdrs = SubArray(1).Trim.Split(" ")
                            For i = 0 To hdrs.Length - 1
                                Dim findVal As String = hdrs(i).ToUpper
                                If findVal = "NR" Then
                                    chk_Scr_NoRecs.IsChecked = True
                                ElseIf findVal = "O" Then
                                    chk_Scr_Open.IsChecked = True
                                ElseIf findVal = "R" Then
                                    chk_Scr_Referred.IsChecked = True
                                ElseIf findVal = "FL" OrElse findVal = "F" Then
                                    chk_Scr_Failed.IsChecked = True
                                ElseIf findVal = "RE" Then
                                    chk_Scr_Rescreen.IsChecked = True
                                ElseIf findVal = "RO" Then
                                    chk_Scr_Referred_Open.IsChecked = True
                                ElseIf findVal = "FO" Then
                                    chk_Scr_Failed_Open.IsChecked = True
                                ElseIf findVal = "REO" Then
                                    chk_Scr_Rescreen_Open.IsChecked = True
                                End If
                            Next
                        End If
                    End If
                    If strArray.Length > 3 Then
                        SubArray = strArray(3).Trim.Split(";")
                        ' The dates are restored only when all three parts are present.
                        ' cmd_RunRpt_Click always writes two semicolons, so a string it saved
                        ' always has three parts, even when they are empty.
                        If SubArray.Length > 2 Then
                            txt_Assess_Date.Text = SubArray(0)
                            txt_StartDate.Text = SubArray(1)
                            txt_StopDate.Text = SubArray(2)
                        End If
                        If strArray.Length > 4 Then
                            ' The include-contacts flag is read only in records mode, which
                            ' matches the checkbox being hidden in counts mode.
                            If lcl_RptType = "Recs" Then
                                If strArray(4).Trim.Length > 0 Then
                                    chk_ContInclud.IsChecked = True
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

        ' Blank dates get defaults after parsing: today for the assessment date and
        ' Get_RecentStartDate for the start date, both in M/d/yy. The stop date stays blank, and
        ' cmd_RunRpt_Click later substitutes today for it.
        If txt_Assess_Date.Text.Trim.Length = 0 Then
            txt_Assess_Date.Text = Date.Today.ToString("M/d/yy")
        End If
        If txt_StartDate.Text.Trim.Length = 0 Then
            txt_StartDate.Text = Get_RecentStartDate().ToString("M/d/yy")
        End If

        ' Each label shows when its group has no usable selection, so the labels must be refreshed
        ' after the checkboxes are restored above.
        lbl_NoImms.Visibility = SetVisibility("I")
        lbl_NoScrns.Visibility = SetVisibility("S")
    End Sub

    Private Sub Form_LocationChanged(sender As Object, e As System.EventArgs) Handles Me.LocationChanged
        'note: had to use the last good location
        lastTop = Me.Top Mod 10000
        lastLeft = Me.Left Mod 10000
    End Sub

    Private Sub Form_SizeChanged(sender As Object, e As System.Windows.SizeChangedEventArgs) Handles Me.SizeChanged
        'note: had to use the last good height/width
        lastHt = Me.ActualHeight Mod 10000
        lastWid = Me.ActualWidth Mod 10000
    End Sub

    ''' <summary>
    ''' Setting DialogResult closes a window opened with ShowDialog, and False tells the caller not
    ''' to run the report. This requires the window to have been shown as a dialog.
    ''' </summary>
    Private Sub cmd_Exit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_Exit.Click
        'just close form
        Me.DialogResult = False 'so we know to exit
    End Sub

    ''' <summary>
    ''' Builds the settings string in exactly the layout the Loaded handler parses, then builds a
    ''' separate dates string. For example, ContNone, NC, Vision, Hearing and Open checked, blank
    ''' dates and ContInclud checked give " NR| NC| V H; O|;;|T".
    ''' </summary>
    Private Sub cmd_RunRpt_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmd_RunRpt.Click
        Dim strInput As String = ""

        If chk_ContNone.IsChecked Then
            strInput &= " NR"
        End If
        ' Separators are appended whether or not anything is checked, so every field keeps its
        ' position. With nothing checked and blank dates the result is "||;|;;|", which Loaded
        ' splits into five fields.
        strInput &= "|"

        If chk_ImmsNoRecs.IsChecked Then
            strInput &= " NR"
        End If
        If chk_ImmsNonComp.IsChecked Then
            strInput &= " NC"
        End If
        If chk_ImmsNextDue.IsChecked Then
            strInput &= " ND"
        End If
        strInput &= "|"

        If chk_Scr_Vision.IsChecked Then
            strInput &= " V"
        End If
        If chk_Scr_Hearing.IsChecked Then
            strInput &= " H"
        End If
        If chk_Scr_Spinal.IsChecked Then
            strInput &= " S"
        End If
        If chk_Scr_HtWt.IsChecked Then
            strInput &= " W"
        End If
        If chk_Scr_Acanth.IsChecked Then
            strInput &= " A"
        End If
        If chk_Scr_HeadLice.IsChecked Then
            strInput &= " L"
        End If
        If chk_Scr_Dental.IsChecked Then
            strInput &= " D"
        End If
        If chk_Scr_Drug.IsChecked Then
            strInput &= " R"
        End If
        strInput &= ";"

        If chk_Scr_NoRecs.IsChecked Then
            strInput &= " NR"
        End If
        If chk_Scr_Open.IsChecked Then
            strInput &= " O"
        End If
        If chk_Scr_Referred.IsChecked Then
            strInput &= " R"
        End If
        If chk_Scr_Failed.IsChecked Then
            strInput &= " F"
        End If
        If chk_Scr_Rescreen.IsChecked Then
            strInput &= " RE"
        End If
        If chk_Scr_Referred_Open.IsChecked Then
            strInput &= " RO"
        End If
        If chk_Scr_Failed_Open.IsChecked Then
            strInput &= " FO"
        End If
        If chk_Scr_Rescreen_Open.IsChecked Then
            strInput &= " REO"
        End If
        strInput &= "|"

        Dim workStr As String
        ' The date text is stored untrimmed and unvalidated here, exactly as it appears in the
        ' boxes.
        workStr = txt_Assess_Date.Text & ";" & txt_StartDate.Text & ";" & txt_StopDate.Text
        strInput &= workStr & "|"

        If chk_ContInclud.IsChecked Then
            strInput &= "T"
        End If

        If lcl_RptType = "Cnts" Then
            My.Settings.IncompCnts_Data = strInput
        Else
            My.Settings.IncompRecs_Data = strInput
        End If

        'dates
        strInput = txt_Assess_Date.Text.Trim
        ' The second string has the form "assess|start - stop". A blank start becomes 1/1/1950 and
        ' a blank assessment or stop date becomes today, so the three dates are never blank in
        ' this string, unlike the settings string above.
        If strInput.Length = 0 Then strInput = Date.Today.ToString("M/d/yy")
        strInput &= "|"
        workStr = txt_StartDate.Text.Trim
        If workStr.Length = 0 Then workStr = "1/1/1950"
        strInput &= workStr & " - "
        workStr = txt_StopDate.Text.Trim
        If workStr.Length = 0 Then workStr = Date.Today.ToString("M/d/yy")
        strInput &= workStr

        If lcl_RptType = "Cnts" Then
            My.Settings.IncompCnts_Dates = strInput
        Else
            My.Settings.IncompRecs_Dates = strInput
        End If

        'dialogresult to run report
        Me.DialogResult = True
    End Sub

#Region "data entry events"

    ''' <summary>
    ''' Every character typed into the three date boxes passes through RptStuf.KeypressValidate_Date
    ''' before it reaches the text.
    ''' </summary>
    Private Sub Check_KeyPress_Date(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles txt_Assess_Date.PreviewTextInput, txt_StartDate.PreviewTextInput, txt_StopDate.PreviewTextInput
        RptStuf.KeypressValidate_Date(sender, e)
    End Sub

    Private Sub txt_Date_MouseDoubleClick(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles txt_Assess_Date.MouseDoubleClick, txt_StartDate.MouseDoubleClick, txt_StopDate.MouseDoubleClick
        Dim txt As TextBox = CType(sender, TextBox)
        If txt.IsReadOnly = False Then
            ' Fills in today's date with a two-digit day ("M/dd/yy"), the same pattern the
            ' LostKeyboardFocus handlers use. Read-only boxes are left unchanged.
            txt.Text = Date.Today.ToString("M/dd/yy")
        End If
    End Sub

    ''' <summary>
    ''' IsMouseCaptureWithinChanged fires both when capture is gained and when it is lost, so
    ''' MouseClickInTextbox runs on each change.
    ''' </summary>
    Private Sub txt_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.DependencyPropertyChangedEventArgs) Handles txt_Assess_Date.IsMouseCaptureWithinChanged, txt_StartDate.IsMouseCaptureWithinChanged, txt_StopDate.IsMouseCaptureWithinChanged
        MouseClickInTextbox(CType(sender, TextBox))
    End Sub

    Private Sub txt_Assess_Date_GotFocus(sender As Object, e As RoutedEventArgs) Handles txt_Assess_Date.GotFocus
        DisplayInfo.Text = "Enter the immunization assessment date for this report."
        SelText(txt_Assess_Date)
    End Sub

    ''' <summary>
    ''' A blank entry is cleared to "", a valid one is kept trimmed, and an invalid one causes a
    ''' beep and a message, returns focus to the box and marks the event handled. errMsg is never
    ''' changed, so Set4Error receives an empty message on every path.
    ''' </summary>
    Private Sub txt_Assess_Date_LostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_Assess_Date.LostKeyboardFocus
        Dim dt As String = txt_Assess_Date.Text.Trim
        Dim errMsg As String = ""
        If dt.Length = 0 Then
            txt_Assess_Date.Text = ""
        Else
            If Date_Chk(dt, 1, "M/dd/yy") = True Then
                txt_Assess_Date.Text = dt
            Else
                SoundBeep()
                dt = "Please enter a valid date in the input area."
                ShowMsg(dt, "Invalid Date Entered")
                txt_Assess_Date.Focus()
                e.Handled = True
            End If
        End If
        Set4Error(txt_Assess_Date, errMsg)
    End Sub

    Private Sub txt_StartDate_GotFocus(sender As Object, e As RoutedEventArgs) Handles txt_StartDate.GotFocus
        DisplayInfo.Text = "Enter the screenings start date for this report."
        SelText(txt_StartDate)
    End Sub

    ''' <summary>
    ''' Validates the start date in the same way as the assessment date, then compares it with the
    ''' stop date, and finally rewrites it in M/dd/yy form. The order-of-dates check only warns the
    ''' user and does not stop focus from leaving.
    ''' </summary>
    Private Sub txt_StartDate_LostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_StartDate.LostKeyboardFocus
        Dim dt As String
        Dim dtFrom As Date
        Dim dtTo As Date
        Dim strDt As String
        Dim errMsg As String = ""

        strDt = txt_StartDate.Text.Trim
        If strDt.Length = 0 Then
            txt_StartDate.Text = ""
            Set4Error(txt_StartDate, "")
            Return
        Else
            If Date_Chk(strDt, 1, "M/dd/yy") = True Then
                txt_StartDate.Text = strDt
                ' CDate is reached only after Date_Chk has accepted the text.
                dtFrom = CDate(strDt)
            Else
                SoundBeep()
                strDt = "Please enter a valid date in the input area."
                ShowMsg(strDt, "Invalid Date Entered")
                txt_StartDate.Focus()
                e.Handled = True
                Set4Error(txt_StartDate, errMsg)
                Return
            End If
        End If
        Set4Error(txt_StartDate, "")

        dt = txt_StopDate.Text.Trim
        ' IsDate guards the CDate call, so an unparsable stop date simply skips the comparison.
        If dt.Length > 0 AndAlso IsDate(dt) = True Then
            dtTo = CDate(dt)
            ' The warning appears only when both dates are after the threshold and the start date
            ' is later than the stop date.
            If dtFrom > #1/3/1990# AndAlso dtTo > #1/3/1990# AndAlso dtFrom > dtTo Then
                dt = "The to date is before the from date." & CRLF
                dt &= "Please change this if it has been incorrectly entered."
                ShowMsg(dt, "Verify Entered Dates")
            End If
        End If

        'set minimum date value
        If dtFrom < #1/3/1900# Then
            'too low
            txt_StartDate.Text = ""
        Else
            ' Reformats the date so that a single-digit day gains a leading zero, for example day
            ' 5 becomes 05. A date before the 1900 threshold is cleared instead.
            txt_StartDate.Text = dtFrom.ToString("M/dd/yy")
        End If
    End Sub

    Private Sub txt_StopDate_GotFocus(sender As Object, e As RoutedEventArgs) Handles txt_StopDate.GotFocus
        DisplayInfo.Text = "Enter the screenings end date for this report."
        SelText(txt_StopDate)
    End Sub

    ''' <summary>
    ''' Mirrors the start-date handler with the two roles swapped, so the order warning appears
    ''' whichever date box the user leaves last.
    ''' </summary>
    Private Sub txt_StopDate_LostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_StopDate.LostKeyboardFocus
        Dim dt As String
        Dim dtFrom As Date
        Dim dtTo As Date
        Dim strDt As String
        Dim errMsg As String = ""

        strDt = txt_StopDate.Text.Trim
        If strDt.Length = 0 Then
            txt_StopDate.Text = ""
            Set4Error(txt_StopDate, "")
            Return
        Else
            If Date_Chk(strDt, 1, "M/dd/yy") = True Then
                txt_StopDate.Text = strDt
                dtTo = CDate(strDt)
            Else
                SoundBeep()
                strDt = "Please enter a valid date in the input area."
                ShowMsg(strDt, "Invalid Date Entered")
                txt_StopDate.Focus()
                e.Handled = True
                Set4Error(txt_StopDate, errMsg)
                Return
            End If
        End If
        Set4Error(txt_StopDate, "")

        dt = txt_StartDate.Text.Trim
        If dt.Length > 0 AndAlso IsDate(dt) = True Then
            dtFrom = CDate(dt)
            ' Uses the same thresholds as the start-date handler, so both handlers agree on when a
            ' reversed range is reported.
            If dtFrom > #1/3/1990# AndAlso dtTo > #1/3/1990# AndAlso dtFrom > dtTo Then
                dt = "The to date is before the from date." & CRLF
                dt &= "Please change this if it has been incorrectly entered."
                ShowMsg(dt, "Verify Entered Dates")
            End If
        End If

        'set minimum date value
        If dtTo < #1/3/1900# Then
            'too low
            txt_StopDate.Text = ""
        Else
            txt_StopDate.Text = dtTo.ToString("M/dd/yy")
        End If
    End Sub

    Private Sub chk_ContInclud_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles chk_ContInclud.GotFocus
        DisplayInfo.Text = "Check this box if you want the report to include contact records."
    End Sub

    Private Sub chk_ContNone_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles chk_ContNone.GotFocus
        DisplayInfo.Text = "This selects students that have no contact records."
    End Sub

    ''' <summary>
    ''' Checked and Unchecked both recompute the label, so it follows every change to the three imms
    ''' boxes.
    ''' </summary>
    Private Sub chk_Imms_Checked(sender As Object, e As System.Windows.RoutedEventArgs) Handles chk_ImmsNextDue.Checked, chk_ImmsNonComp.Checked, chk_ImmsNoRecs.Checked
        lbl_NoImms.Visibility = SetVisibility("I")
    End Sub

    Private Sub chk_Imms_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles chk_ImmsNextDue.GotFocus, chk_ImmsNoRecs.GotFocus, chk_ImmsNonComp.GotFocus
        Dim dispText As String = ""
        ' The help text is chosen by the checkbox's XAML Name, so renaming a box in XAML requires
        ' matching this string. A name that does not match leaves the help area blank.
        Dim strName As String = CType(sender, CheckBox).Name
        If strName = "chk_ImmsNextDue" Then 'NextDue
            dispText = "This selects students that have Next Due designations."
        ElseIf strName = "chk_ImmsNoRecs" Then 'No Recs
            dispText = "This selects students that have no imms. records."
        ElseIf strName = "chk_ImmsNonComp" Then 'Non-Compliant
            dispText = "This selects students that have no non-compliant imms. records."
        Else 'shouldn't get here
            dispText = ""
        End If
        DisplayInfo.Text = dispText
    End Sub

    Private Sub chk_Imms_Unchecked(sender As Object, e As System.Windows.RoutedEventArgs) Handles chk_ImmsNextDue.Unchecked, chk_ImmsNoRecs.Unchecked, chk_ImmsNonComp.Unchecked
        lbl_NoImms.Visibility = SetVisibility("I")
    End Sub

    Private Sub chk_Scrns_Checked(sender As Object, e As System.Windows.RoutedEventArgs) Handles chk_Scr_Acanth.Checked, chk_Scr_Dental.Checked, chk_Scr_Drug.Checked, chk_Scr_Failed.Checked, chk_Scr_Failed_Open.Checked, chk_Scr_HeadLice.Checked, chk_Scr_Hearing.Checked, chk_Scr_HtWt.Checked, chk_Scr_NoRecs.Checked, chk_Scr_Open.Checked, chk_Scr_Referred.Checked, chk_Scr_Referred_Open.Checked, chk_Scr_Rescreen.Checked, chk_Scr_Rescreen_Open.Checked, chk_Scr_Spinal.Checked, chk_Scr_Vision.Checked
        ' Any change among the sixteen screening boxes re-evaluates the combined rule in
        ' SetVisibility.
        lbl_NoScrns.Visibility = SetVisibility("S")
    End Sub

    Private Sub chk_Scrns_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles chk_Scr_Acanth.GotFocus, chk_Scr_Dental.GotFocus, chk_Scr_Drug.GotFocus, chk_Scr_Failed.GotFocus, chk_Scr_Failed_Open.GotFocus, chk_Scr_HeadLice.GotFocus, chk_Scr_Hearing.GotFocus, chk_Scr_HtWt.GotFocus, chk_Scr_NoRecs.GotFocus, chk_Scr_Open.GotFocus, chk_Scr_Referred.GotFocus, chk_Scr_Referred_Open.GotFocus, chk_Scr_Rescreen.GotFocus, chk_Scr_Rescreen_Open.GotFocus, chk_Scr_Spinal.GotFocus, chk_Scr_Vision.GotFocus
        Dim dispText As String = ""
        ' Matches by control Name in the same way as the imms handler; a box with no matching name
        ' gets blank help text.
        Dim strName As String = CType(sender, CheckBox).Name
        If strName = "chk_Scr_Vision" Then
            dispText = "This selects Vision screening records for the report."
        ElseIf strName = "chk_Scr_Hearing" Then
            dispText = "This selects Hearing screening records for the report."
        ElseIf strName = "chk_Scr_HtWt" Then
            dispText = "This selects Height/Weight screening records for the report."
        ElseIf strName = "chk_Scr_Spinal" Then
            dispText = "This selects Spinal screening records for the report."
        ElseIf strName = "chk_Scr_Acanth" Then
            dispText = "This selects Acanthosis screening records for the report."
        ElseIf strName = "chk_Scr_Dental" Then
            dispText = "This selects Dental screening records for the report."
        ElseIf strName = "chk_Scr_HeadLice" Then
            dispText = "This selects Head Lice screening records for the report."
        ElseIf strName = "chk_Scr_Drug" Then
            dispText = "This selects Drug screening records for the report."
        ElseIf strName = "chk_Scr_NoRecs" Then
            dispText = "This selects students that have no screening records."
        ElseIf strName = "chk_Scr_Open" Then
            dispText = "This selects students that have screening records marked as Open."
        ElseIf strName = "chk_Scr_Failed" Then
            dispText = "This selects students that have screening records marked as Failed."
        ElseIf strName = "chk_Scr_Referred" Then
            dispText = "This selects students that have screening records marked as Referred."
        ElseIf strName = "chk_Scr_Rescreen" Then
            dispText = "This selects students that have screening records marked as Rescreen."
        ElseIf strName = "chk_Scr_Failed_Open" Then
            dispText = "This selects students that have screening records marked as Failed AND Open."
        ElseIf strName = "chk_Scr_Referred_Open" Then
            dispText = "This selects students that have screening records marked as Referred AND Open."
        ElseIf strName = "chk_Scr_Rescreen_Open" Then
            dispText = "This selects students that have screening records marked as Rescreen AND Open."
        Else 'shouldn't get here
            dispText = ""
        End If
        DisplayInfo.Text = dispText
    End Sub

    Private Sub chk_Scrns_Unchecked(sender As Object, e As System.Windows.RoutedEventArgs) Handles chk_Scr_Acanth.Unchecked, chk_Scr_Dental.Unchecked, chk_Scr_Drug.Unchecked, chk_Scr_Failed.Unchecked, chk_Scr_Failed_Open.Unchecked, chk_Scr_HeadLice.Unchecked, chk_Scr_Hearing.Unchecked, chk_Scr_HtWt.Unchecked, chk_Scr_NoRecs.Unchecked, chk_Scr_Open.Unchecked, chk_Scr_Referred.Unchecked, chk_Scr_Referred_Open.Unchecked, chk_Scr_Rescreen.Unchecked, chk_Scr_Rescreen_Open.Unchecked, chk_Scr_Spinal.Unchecked, chk_Scr_Vision.Unchecked
        lbl_NoScrns.Visibility = SetVisibility("S")
    End Sub

#End Region

    ''' <summary>
    ''' Returns Visible, which shows the "none selected" label, unless the group has a usable
    ''' selection. Any typ other than "I" or "S" returns Visible.
    ''' </summary>
    Private Function SetVisibility(typ As String) As Visibility
        Dim vis As Visibility = Visibility.Visible
        Select Case typ
            Case "I"
                ' One checked imms box is enough to hide the imms label.
                If chk_ImmsNonComp.IsChecked OrElse chk_ImmsNoRecs.IsChecked OrElse chk_ImmsNextDue.IsChecked Then
                    vis = Visibility.Hidden
                End If
            Case "S"
                ' Screenings need at least one type and at least one status. For example, Vision
                ' alone leaves the label visible, while Vision plus Open hides it.
                If (chk_Scr_Acanth.IsChecked OrElse chk_Scr_Drug.IsChecked OrElse chk_Scr_Dental.IsChecked OrElse chk_Scr_HeadLice.IsChecked OrElse chk_Scr_Hearing.IsChecked OrElse chk_Scr_HtWt.IsChecked OrElse chk_Scr_Spinal.IsChecked OrElse chk_Scr_Vision.IsChecked) AndAlso (chk_Scr_NoRecs.IsChecked OrElse chk_Scr_Open.IsChecked OrElse chk_Scr_Failed.IsChecked OrElse chk_Scr_Rescreen.IsChecked OrElse chk_Scr_Referred.IsChecked OrElse chk_Scr_Failed_Open.IsChecked OrElse chk_Scr_Rescreen_Open.IsChecked OrElse chk_Scr_Referred_Open.IsChecked) Then
                    vis = Visibility.Hidden
                End If
        End Select
        Return vis
    End Function

End Class
