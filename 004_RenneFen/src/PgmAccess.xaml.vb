Option Compare Text

Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Documents
Imports System.Windows.Input
Imports System.Windows.Media
Imports NAV4_DBAcc
Imports DorvaLor

Partial Public Class PgmAccess
    ''' <summary>
    ''' Last window top, left, height and width. The LocationChanged and SizeChanged handlers keep
    ''' them current, and the Closing handler hands them to Generic.SetWindowValues under the same
    ''' "PgmAccess" key that the constructor passes to Generic.SetWindow.
    ''' </summary>
    Private lastTop As Integer = 0
    Private lastLeft As Integer = 0
    Private lastHt As Integer = 0
    Private lastWid As Integer = 0

    ''' <summary>
    ''' The user record that the editing controls read from and write into. DisplayData replaces it
    ''' with the record for the chosen initials and school, and the text box, combo box and tree
    ''' handlers change its fields and set Modified. cmd_Update copies its values onto every checked
    ''' initials/school pair. ClearForm and set_Initials reset it to an empty record.
    ''' </summary>
    Private curRec As New NA_User                           ' # current record
    ''' <summary>
    ''' Computed while the field initializers run, before the constructor body, so allSchls is read
    ''' at that moment. The same clause is reused each time NA_Users is cleared and reloaded after
    ''' an add or delete, and with True it always includes school 999.
    ''' </summary>
    Private schlsList As String = Get_Users_SelectClause(True)  ' # list of schools that user has access to administer
    ''' <summary>
    ''' Set by DisplayData when the displayed initials equal NurseInits or "SYS", ignoring case.
    ''' </summary>
    Private isMainNurse As Boolean = False
    ''' <summary>
    ''' Set after any add or delete of user rows. On closing it makes the form send "Init" to an
    ''' open Admin window through that window's Remote_Cmd property.
    ''' </summary>
    Private didAddDel As Boolean = False                    '#This setting causes Admin.Remote_Cmd to get set to Init
    ''' <summary>
    ''' "SYS" when the form lists schools, otherwise the local school's nurse initials. DisplayData
    ''' compares the current record against it.
    ''' </summary>
    Private NurseInits As String = ""                       '#save Main Nurse's initials
    ''' <summary>
    ''' True once a field of curRec has been edited but not yet written, and the Closing handler
    ''' asks before discarding such changes. cmd_Update, ClearForm and a successful delete clear it.
    ''' </summary>
    Private Modified As Boolean = False

    ''' <summary>
    ''' Starts True so the handlers that test it (initials focus loss and the access-type radio
    ''' buttons) ignore events raised while the window is built. Loaded sets it False, and Closing
    ''' sets it True again before its final work.
    ''' </summary>
    Private StartUp_Shutdown As Boolean = True
    ''' <summary>
    ''' True when the school column is visible (administrator, or more than one school). Several
    ''' handlers require a checked school only in this mode. Single-school mode keeps one hidden
    ''' item for the local school instead.
    ''' </summary>
    Private schoolsAreDisplayed As Boolean = False

    ''' <summary>
    ''' Item lists bound to lv_Initials and lv_Schools. Initials rows show "INITIALS - Name" and are
    ''' matched by their first word; school rows carry the school number in Key.
    ''' </summary>
    Private disp_SL_Initials As New dispSimpleList
    Private disp_SL_Schools As New dispSimpleList

    Public Sub New()
        InitializeComponent()
        Generic.SetWindow("PgmAccess", Me)
    End Sub

#Region " Form-level Events "
    '#This routine handles the closing of the form
    Private Sub PgmAccess_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' A static flag is shared by every call of this handler. It stops a second Closing event,
        ' raised while the first is still running, from repeating these steps, and Finally clears
        ' it.
        Static SafeGuard As Boolean
        If (SafeGuard) Then Return

        Try
            SafeGuard = True
            ' Moving focus to the initials list makes the focused text box or combo box raise its
            ' lost-focus event first. A pending name or password edit is therefore stored into
            ' curRec, and sets Modified, before the test below reads it.
            lv_Initials.Focus()
            SafeNativeMethods.Do_Events()
            If (Modified) Then
                Dim Msg As String
                Msg = "Changes have been made to a user's record, " & CRLF & _
                        "but have not yet been updated." & CRLF & CRLF
                Msg &= "To exit without updating these changes, press 'Yes'." & CRLF
                Msg &= "To stay in the form and updatee the changes, press 'No'."

                Dim rslt As MessageBoxResult
                ' The default button is No, so pressing Enter keeps the form open. Answering No
                ' cancels the close and leaves the unsaved curRec changes in place.
                rslt = MessageBox.Show(Msg, "Exit Without Saving?", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No)
                If (MessageBoxResult.No = rslt) Then
                    e.Cancel = True
                    Return
                End If

            End If

            ' Set before the remaining work so that focus handlers testing this flag do nothing
            ' while the window is torn down.
            StartUp_Shutdown = True

            If (didAddDel) Then
                ' A negative index means no Admin window was found, and then nothing is sent.
                Dim idx As Integer = CntrlHelpers.Get_Form_Index("Admin")
                If (idx >= 0) Then
                    CType(My.Application.Windows.Item(idx), Admin).Remote_Cmd = "Init"
                End If
            End If

            ' For administrators, the user collection is reloaded with the argument 999 and passed
            ' through Generic.AssurePgmAccessUp2Date before the window closes.
            If (NA_Globals.IsAdministrator) Then
                NA_Users.Get_Users(CShort(999))

                Generic.AssurePgmAccessUp2Date(NA_Users)
            End If

            ' These are the values last captured by the location and size handlers, each already
            ' reduced modulo 10000.
            Generic.SetWindowValues("PgmAccess", lastHt, lastWid, lastTop, lastLeft)

        Catch ex As Exception
            ' The return value of HandleError decides whether the exception is thrown on; when
            ' rethrow is False the close proceeds.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_and_Notify, 235486, _
                        "Error when closing PgmAccess form", ex, _
                        "Please notify Nurse's Aide Support about this error.", _
                        "PgmAccess:FormClosed")
            If (rethrow) Then Throw

        Finally
            ' Cleared in Finally, so a close that was cancelled (e.Cancel set, then Return) can be
            ' attempted again later.
            SafeGuard = False

        End Try

    End Sub

    '#This routine initializes the form
    Private Sub PgmAccess_Loaded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        ' SvPt records the last step reached, and the error message includes it as the location.
        ' For example, a failure in the schools query reports "location=9".
        Dim SvPt As Integer

        Try
            StartUp_Shutdown = False

            SvPt = 1
            ' The tree is built before any user is shown; later RefreshAccess calls only recolor
            ' the nodes created here.
            BuildTree()

            SvPt = 2
            If (uiTrace) Then Logit.LogMulti("PgmAccess:Load: CurrentUser=" & CurrentUser.ToString & "; # schools=" & numSchools.ToString)
            ' The school column is shown for an administrator or whenever more than one school is
            ' known; otherwise the form works with Lcl_School alone.
            If (CurrentUser = UserType.Administrator OrElse 1 < numSchools) Then
                SvPt = 3
                schoolsAreDisplayed = True

                ' A star width of 1 gives the school list its share of the grid, while the other
                ' branch sets 0 to collapse it.
                grd_Inits_Schl.ColumnDefinitions.Item(1).Width = New GridLength(1, GridUnitType.Star)

                NurseInits = "SYS"
                ' Clearing first makes the users selected by schlsList replace any earlier
                ' contents rather than add to them.
                NA_Users.Clear()
                NA_Users.Load_col(schlsList)

                SvPt = 4
                Generic.AssurePgmAccessUp2Date(NA_Users)

                '#Get the schools that should be displayed. Note: this object/method may not return any values if user is Admin.
                SvPt = 5
                ' Builds a comma list of the distinct School_No values among the loaded users, in
                ' the order they are first met. Non-administrators skip school 999 rows. Example:
                ' users at schools 3, 7, 3 and 999 give "3, 7" for a non-administrator.
                Dim whereClause As String = ""
                Dim schls As New List(Of Short)
                Dim i As Integer

                For i = 0 To NA_Users.Count() - 1
                    If (CurrentUser <> UserType.Administrator) Then
                        If (NA_Users(i).School_No = 999) Then Continue For
                    End If

                    If Not schls.Contains(NA_Users(i).School_No) Then
                        schls.Add(NA_Users(i).School_No)

                        If (0 < whereClause.Length) Then whereClause = whereClause & ", "
                        whereClause = whereClause & NA_Users(i).School_No.ToString() '#allows conversion to string
                    End If
                Next

                ' For an administrator, an empty list or a single school is widened to every
                ' school from 1 through 999; otherwise the list found above is used. Example: an
                ' administrator whose users are all at school 5 gets "School_No Between 1 and
                ' 999", while schools 3 and 7 give "School_No IN(3, 7)".
                If ((0 >= whereClause.Length) OrElse (False = whereClause.Contains(","))) AndAlso (CurrentUser = UserType.Administrator) Then
                    whereClause = "School_No Between 1 and 999"
                Else
                    whereClause = "School_No IN(" & whereClause & ")"
                End If

                SvPt = 9
                Dim rslt As New Collection(Of String)
                ' Each returned string begins with the school number formatted "##0", which
                ' First_Word and ParseInt read back as the item's Key. A string whose first word
                ' is not a number gets Key -1.
                Load_col_from_Tbl(NA_Globals.DBType, rslt, "Schools", "School_No", "School_Name", whereClause, "##0")

                For i = 0 To (rslt.Count - 1)
                    disp_SL_Schools.Add(New dispSimpleItem)

                    Dim x = disp_SL_Schools.Item(disp_SL_Schools.Count - 1)
                    x.Key = ParseInt(GenTools.First_Word(rslt.Item(i)), -1)

                    ' School 999 shows as "[Archived]" instead of its table text.
                    ' setChecks_Schools never checks this key, or key 0, when all schools are
                    ' checked.
                    If (999 = x.Key) Then
                        x.Text = "[Archived]"
                    Else
                        x.Text = rslt.Item(i)
                    End If
                Next

                lv_Schools.ItemsSource = disp_SL_Schools
                disp_SL_Schools.AllEnabled(lv_Schools) = True
                ' Scrolls to the first selected school, if any is selected after AllEnabled; -1
                ' means none is selected.
                i = disp_SL_Schools.FirstSelectedIndex
                If (-1 < i) Then
                    lv_Schools.ScrollIntoView(Me.disp_SL_Schools.Item(i))
                End If

                If (uiTrace) Then Logit.LogMulti("PgmAccess:Load: # schools displayed=" & disp_SL_Schools.Count().ToString)

                SvPt = 11
                ' Setting curUser to 0 makes the first loaded user become curRec further down,
                ' provided NA_Users is not empty.
                curUser = 0
            Else
                SvPt = 13
                ' Single-school mode uses one item for the local school, already checked and
                ' selected. Adds and updates therefore target that school even though the list is
                ' hidden.
                disp_SL_Schools.Add(New dispSimpleItem)
                With disp_SL_Schools.Item(0)
                    .IsChecked = True
                    .IsSelected = True
                    .Key = Lcl_School.School_No
                    .Text = Lcl_School.School_No.ToString & " - "
                End With

                schoolsAreDisplayed = False

                grd_Inits_Schl.ColumnDefinitions.Item(1).Width = New GridLength(0, GridUnitType.Star)

                NurseInits = Lcl_School.Nurse_Initials
            End If

            SvPt = 14
            If (uiTrace) Then Logit.LogMulti("PgmAccess:Load: schoolsAreDisplayed=" & schoolsAreDisplayed.ToString())

            ' Setting this raises chk_Active_Checked when the box was unchecked, and that handler
            ' runs set_Initials to fill the initials list from NA_Users.
            chk_Active.IsChecked = True

            SvPt = 15
            ' StartUp_Shutdown is already False here. If this changes the button's state, its
            ' Checked handler rebuilds the tree and recolors it from curRec.
            opt_AccType_0.IsChecked = True

            ' The position combo box is filled from Lists rows whose Section_Name is
            ' 'User_Position'.
            Dim sql As String = "Section_Name = 'User_Position'"
            cbo_Load_from_Tbl(NA_Globals.DBType, Me.cbo_Position, "Lists", "Key_Value", "", sql)

            ' A curUser outside 0 to Count-1, which includes an empty NA_Users, leaves an empty
            ' record instead.
            If (-1 < curUser AndAlso curUser < NA_Users.Count()) Then
                SvPt = 16
                curRec = NA_Users(curUser)
            Else
                SvPt = 17
                curRec = New NA_User
            End If

            SvPt = 18

        Catch ex As Exception
            If uiTrace Then Logit.LogMulti("PgmAccess:Load: Error=" & ex.Message)

            ' With Log_and_Continue the form stays open with whatever was loaded before the
            ' failing step, unless HandleError asks for a rethrow.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_and_Continue, 235533, _
                            "Error while initializing Program Access form (location=" & SvPt.ToString & ").", ex, _
                            "Please notify Nurse's Aide Support about this error.", _
                            "PgmAccess:Load")
            If (rethrow) Then Throw

        End Try

    End Sub

    '#################################################################################################################################
    '#This routine attempts to disable the Control-Enter key combination
    Private Sub Form_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        Try
            ' Modifiers must equal Control alone, so Ctrl+Shift+Enter passes through. Because this
            ' runs at the preview stage, marking it handled keeps the Enter from reaching any
            ' control in the window.
            If ((ModifierKeys.Control = e.KeyboardDevice.Modifiers) AndAlso (Key.Enter = e.Key)) Then
                SoundBeep()
                e.Handled = True
            End If

        Catch ex As Exception
            Put2LogFile("PgmAccess_PreviewKeyDown: Error - " & ex.Message)

        End Try

    End Sub

    Private Sub Form_LocationChanged(sender As Object, e As System.EventArgs) Handles Me.LocationChanged
        ' Positions are reduced modulo 10000 before conversion; for example, a Top of 12345.4 is
        ' stored as 2345. CInt rounds to the nearest integer, and halves go to the even value.
        lastTop = CInt(Me.Top Mod 10000)
        lastLeft = CInt(Me.Left Mod 10000)
    End Sub

    Private Sub Form_SizeChanged(sender As Object, e As System.Windows.SizeChangedEventArgs) Handles Me.SizeChanged
        ' The actual size gets the same reduction, and these fields are saved when the form
        ' closes.
        lastHt = CInt(Me.ActualHeight Mod 10000)
        lastWid = CInt(Me.ActualWidth Mod 10000)
    End Sub

#End Region

#Region " Command Button(s) Events "

    '#This command button allows a new set of initials to be added
    Private Sub cmd_Add_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles cmd_Add.Click
        ' A new user needs at least one target school. In single-school mode the hidden local
        ' school item is used instead, so this check applies only when the list is shown.
        If (schoolsAreDisplayed) AndAlso (0 = disp_SL_Schools.CountChecked()) Then
            SoundBeep()
            ShowMsg("Please put a check mark in front of at least one" & CRLF & _
                "school in order to add a new user.", "Incomplete Specification")
            Return
        End If

        ' Set2Add clears the text boxes, makes the initials box editable and focuses it. The new
        ' records are created only when that box loses focus.
        Set2Add(True)

        ' Unchecks and deselects every initials row so that a later DisplayData or update does not
        ' pick up an earlier selection. Refresh redraws the rows because the items are changed
        ' directly.
        For i = 0 To (disp_SL_Initials.Count - 1)
            With disp_SL_Initials.Item(i)
                .IsChecked = False
                .IsSelected = False
            End With
        Next

        lv_Initials.Items.Refresh()
    End Sub

    '#This button allows the quick setting of all access values to full
    Private Sub cmd_AllPrivs_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles cmd_AllPrivs.Click
        ' Replaces curRec's access string with the full-privilege literal and recolors the tree
        ' from it. The change stays in memory until cmd_Update runs with the privileges box
        ' checked.
        SetAccessPrivs(True)
        RefreshAccess(curRec.Access_Level)
        Modified = True

    End Sub

    '#This command button cancels the process of adding a new user/set of initials
    Private Sub cmd_CancelAdd_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles cmd_CancelAdd.Click
        ' Restores the Add button and the read-only initials box and unchecks all four update
        ' boxes; any text typed so far stays in the boxes.
        Set2Add(False)
    End Sub

    '#This command button clears all of the fields for the next user
    Private Sub cmd_Clear_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles cmd_Clear.Click
        ' ClearForm resets both lists' checks, the header counts, the edit boxes, curRec and the
        ' update boxes.
        ClearForm()
    End Sub

    '#This routine allows the user to delete all the occurrences of the selected initials (and unrelated set of schools)
    Private Sub cmd_DelUser_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles cmd_DelUser.Click
        ' The counts are taken before confirming so that the message can say, for example, "delete
        ' 2 users at 1 school?". Each checked pair of initials and school is then handled
        ' separately.
        Dim InitsChecked As Integer = disp_SL_Initials.CountChecked()
        Dim SchlChecked As Integer = disp_SL_Schools.CountChecked()
        Dim didDelete As Boolean = False

        If (0 = InitsChecked) Then
            Dim Msg As String = "Please select at least one user before you try to delete."
            ShowMsg(Msg, "No User(s) Specified")
            Return
        End If

        If (0 = SchlChecked) Then
            Dim Msg As String = "Please select at least one school before you try to delete."
            ShowMsg(Msg, "No School(s) Specified")
            Return
        End If

        Dim MsgBoxResult As MessageBoxResult
        Dim sMsg As String

        ' IIf returns Object, so ToString turns the plural suffix back into text: a count of 1
        ' gives "user" and 2 gives "users".
        sMsg = "Are you sure you want to delete " & InitsChecked.ToString & " user" & IIf(1 = InitsChecked, "", "s").ToString & CRLF
        sMsg = sMsg & "at " & SchlChecked.ToString & " school" & IIf(1 = SchlChecked, "", "s").ToString & "?"
        MsgBoxResult = MessageBox.Show(sMsg, "Verify Delete", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No)
        If (MsgBoxResult <> MessageBoxResult.Yes) Then Return

        For i = 0 To (disp_SL_Initials.Count - 1)
            ' Rows whose text starts with "***" are the "[Generic]" row that set_Initials appends,
            ' so that row is never deleted.
            If (disp_SL_Initials.Item(i).IsChecked) AndAlso (Not disp_SL_Initials.Item(i).Text.StartsWith("***")) Then
                For j = 0 To (disp_SL_Schools.Count - 1)
                    If (disp_SL_Schools.Item(j).IsChecked) Then
                        '#Check whether the initials are in use at the specified school#
                        '#If so, tell the user and skip the delete at that school
                        '#Otherwise, delete the record at that school

                        Dim cnts As String = Check4Delete(CShort(disp_SL_Schools.Item(j).Key), GenTools.First_Word(disp_SL_Initials.Item(i).Text))
                        ' Check4Delete returns an empty string only when every count was zero. Any
                        ' other text, whether counts or a query error, blocks the delete at this
                        ' school and is shown together with a hint.
                        If 0 < cnts.Length Then
                            sMsg = cnts & CRLF & CRLF
                            sMsg = sMsg & "The initials '" & GenTools.First_Word(disp_SL_Initials.Item(i).Text) & "' cannot be deleted" & CRLF
                            sMsg = sMsg & CRLF & CRLF & "for school #" & disp_SL_Schools.Item(j).Key.ToString & "." & CRLF & CRLF
                            sMsg = sMsg & "Hint: To prevent this name from displaying" & CRLF
                            sMsg = sMsg & "in the various lists of users, edit the" & CRLF
                            sMsg = sMsg & "name to start with a period (.), as in" & CRLF
                            sMsg = sMsg & "      "
                            ' The hint suggests the display name with a leading period, which
                            ' set_Initials treats as inactive. Example: "AB - Smith" gives delName
                            ' "Smith" and the hint ".Smith"; a name already starting with "." is
                            ' shown unchanged.
                            Dim delName As String = disp_SL_Initials.Item(i).Text
                            If (-1 < delName.IndexOf(" - ")) Then delName = delName.Substring(delName.IndexOf(" - ") + 3)
                            If Not delName.StartsWith(".") Then sMsg = sMsg & "."
                            sMsg = sMsg & delName
                            ShowMsg(sMsg, "Initials in Use")

                        Else
                            ' Deletes by school and initials. Doubling any single quote keeps
                            ' initials that contain an apostrophe inside the SQL literal.
                            sMsg = "Delete From Users Where School_No = " & disp_SL_Schools.Item(j).Key.ToString
                            sMsg = sMsg & " And Initials ='" & Replace(GenTools.First_Word(disp_SL_Initials.Item(i).Text), "'", "''") & "'"

                            Try
                                Dim rc As Integer = 0
                                Dim cnt As Long = 0

                                ' rc is the return code set by Run_SQL_Cmd, and any value other
                                ' than 0 is treated as failure.
                                DB_Access.Run_SQL_Cmd(NA_Globals.DBType, sMsg, rc, cnt, 2)
                                If (0 <> rc) Then
                                    sMsg = "Failed to delete the initials; rc = " & rc.ToString
                                    ShowMsg(sMsg, "Error Deleting Initials")
                                    ' The first failure skips every remaining pair. didDelete
                                    ' stays as it was, so deletes done before the failure are
                                    ' still reloaded below.
                                    GoTo DeleteDone
                                Else
                                    didDelete = True
                                End If

                            Catch ex As Exception
                                sMsg = "Failed to delete the initials; error = " & ex.Message
                                ShowMsg(sMsg, "Error Deleting Initials")
                                GoTo DeleteDone
                            End Try

                        End If
                    End If
                Next
            End If
        Next

DeleteDone:
        ' After at least one delete, the users are reloaded with the clause used at load time and
        ' the initials list is rebuilt with the current Active/Inactive filter. set_Initials also
        ' runs ClearForm, which resets curRec.
        If didDelete Then
            didAddDel = True

            NA_Users.Clear()
            NA_Users.Load_col(schlsList)
            Generic.AssurePgmAccessUp2Date(NA_Users)

            set_Initials(-1, -1)

            txt_Initials.Text = ""
            txt_Name.Text = ""
            txt_Password.Text = ""
            cbo_Position.SelectedIndex = -1

            Modified = False
        End If

    End Sub

    '#This command button exit the PgmAccess form
    Private Sub cmd_Exit_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles cmd_Exit.Click
        Me.Close()
    End Sub

    '#This button allows the quick setting of most (not all) access values to full
    Private Sub cmd_RptPrivs_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles cmd_RptPrivs.Click
        ' Starts from curRec's level with every 1 and 2 digit turned into 0, then grants level 1
        ' to the five keys below through clsPgmAccs. Example: "App_2 CV_22110" first becomes
        ' "App_0 CV_00000" before the grants are applied.
        SetAccessPrivs(False)

        Dim ap As New clsPgmAccs

        ap.AccessLevel = curRec.Access_Level
        ap.SetAccess("tApp", 1)
        ap.SetAccess("tADM", 1)
        ap.SetAccess("tADM_Reports", 1)
        ap.SetAccess("tADM_Selections", 1)
        ap.SetAccess("tADM_GroupChanges", 1)

        ' clsPgmAccs returns the rebuilt access string, and assigning it back is what stores the
        ' grants in curRec.
        curRec.Access_Level = ap.AccessLevel

        ap = Nothing

        RefreshAccess(curRec.Access_Level)
        Modified = True

    End Sub

    '#This routine will update the selected fields for the selected user records
    Private Sub cmd_Update_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles cmd_Update.Click
        ' Checks run in this order: at least one initials row, then a school (or the hidden local
        ' school in single-school mode), then at least one field to update. Only then is the user
        ' asked to confirm.
        Dim InitsChecked As Integer = disp_SL_Initials.CountChecked()
        Dim Msg As String
        Dim SchlChecked As Integer

        If (0 = InitsChecked) Then
            SoundBeep()
            Msg = "Please put a check mark in front of at least one" & CRLF
            Msg = Msg & "user's initials in order to perform an update."
            ShowMsg(Msg, "Incomplete Selection")
            Return
        End If

        SchlChecked = disp_SL_Schools.CountChecked()
        If (0 = SchlChecked) Then
            If (schoolsAreDisplayed) Then
                SoundBeep()
                Msg = "Please put a check mark in front of at least one" & CRLF
                Msg = Msg & "school in order to perform an update."
                ShowMsg(Msg, "Incomplete Selection")
                Return
            Else
                ' In single-school mode with nothing checked, the hidden item is checked and keyed
                ' to the local school. SchlChecked becomes -1 so that the confirmation text leaves
                ' out the school count.
                With disp_SL_Schools.Item(0)
                    .IsChecked = True
                    .Key = Lcl_School.School_No
                End With
                SchlChecked = -1
            End If
        End If

        If Not (chk_Update_0.IsChecked OrElse chk_Update_1.IsChecked OrElse chk_Update_2.IsChecked OrElse chk_Update_3.IsChecked) Then
            SoundBeep()
            Msg = "Please put a check mark in at least one check box" & CRLF
            Msg = Msg & "in the Update column."
            ShowMsg(Msg, "Incomplete Specification")
            Return
        End If

        Msg = "You have selected "
        If (1 = InitsChecked) Then
            Msg = Msg & "1 user"
        Else
            Msg = Msg & InitsChecked.ToString & " users"
        End If
        If SchlChecked <> -1 Then
            If (1 = SchlChecked) Then
                Msg = Msg & " at 1 school"
            Else
                Msg = Msg & " at " & SchlChecked.ToString & " schools"
            End If
        End If
        Msg = Msg & " to be updated." & CRLF
        Msg = Msg & "The following fields will be updated:" & CRLF
        If (chk_Update_0.IsChecked) Then Msg = Msg & "      Program and Report privileges" & CRLF
        If (chk_Update_1.IsChecked) Then Msg = Msg & "      User's name" & CRLF
        If (chk_Update_2.IsChecked) Then Msg = Msg & "      Password" & CRLF
        If (chk_Update_3.IsChecked) Then Msg = Msg & "      Position" & CRLF
        Msg = Msg & CRLF & " If this is what you want to do, press 'OK'." & CRLF
        Msg = Msg & " If this isn't exactly right, press 'Cancel'."

        ' The default is Cancel, and only OK continues. Example text: "You have selected 2 users
        ' at 3 schools to be updated."
        Dim rsp = MessageBox.Show(Msg, "Verify Update", MessageBoxButton.OKCancel, MessageBoxImage.Question, MessageBoxResult.Cancel)
        If (rsp = MessageBoxResult.Cancel) Then Return

        Try
            Dim rcds2Update As Integer = 0
            ' Makes the self-lockout warning appear once per update, even when those initials are
            ' checked at several schools.
            Dim mainPgmAccessWarnng = True
            Dim initChk As String
            Dim rcd As NA_User
            Dim AddToNA_UsersList As Boolean

            '#Now, retrieve the userid and school field values and update the rest of the fields that were specified earlier
            For i = 0 To (disp_SL_Initials.Count - 1)
                ' Each checked initials row that has text is paired with each checked school whose
                ' Key is positive. Schools are walked from the last item to the first.
                If (disp_SL_Initials.Item(i).IsChecked) AndAlso (0 < disp_SL_Initials.Item(i).Text.Length) Then
                    For j = (disp_SL_Schools.Count - 1) To 0 Step -1
                        If (disp_SL_Schools.Item(j).IsChecked) AndAlso (0 < disp_SL_Schools.Item(j).Key) Then
                            initChk = GenTools.First_Word(disp_SL_Initials.Item(i).Text)

                            '#Find or create the specified record in the collection
                            rcd = NA_Users.Find_Rec(disp_SL_Schools.Item(j).Key, initChk, True)

                            ' Find_Rec is called with True as its third argument. A returned
                            ' record whose initials or school differ from the request counts as
                            ' new. That choice decides between DB_AddRec and DB_UpdRec and whether
                            ' the record joins NA_Users.
                            AddToNA_UsersList = (rcd.Initials <> initChk) OrElse _
                                                (rcd.School_No <> disp_SL_Schools.Item(j).Key)

                            rcd.Initials = initChk
                            rcd.School_No = CShort(disp_SL_Schools.Item(j).Key)

                            With curRec
                                If (chk_Update_0.IsChecked) Then
                                    ' When the row's initials equal NA_Globals.NursesInitials, the
                                    ' new access string must still give WRITE on "tADM_System".
                                    ' Otherwise this pair is skipped without being counted, so
                                    ' those initials cannot lose access to this form.
                                    If (rcd.Initials = NA_Globals.NursesInitials) Then
                                        Dim ap As New clsPgmAccs

                                        ap.AccessLevel = .Access_Level

                                        If ap.GetAccess("tADM_System") <> NA3_Util.UserAccess_Type.WRITE Then
                                            If mainPgmAccessWarnng Then
                                                mainPgmAccessWarnng = False
                                                SoundBeep()
                                                Msg = "You may not exclude yourself from using this Passwords/Access form,"
                                                Msg = Msg & " which the current privileges would enable." & CRLF & CRLF
                                                Msg = Msg & "Your record(s) will not be updated."
                                                ShowMsg(Msg, "Invalid Operation")
                                            End If

                                            ' Continue For applies to the innermost loop, the
                                            ' school loop, so the same initials go on to the next
                                            ' school.
                                            Continue For

                                        End If
                                    End If

                                    rcd.Access_Level = .Access_Level
                                End If

                                ' The outer test passes whenever the box is definitely checked or
                                ' unchecked. The name is written when its box is checked or the
                                ' record is new, and only if the name box has text. A new record
                                ' with a blank name is skipped for this school, neither saved nor
                                ' counted.
                                If (chk_Update_1.IsChecked = True) OrElse (chk_Update_1.IsChecked = False) Then
                                    If (0 < txt_Name.Text.Trim.Length) AndAlso ((chk_Update_1.IsChecked = True) OrElse AddToNA_UsersList) Then
                                        rcd.User_Name = txt_Name.Text.Trim
                                        '#Update the display value
                                        disp_SL_Initials.Item(i).Text = GenTools.First_Word(disp_SL_Initials.Item(i).Text) & " - " & rcd.User_Name
                                    Else
                                        If (AddToNA_UsersList) Then Continue For
                                    End If
                                End If

                                If (chk_Update_2.IsChecked = True) OrElse (chk_Update_2.IsChecked = False) Then
                                    ' Uses curRec's password, which the password box handler keeps
                                    ' current. It is written, with a new change date, only when it
                                    ' differs from the stored one. Otherwise a record with no
                                    ' password is given "DEFAULT_PASSWORD" and a new change date.
                                    If (.Password.Trim.Length > 0) AndAlso ((chk_Update_2.IsChecked = True) OrElse AddToNA_UsersList) Then
                                        '#If the password is being changed, make sure to save the date of change
                                        If rcd.Password <> .Password Then
                                            rcd.Password = .Password
                                            rcd.PswdChangeDate = Now
                                        End If

                                    Else
                                        If (rcd.Password.Trim.Length = 0) Then
                                            rcd.Password = "DEFAULT_PASSWORD"
                                            rcd.PswdChangeDate = Now
                                        End If
                                    End If
                                End If

                                If (chk_Update_3.IsChecked = True) OrElse (chk_Update_3.IsChecked = False) Then
                                    ' The position is copied only when its box is checked and
                                    ' curRec has a non-blank position; a new record does not take
                                    ' it otherwise.
                                    If (0 < .Position.Trim.Length) AndAlso (chk_Update_3.IsChecked = True) Then
                                        rcd.Position = .Position
                                    End If
                                End If
                            End With

                            '#At this point, we have a record that has had new values saved, but needs to be updated
                            rcds2Update = rcds2Update + 1
                            ' A new record joins NA_Users before it is written to the database
                            ' below.
                            If (AddToNA_UsersList) Then NA_Users.Add(rcd)

                            ' A school number of 0 is handled as a system-wide record. Every row
                            ' with these initials is deleted, this record is added, copies at
                            ' other schools are removed from NA_Users, and Exit For stops
                            ' processing further schools for these initials.
                            If (0 = rcd.School_No) Then
                                'The record should be changed to Administrator's level
                                '       but first any existing Admin record needs to be deleted
                                Dim sql As String

                                sql = "Delete From Users Where Initials = " & GenDB.Prep_Fld(initChk)
                                DB_Access.Run_SQL_Cmd(NA_Globals.DBType, sql)
                                NA_Users.DB_AddRec(rcd)

                                ' Walks backwards so that RemoveAt does not shift items not yet
                                ' visited.
                                For k = NA_Users.Count - 1 To 0 Step -1
                                    If (0 = String.Compare(NA_Users.Item(k).Initials, initChk, StringComparison.InvariantCultureIgnoreCase)) Then
                                        '#remove any other occurrences of the non-system level of the initials
                                        If (0 <> NA_Users.Item(k).School_No) Then NA_Users.RemoveAt(k)
                                    End If
                                Next

                                Exit For

                            Else
                                ' Records that already matched are updated in place, and new ones
                                ' are inserted.
                                If (AddToNA_UsersList) Then
                                    NA_Users.DB_AddRec(rcd)
                                Else
                                    NA_Users.DB_UpdRec(rcd)
                                End If

                            End If

                        End If
                    Next
                End If
            Next

            ' Modified is cleared even when some pairs were skipped. The initials list is
            ' refreshed when the name was updated, because the display texts were rewritten above.
            Modified = False
            If (chk_Update_1.IsChecked) Then lv_Initials.Items.Refresh()

            ' Counts only the pairs that reached the write step. Pairs skipped for self-lockout or
            ' for a blank name on a new record are not included.
            Select Case (rcds2Update)
                Case 0
                    Msg = "No user records were processed!"
                Case 1
                    Msg = "One user record was processed."
                Case Else
                    Msg = rcds2Update.ToString & " user records were processed."
            End Select
            ShowMsg(Msg, "Update Results")

        Catch ex As Exception
            ' An exception ends the loops early. Pairs already written stay written, and the count
            ' message is not shown.
            Msg = "Failed to update all of the records; error = " & ex.Message
            ShowMsg(Msg, "Error Updating")
        End Try

    End Sub

#End Region

#Region " Fld Validating/Leaving Events "
    Private Sub Check_KeyPress_Text(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles txt_Initials.PreviewTextInput, txt_Name.PreviewTextInput, txt_Password.PreviewTextInput
        ' Keypress filtering for the initials, name and password boxes is shared through
        ' FldValidation.
        FldValidation.KeypressValidate_Text(sender, e)
    End Sub

    '#This routine is related to the above
    Private Sub txt_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.DependencyPropertyChangedEventArgs) Handles txt_Initials.IsMouseCaptureWithinChanged, txt_Name.IsMouseCaptureWithinChanged, txt_Password.IsMouseCaptureWithinChanged
        ' Runs on every change of mouse capture within any of the three text boxes, passing along
        ' the box that raised it.
        MouseClickInTextbox(CType(sender, TextBox))
    End Sub


    Private Sub txt_Initials_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles txt_Initials.GotFocus
        FldValidation.GotFocusTasks(txt_Initials)
        DisplayInfo.Text = "Enter this User's login initials."
    End Sub

    Private Sub txt_Initials_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_Initials.PreviewLostKeyboardFocus
        ' A static guard against reentry. Calls below such as ShowMsg, Focus and the list rebuild
        ' can move focus and raise this event again while the first call is running.
        Static SafeGuard As Boolean
        If (SafeGuard) Then Return
        ' Ignored while the form loads or closes, so focus changes during those phases create no
        ' users.
        If (StartUp_Shutdown) Then Return

        Try
            Dim newInit As String
            SafeGuard = True

            ' Initials are stored in upper case, and the box shows the converted text.
            newInit = txt_Initials.Text.ToUpper
            txt_Initials.Text = newInit

            ' Leaving the box empty ends add mode, deselects all initials and starts a fresh
            ' record.
            If (0 = newInit.Length) Then
                Set2Add(False)
                disp_SL_Initials.deSelectAll(lv_Initials)
                curRec = New NA_User
                Return
            End If

            ' "SYS" in any case and "***" are refused: DisplayData treats "SYS" as a main nurse,
            ' and cmd_DelUser skips "***" rows. Marking this preview event handled keeps focus in
            ' the box, so other initials must be typed.
            If (0 = String.Compare("SYS", newInit, True)) OrElse _
               (newInit = "***") Then

                Dim Msg As String

                Msg = "Those initials are reserved, and cannot be used." & CRLF
                Msg = Msg & "Please enter a different set of initials."
                ShowMsg(Msg, "Initials are Reserved")
                txt_Initials.Text = ""
                txt_Initials.Focus()
                e.Handled = True

                Return
            End If

            Dim initChk As String

            ' Each row's upper-cased text is tested for the new initials followed by a space.
            ' Example: "AB" matches "AB - Smith" but not "ABC - Jones". Only rows that pass the
            ' current Active/Inactive filter are checked.
            For i = 0 To (disp_SL_Initials.Count - 1)
                initChk = disp_SL_Initials.Item(i).Text.ToUpper
                If (initChk.StartsWith(newInit & " ")) Then
                    Dim Msg As String

                    Msg = "Those initials are currently being used." & CRLF
                    Msg = Msg & "Please enter a different set of initials."
                    ShowMsg(Msg, "Initials in Use")
                    txt_Initials.Text = ""

                    txt_Initials.Focus()
                    e.Handled = True
                    Return
                End If
            Next

            ' Without a checked school there is nowhere to store the initials. The message appears
            ' and nothing is added, although focus still leaves the box.
            If (schoolsAreDisplayed) AndAlso (0 = disp_SL_Schools.CountChecked()) Then
                SoundBeep()
                Dim Msg As String
                Msg = "Please put a check mark in front of at least one" & CRLF
                Msg = Msg & "school in order to add a new user."
                ShowMsg(Msg, "Incomplete Specification")
                Return
            End If

            Dim lvl As String
            Dim i2 As Integer

            ' The new user inherits the access string currently in curRec, or the default literal
            ' when curRec has none.
            lvl = curRec.Access_Level
            If (0 >= lvl.Trim.Length) Then lvl = "App_2 CV_22110 SI_22211022211 ADM_22211112211 PDA_2"

            curRec = New NA_User
            With curRec
                .School_No = -1
                .Initials = newInit
                .DateAdded = Now
                ' A blank password box is filled with "DEFAULT_PASSWORD", so the new rows always
                ' get a non-empty password.
                If (0 = txt_Password.Text.Trim.Length) Then txt_Password.Text = "DEFAULT_PASSWORD"
                .Password = txt_Password.Text.Trim
                .User_Name = "(New User)"
                .Access_Level = lvl
                .PswdChangeDate = .DateAdded
            End With

            '#Add the new set of initials to the list

            For i2 = (disp_SL_Schools.Count - 1) To 0 Step -1
                ' Writes one database row per checked school with a positive key, from the last
                ' school to the first. Each row reuses curRec with only School_No changed, and
                ' after a school 0 row no further schools are added.
                With disp_SL_Schools.Item(i2)
                    If (.IsChecked) AndAlso (.Key > 0) Then
                        curRec.School_No = CShort(.Key)
                        NA_Users.DB_AddRec(curRec)
                        If (0 = curRec.School_No) Then Exit For
                    End If
                End With
            Next

            ' After the inserts, NA_Users is reloaded from the database so that it holds the rows
            ' as stored.
            didAddDel = True
            Modified = False
            NA_Users.Clear()
            NA_Users.Load_col(schlsList)

            For i2 = 0 To (disp_SL_Initials.Count - 1)
                With disp_SL_Initials.Item(i2)
                    .IsChecked = False
                    .IsSelected = False
                End With
            Next

            ' Adds the new row checked and selected, but set_Initials below rebuilds the whole
            ' list from NA_Users. The initials therefore appear only if the reload returned them
            ' and they pass the filter. "(New User)" has no leading period, so it counts as
            ' active.
            disp_SL_Initials.Add(New dispSimpleItem(curRec.Initials & " - "))

            With disp_SL_Initials.Item(disp_SL_Initials.Count - 1)
                .IsSelected = True
                .IsChecked = True
            End With

            set_Initials(-1, -1)

            ' Finds the rebuilt row by its first word, checks and selects it, and loads it through
            ' DisplayData with an empty school item. DisplayData then checks every school that
            ' holds these initials.
            For i2 = 0 To (disp_SL_Initials.Count - 1)
                If (GenTools.First_Word(disp_SL_Initials.Item(i2).Text) = newInit) Then
                    Dim newItm As dispSimpleItem = disp_SL_Initials.Item(i2)
                    newItm.IsChecked = True
                    newItm.IsSelected = True
                    lv_Initials.Items.Refresh()
                    DisplayData(newItm, New dispSimpleItem)
                    Exit For
                End If
            Next

            ' Ends add mode and moves to the name box so the "(New User)" placeholder can be
            ' replaced. That box's handler keeps the new name only once curRec has a positive
            ' school and initials.
            Set2Add(False)

            txt_Name.Focus()

        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_and_Display, 235487, _
                    "Error when updating User's initials", ex, _
                    "Please notify Nurse's Aide Support about this error.", _
                    "PgmAccess:txt_Initials_PreviewLostKeyboardFocus")
            If (rethrow) Then Throw

        Finally
            SafeGuard = False

        End Try

    End Sub

    Private Sub txt_Name_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles txt_Name.GotFocus
        FldValidation.GotFocusTasks(txt_Name)
        DisplayInfo.Text = "Enter this User's name."
    End Sub

    Private Sub txt_Name_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_Name.PreviewLostKeyboardFocus
        ' The same static reentry guard as the other focus handlers.
        Static SafeGuard As Boolean
        If (SafeGuard) Then Return

        Try
            Dim newName As String
            Dim oldName As String

            SafeGuard = True

            newName = txt_Name.Text
            oldName = curRec.User_Name

            If (newName <> oldName) Then
                ' A name change is recorded only for a record that belongs to a school numbered
                ' above 0 and has initials; otherwise the typed text is not kept in curRec.
                If (0 < curRec.School_No) AndAlso (0 < curRec.Initials.Trim.Length) Then
                    curRec.User_Name = newName
                    Modified = True
                End If
            End If

        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_and_Display, 235488, _
                    "Error when updating User's Name", ex, _
                    "Please notify Nurse's Aide Support about this error.", _
                    "PgmAccess:txt_Name_PreviewLostKeyboardFocus")
            If (rethrow) Then Throw

        Finally
            SafeGuard = False

        End Try

    End Sub

    Private Sub txt_Password_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles txt_Password.GotFocus
        FldValidation.GotFocusTasks(txt_Password)
        DisplayInfo.Text = "Enter this User's login password."
    End Sub

    Private Sub txt_Password_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_Password.PreviewLostKeyboardFocus
        Static SafeGuard As Boolean
        If (SafeGuard) Then Return

        Try
            Dim userPw As String
            Dim recPw As String
            SafeGuard = True

            ' A blank stored password is compared as "DEFAULT_PASSWORD", so typing that value over
            ' a blank record counts as no change. A blank box keeps the stored password.
            userPw = txt_Password.Text
            recPw = curRec.Password
            If (0 = recPw.Trim.Length) Then recPw = "DEFAULT_PASSWORD"

            ' Nothing is recorded before the record has initials, for example while the form is
            ' empty.
            If curRec.Initials.Length = 0 Then Return

            If userPw.Length = 0 Then
                'No action required; Password remains unchanged
            Else
                'Password was entered; but is it a new one?
                If userPw = recPw Then
                    'Nope; no change
                Else
                    'Password was changed
                    curRec.Password = userPw
                    ' Stamps the change date when the new password is accepted; cmd_Update later
                    ' copies both values to the chosen records.
                    curRec.PswdChangeDate = Now
                    Modified = True
                End If
            End If

        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_and_Display, 235489, _
                    "Error when updating User's password", ex, _
                    "Please notify Nurse's Aide Support about this error.", _
                    "PgmAccess:txt_Password1_Validating")
            If (rethrow) Then Throw

        Finally
            SafeGuard = False

        End Try

    End Sub

    '#This routine resolves the key press event, and checks the character to see if it's acceptable
    Private Sub cbo_PreviewTextInput(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles cbo_Position.PreviewTextInput
        chk_cbo_Input(sender, e)

    End Sub

    Private Sub cbo_Position_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles cbo_Position.GotFocus
        DisplayInfo.Text = "Select a User's type/position at school."
    End Sub

    '#This routine accepts the changed value and determines whether the user position type has been changed
    Private Sub cbo_Position_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_Position.SelectionChanged
        ' Marking the event handled stops this SelectionChanged from bubbling to enclosing
        ' controls.
        e.Handled = True

        Try
            Dim newPos As String
            Dim oldPos As String

            newPos = Get_cbo_SelectedText(cbo_Position)
            oldPos = curRec.Position
            ' The comparison ignores case, so a change of case alone is not a change. Like the
            ' name handler, it stores the value only for a record with a positive school and
            ' initials.
            If (0 <> String.Compare(newPos, oldPos, StringComparison.InvariantCultureIgnoreCase)) Then
                If (0 < curRec.School_No) AndAlso (0 < curRec.Initials.Trim.Length) Then
                    curRec.Position = newPos
                    Modified = True
                End If
            End If


        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_and_Display, 235510, _
                    "Error when updating User's position", ex, _
                    "Please notify Nurse's Aide Support about this error.", _
                    "PgmAccess:cbo_Position_SelectionChanged")
            If (rethrow) Then Throw

        End Try

    End Sub

    '#Depending on which listview is targeted by the click event, we either need to call a previously
    '   existing sort routine, or we need to accept click to set/clear the check boxes and set focus
    Private Sub Listview_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        ' When e.Source is Nothing no work is done, but the event is still marked handled at the
        ' end.
        If (e.Source Is Nothing) Then
        Else
            Dim typName As String

            ' The action depends on the type name of the element actually clicked: a column header
            ' sorts, a check box updates the pairing, and anything else is ignored.
            typName = e.OriginalSource.GetType.ToString

            If typName.EndsWith("GridViewColumnHeader") Then
                '#do a list sort
                CType(sender, ListView).Tag = ""
                ' ListViewSort reads the clicked header's column binding to find the field to sort
                ' by.
                ListViewSort(sender, e)

            ElseIf typName.EndsWith("CheckBox") Then
                '#track the checked status of an initials-school combination
                Dim rcdInit As dispSimpleItem = New dispSimpleItem
                Dim rcdSch As dispSimpleItem = New dispSimpleItem

                Dim tstName As String = CType(sender, ListView).Name
                Dim i As Integer

                Select Case tstName
                    Case "lv_Schools"
                        ' Checking a school also selects it. Unchecking the last checked school
                        ' only updates the header count and stops, leaving the display as it is.
                        rcdSch = CType(CType(e.OriginalSource, CheckBox).DataContext, dispSimpleItem)

                        If (rcdSch.IsChecked) Then
                            rcdSch.IsSelected = True
                        Else
                            If (disp_SL_Schools.CountChecked() = 0) Then
                                setHeaderCounts("S")
                                Return
                            End If
                        End If

                        ' The partner initials are the selected row if it is checked, otherwise
                        ' the first checked row. With none checked, an empty item is passed and
                        ' DisplayData fills in initials from the school.
                        If (0 = disp_SL_Initials.CountChecked()) Then

                        Else
                            i = disp_SL_Initials.FirstSelectedIndex
                            If (-1 < i) AndAlso (disp_SL_Initials.Item(i).IsChecked) Then
                                rcdInit = disp_SL_Initials.Item(i)
                            Else
                                For i = 0 To (disp_SL_Initials.Count - 1)
                                    If (disp_SL_Initials.Item(i).IsChecked) Then
                                        rcdInit = disp_SL_Initials.Item(i)
                                        Exit For
                                    End If
                                Next
                            End If
                        End If

                    Case "lv_Initials"
                        ' Mirrors the school case: the clicked row, or after it is unchecked, the
                        ' first row still checked.
                        rcdInit = CType(CType(e.OriginalSource, CheckBox).DataContext, dispSimpleItem)

                        If (rcdInit.IsChecked) Then
                            rcdInit.IsSelected = True
                        Else
                            If (disp_SL_Initials.CountChecked() = 0) Then
                                setHeaderCounts("I")
                                Return
                            End If

                            For i = 0 To (disp_SL_Initials.Count - 1)
                                If (disp_SL_Initials.Item(i).IsChecked) Then
                                    rcdInit = disp_SL_Initials.Item(i)
                                    Exit For
                                End If
                            Next
                        End If

                        rcdSch = New dispSimpleItem

                        ' In single-school mode the school stays an empty item, and DisplayData
                        ' falls back to Lcl_School.
                        If schoolsAreDisplayed AndAlso (0 <> disp_SL_Schools.CountChecked()) Then
                            i = disp_SL_Schools.FirstSelectedIndex
                            If (-1 < i) AndAlso (disp_SL_Schools.Item(i).IsChecked) Then
                                rcdSch = disp_SL_Schools.Item(i)
                            Else
                                For i = 0 To (disp_SL_Schools.Count - 1)
                                    If (disp_SL_Schools.Item(i).IsChecked) Then
                                        rcdSch = disp_SL_Schools.Item(i)
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                        '       Any change in the lv_Initials selections REQUIRES that the checked items should be sorted to the top
                        Call lv_Sort(lv_Initials, "Put_Checks2Top")
                End Select

                ' DisplayData loads curRec for the pair and may check rows in the other list to
                ' show where these initials or this school appear.
                DisplayData(rcdInit, rcdSch)

            End If
        End If

        e.Handled = True

    End Sub

    '#Perform a requested sort of the items in the clicked ListView
    Private Sub ListViewSort(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        '#Get the event click route, and make sure it points to a ListView object
        '   Only need to handle the ListView Header/Label click event here

        Dim OriginalSource As GridViewColumnHeader
        Dim ColListView As ListView

        ' Each guard returns quietly, except a column with no DisplayMemberBinding, which beeps
        ' because there is no field name to sort by.
        If (e Is Nothing) Then Return

        OriginalSource = TryCast(e.OriginalSource, GridViewColumnHeader)
        If (OriginalSource Is Nothing) Then Return

        ColListView = TryCast(sender, ListView)
        If (ColListView Is Nothing) Then Return

        Dim datacol As GridViewColumn
        Dim bindColName As Binding

        datacol = OriginalSource.Column
        If (datacol Is Nothing) Then Return

        bindColName = TryCast(datacol.DisplayMemberBinding, System.Windows.Data.Binding)
        If bindColName Is Nothing Then
            SoundBeep()
            Return
        End If

        With bindColName
            ' Sorts in two passes: first by the clicked column's binding path, then with
            ' "Put_Checks2Top" to move checked rows first.
            Call lv_Sort(ColListView, .Path.Path)
            Call lv_Sort(ColListView, "Put_Checks2Top")
        End With

    End Sub

    '#This routine actually performs a number of overloaded version sorts
    Private Sub lv_Sort(ByRef lv As ListView, ByRef colName As String)
        ' Picks the list by control name. Any other ListView only beeps and is refreshed unsorted.
        Select Case lv.Name
            Case "lv_Initials"
                'Sort the items in the array
                disp_SL_Initials.SortByField(colName, False)

            Case "lv_Schools"
                'Sort the items in the array
                disp_SL_Schools.SortByField(colName, False)

            Case Else
                SoundBeep()
        End Select

        lv.Items.Refresh()

    End Sub

    '#This routine resolves the key press event, and checks the character to see if it's acceptable
    Private Sub lv_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles lv_Initials.PreviewKeyDown, lv_Schools.PreviewKeyDown
        Dim dispRow As dispSimpleItem

        ' Space toggles the check on the selected row and is marked handled so the ListView does
        ' not act on it as well.
        If (e.Key = Key.Space) Then
            e.Handled = True

            Select Case CType(sender, ListView).Name
                Case "lv_Initials"
                    If (lv_Initials.SelectedIndex > -1) Then
                        dispRow = DirectCast(lv_Initials.SelectedItem, dispSimpleItem)
                        dispRow.IsChecked = Not dispRow.IsChecked
                        lv_Initials.Items.Refresh()
                    End If

                Case "lv_Schools"
                    If (lv_Schools.SelectedIndex > -1) Then
                        dispRow = DirectCast(lv_Schools.SelectedItem, dispSimpleItem)
                        dispRow.IsChecked = Not dispRow.IsChecked
                    End If

            End Select

        ElseIf (e.Key = Key.Tab) Then
            '#don't allow 'Tab' key to pass through to base routine
        Else
            ' Tab reaches neither action and is left unhandled for normal focus movement; every
            ' other key goes to lv_Process_NavigationKeys.
            lv_Process_NavigationKeys(sender, e)

        End If

    End Sub

    '#This routine resolves the lost focus event, and checks the list item index if it should be selected
    Private Sub lv_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles lv_Initials.PreviewLostKeyboardFocus, lv_Schools.PreviewLostKeyboardFocus
        ' When lv_HasLostFocus approves, the list scrolls back to its first row. Otherwise,
        ' handling this preview event keeps keyboard focus in the list.
        If (lv_HasLostFocus(sender, e)) Then
            Dim myList As ListView = TryCast(sender, ListView)

            If (myList Is Nothing) Then Return
            lv_Scroll2Index(myList, 0)

        Else
            e.Handled = True

        End If

    End Sub

    '#This routine resolves the 'SizeChanged()' events for the listview boxes on the main control window
    Private Sub lv_SizeChanged(sender As Object, e As System.Windows.SizeChangedEventArgs) Handles lv_Initials.SizeChanged, lv_Schools.SizeChanged
        lv_Resize(sender, e)
    End Sub


    Private Sub lv_Initials_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles lv_Initials.GotFocus
        DisplayInfo.Text = "Select the users' initials in conjuction with the schools."
    End Sub

    '#This routine sets up the initials after it's "clicked"
    Private Sub lv_Initials_PreviewMouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles lv_Initials.PreviewMouseLeftButtonUp
        Dim success As Boolean = False
        Dim rcdInit As dispSimpleItem = Nothing
        Dim rcdSch As dispSimpleItem = Nothing
        ' The click may land on a row's TextBlock or on a Run inside it, and either way the
        ' DataContext is the row's dispSimpleItem. Clicks anywhere else do nothing here.
        Dim ipt As TextBlock = TryCast(e.OriginalSource, TextBlock)

        If (ipt IsNot Nothing) Then
            rcdInit = DirectCast(ipt.DataContext, dispSimpleItem)
            success = True

        Else
            Dim r As Run = TryCast(e.OriginalSource, Run)
            If (r IsNot Nothing) Then
                ' A failed cast is swallowed, and the click is ignored.
                Try
                    rcdInit = DirectCast(r.DataContext, dispSimpleItem)
                    success = True

                Catch ex As Exception

                End Try
            End If

        End If

        If success Then
            rcdSch = New dispSimpleItem
            ' Pairs with the first selected school when the list is visible. Otherwise an empty
            ' item is passed, and DisplayData chooses the schools.
            If schoolsAreDisplayed Then
                Dim i As Integer = disp_SL_Schools.FirstSelectedIndex()
                If (-1 < i) Then rcdSch = disp_SL_Schools.Item(i)
            End If

            DisplayData(rcdInit, rcdSch)
        End If

    End Sub

    Private Sub lv_Initials_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles lv_Initials.SelectionChanged
        Try
            ' Only the first newly selected item is used; a change that only deselects adds no
            ' items and does nothing.
            If (e.AddedItems.Count > 0) Then
                Dim InitsRcd As dispSimpleItem = DirectCast(e.AddedItems(0), dispSimpleItem)
                Dim SchRcd As dispSimpleItem = New dispSimpleItem

                If schoolsAreDisplayed Then
                    Dim i As Integer = disp_SL_Schools.FirstSelectedIndex()
                    If (-1 < i) Then SchRcd = disp_SL_Schools.Item(i)

                End If

                DisplayData(InitsRcd, SchRcd)

            End If

        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_and_Display, 235490, _
                    "Error when updating User's initials", ex, _
                    "Please notify Nurse's Aide Support about this error.", _
                    "PgmAccess:cbo_Initials_SelectionChanged")
            If (rethrow) Then Throw

        End Try

    End Sub


    Private Sub lv_Schools_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles lv_Schools.GotFocus
        DisplayInfo.Text = "Select the schools in conjuction with the users' initials."
    End Sub

    '#This routine sets up the school after it's "clicked"
    Private Sub lv_Schools_PreviewMouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles lv_Schools.PreviewMouseLeftButtonUp
        Dim success As Boolean = False
        Dim rcdInit As dispSimpleItem = New dispSimpleItem
        Dim rcdSch As dispSimpleItem = Nothing
        Dim ipt As TextBlock = TryCast(e.OriginalSource, TextBlock)
        Dim rowPtr As Integer

        If (ipt IsNot Nothing) Then
            rcdSch = DirectCast(ipt.DataContext, dispSimpleItem)
            success = True

        Else
            Dim r As Run = TryCast(e.OriginalSource, Run)
            If (r IsNot Nothing) Then
                rcdSch = DirectCast(r.DataContext, dispSimpleItem)
                success = True

            End If

        End If

        If success Then
            ' The partner initials are the selected row if it is checked, otherwise the first
            ' checked row, otherwise an empty item.
            rowPtr = disp_SL_Initials.FirstSelectedIndex()
            If (-1 < rowPtr) AndAlso (disp_SL_Initials.Item(rowPtr).IsChecked) Then
                rcdInit = disp_SL_Initials.Item(rowPtr)
            Else
                For i = 0 To (disp_SL_Initials.Count - 1)
                    If (disp_SL_Initials.Item(i).IsChecked) Then
                        rcdInit = disp_SL_Initials.Item(i)
                        Exit For
                    End If
                Next
            End If

            DisplayData(rcdInit, rcdSch)

        End If

    End Sub

    Private Sub lv_Schools_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles lv_Schools.SelectionChanged
        Dim rcdInit As dispSimpleItem = New dispSimpleItem
        Dim rcdSch As dispSimpleItem = New dispSimpleItem
        Dim rowPtr As Integer

        ' Runs DisplayData only when some school item is selected, and pairs it with the selected
        ' initials row only when that row is checked.
        If (0 <= disp_SL_Schools.FirstSelectedIndex()) Then
            rcdSch = disp_SL_Schools.Item(disp_SL_Schools.FirstSelectedIndex)
            rcdSch.IsSelected = True

            If (0 <= disp_SL_Initials.FirstSelectedIndex()) Then
                rowPtr = disp_SL_Initials.FirstSelectedIndex()
                If (-1 < rowPtr) AndAlso (disp_SL_Initials.Item(rowPtr).IsChecked) Then
                    rcdInit = disp_SL_Initials.Item(rowPtr)
                Else
                    For i = 0 To (disp_SL_Initials.Count - 1)
                        If (disp_SL_Initials.Item(i).IsChecked) Then
                            rcdInit = disp_SL_Initials.Item(i)
                            Exit For
                        End If
                    Next
                End If

            End If
            DisplayData(rcdInit, rcdSch)
        End If

    End Sub

    ''' <summary>
    ''' Checking or unchecking all initials also blanks the edit boxes, so no single user's values
    ''' remain on screen.
    ''' </summary>
    Private Sub setChecks_Initials(isChkd As Boolean)
        For i = 0 To (disp_SL_Initials.Count - 1)
            disp_SL_Initials.Item(i).IsChecked = isChkd
        Next

        lv_Initials.Items.Refresh()
        txt_Initials.Text = ""
        txt_Name.Text = ""
        txt_Password.Text = ""
        cbo_Position.SelectedIndex = -1

        setHeaderCounts("I")

    End Sub

    '#The following two routines (_Checked, _Unchecked) call a parameterized Sub that actually does the work
    Private Sub chk_Initials_Checked(sender As Object, e As System.Windows.RoutedEventArgs) Handles chk_Initials.Checked
        setChecks_Initials(True)
    End Sub

    Private Sub chk_Initials_Unchecked(sender As Object, e As System.Windows.RoutedEventArgs) Handles chk_Initials.Unchecked
        setChecks_Initials(False)
    End Sub

    Private Sub setChecks_Schools(isChkd As Boolean)
        For i = 0 To (disp_SL_Schools.Count - 1)
            If (isChkd) Then
                '#The '[Not Assigned]' and '[Archived]' school key values may NEVER be checked
                If (disp_SL_Schools.Item(i).Key = 0) OrElse (disp_SL_Schools.Item(i).Key = 999) Then
                    ' Keys 0 and 999 stay unchecked when all schools are checked; unchecking all
                    ' clears them as well.
                    disp_SL_Schools.Item(i).IsChecked = False
                    Continue For
                End If
            End If

            disp_SL_Schools.Item(i).IsChecked = isChkd
        Next

        lv_Schools.Items.Refresh()

        setHeaderCounts("S")

    End Sub

    Private Sub chk_Schools_Checked(sender As Object, e As System.Windows.RoutedEventArgs) Handles chk_Schools.Checked
        setChecks_Schools(True)
    End Sub

    Private Sub chk_Schools_Unchecked(sender As Object, e As System.Windows.RoutedEventArgs) Handles chk_Schools.Unchecked
        setChecks_Schools(False)
    End Sub


    ''' <summary>
    ''' Rebuilds the initials list from NA_Users, filtered by whether the user name marks the user
    ''' as active or inactive. An argument of 1 or 0 is a new state; -1 means the state is read from
    ''' the check box.
    ''' </summary>
    Private Sub set_Initials(ByVal ActiveisChkd As Integer, ByVal InactiveisChkd As Integer)
        ' Static, so it is shared across calls. Setting chk_Active or chk_Inactive below raises
        ' their handlers, which call back into this routine and return at once.
        Static Skip As Boolean = False

        If (Skip) Then Return

        ' #Flag the set of initials so all the sets that contain initials starting with the flag char will be displayed/selected

        Dim initStrt As String
        Dim sholdChk As Boolean

        Dim dispList As New List(Of String)
        Dim i As Integer

        Try
            Skip = True

            '#define the flag character
            If (ActiveisChkd = -1) Then
                ' The logic keeps at least one of Active and Inactive on. Example: unchecking
                ' Active calls (0, -1). With Inactive also off, InactiveisChkd becomes 1 and
                ' Inactive is ticked, so inactive users show instead of an empty list.
                If (chk_Active.IsChecked) Then
                    ActiveisChkd = 1
                Else
                    If (0 = InactiveisChkd) Then
                        ActiveisChkd = 1
                        chk_Active.IsChecked = True
                    Else
                        ActiveisChkd = 0
                    End If
                End If
            End If

            If (InactiveisChkd = -1) Then
                If (chk_Inactive.IsChecked) Then
                    InactiveisChkd = 1
                Else
                    If (ActiveisChkd = 0) Then
                        InactiveisChkd = 1
                        chk_Inactive.IsChecked = True
                    Else
                        InactiveisChkd = 0
                    End If
                End If
            End If

            ' ClearForm runs first because the rows are about to be replaced, and curRec and the
            ' selections must not refer to rows that disappear.
            ClearForm()

            'Reload the values in the listview
            disp_SL_Initials.Clear()

            For i = 0 To (NA_Users.Count - 1)
                With NA_Users.Item(i)
                    sholdChk = False

                    ' A space is appended so that an empty name still yields one character. A name
                    ' beginning with "." counts as inactive. Example: ".Smith" shows only with
                    ' Inactive checked, and "Smith" only with Active.
                    initStrt = (.User_Name & " ").Substring(0, 1)
                    If (ActiveisChkd = 1) AndAlso (0 <> String.Compare(initStrt, ".", True)) Then sholdChk = True
                    If (InactiveisChkd = 1) AndAlso (0 = String.Compare(initStrt, ".", True)) Then sholdChk = True

                    If (sholdChk) Then
                        '   Make sure no duplicate initials get added to the listview
                        If Not (dispList.Contains(.Initials)) Then
                            '   - Add the item as a line in the disp_SL_Initials listing
                            disp_SL_Initials.Add(New dispSimpleItem(.Initials & " - " & .User_Name))
                            ' Produces one row per initials even when they exist at several
                            ' schools, and the name shown is that of the first NA_Users entry met.
                            dispList.Add(.Initials)
                        End If
                    End If
                End With
            Next

            ' Always appended last. cmd_DelUser skips this row, and the initials box refuses "***"
            ' as new initials.
            disp_SL_Initials.Add(New dispSimpleItem("*** - [Generic]"))

            lv_Initials.ItemsSource = disp_SL_Initials
            disp_SL_Initials.AllEnabled(lv_Initials) = True

        Catch ex As Exception

        Finally
            Skip = False
        End Try

    End Sub

    Private Sub chk_Active_Checked(sender As Object, e As System.Windows.RoutedEventArgs) Handles chk_Active.Checked
        set_Initials(1, -1)

    End Sub

    Private Sub chk_Active_Unchecked(sender As Object, e As System.Windows.RoutedEventArgs) Handles chk_Active.Unchecked
        set_Initials(0, -1)

    End Sub

    Private Sub chk_Inactive_Checked(sender As Object, e As System.Windows.RoutedEventArgs) Handles chk_Inactive.Checked
        set_Initials(-1, 1)

    End Sub

    Private Sub chk_Inactive_Unchecked(sender As Object, e As System.Windows.RoutedEventArgs) Handles chk_Inactive.Unchecked
        set_Initials(-1, 0)

    End Sub

    Private Sub chk_Update_GotFocus(eventSender As Object, eventArgs As System.Windows.RoutedEventArgs) Handles chk_Update_0.GotFocus, _
                chk_Update_1.GotFocus, chk_Update_2.GotFocus, chk_Update_3.GotFocus
        Dim chka_Update As CheckBox = Nothing

        '#Since the four check boxes are an array of controls, determine which one is calling us
        Dim Index As Integer = ResolveControlIndex(eventSender, chka_Update)
        ' ResolveControlIndex returns 0 to 3 for the four update boxes, or -1 when the sender is
        ' not one of them.
        If (Index = -1) Then Return

        '#Depending on the index , fill the text
        If (0 = Index) Then DisplayInfo.Text = "Check if you want to grant the displayed privileges to all selected users."
        If (1 = Index) Then DisplayInfo.Text = "Check if you want to assign this name to all selected users."
        If (2 = Index) Then DisplayInfo.Text = "Check if you want to assign this password to all selected users."
        If (3 = Index) Then DisplayInfo.Text = "Check if you want to assign this position to all selected users."
        eventArgs.Handled = True

    End Sub

#End Region
#Region " Radio Button Selection "


    '#This routine rebuilds the TreeView based on whether the program access or the report access is being addressed
    Private Sub opt_AccType_Checked(sender As Object, e As System.Windows.RoutedEventArgs) Handles opt_AccType_0.Checked, opt_AccType_1.Checked
        ' Ignored during start-up and shutdown.
        If StartUp_Shutdown Then Return
        '#Build the correct TreeView AccessList
        Call BuildTree()

        '#Get and display the Access Level associated with the current user record
        RefreshAccess(curRec.Access_Level)

        With CType(sender, RadioButton)
            ' The program tree uses three levels, labelled "Cannot view", "View only" and Edit.
            ' The report tree hides the Edit level and relabels the other two.
            If .Name.EndsWith("opt_AccType_0") Then
                ell_Edit.Visibility = System.Windows.Visibility.Visible
                lbl_Edit.Visibility = System.Windows.Visibility.Visible
                lbl_NoSee.Content = "Cannot view"
                lbl_SeeOnly.Content = "View only"
            Else
                ell_Edit.Visibility = System.Windows.Visibility.Hidden
                lbl_Edit.Visibility = System.Windows.Visibility.Hidden
                lbl_NoSee.Content = "Cannot create"
                lbl_SeeOnly.Content = "Allow create"
            End If
        End With

    End Sub

    Private Sub opt_AccType_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles opt_AccType_0.GotFocus
        DisplayInfo.Text = "Allows viewing either the program or reports list."
    End Sub

#End Region

#Region " Radio Button Label events "
    '#This routine sets the access name, the clicked item's access level and colors
    Private Sub lbl_Edit_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles lbl_Edit.MouseDoubleClick
        ' A double-click applies the level to the selected category and all its children. A single
        ' click on the level symbol (the sp_ handlers) applies it to the selected node only.
        ClrExtSelect(2)
    End Sub

    '#This routine clears the access name, the nodes access level and colors
    Private Sub lbl_NoSee_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles lbl_NoSee.MouseDoubleClick
        ClrExtSelect(0)
    End Sub

    '#This routine sets the access name, the clicked item's access level and colors
    Private Sub lbl_SeeOnly_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles lbl_SeeOnly.MouseDoubleClick
        ClrExtSelect(1)
    End Sub

#End Region

#Region " Radio Box Events "

    '#This routine clears the access level and colors
    Private Sub sp_Edit_MouseUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles sp_Edit.MouseUp
        ' The index passed to ClrSelect uses the same 0, 1, 2 scale as ClrFromLvl.
        ClrSelect(2)
    End Sub

    '#This routine clears the access level and colors
    Private Sub sp_NoSee_MouseUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles sp_NoSee.MouseUp
        ClrSelect(0)
    End Sub

    '#This routine clears the access level and colors
    Private Sub sp_SeeOnly_MouseUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles sp_SeeOnly.MouseUp
        ClrSelect(1)
    End Sub

#End Region

#Region " TreeView Events "

    Private Sub tv_Access_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles tv_Access.GotFocus
        DisplayInfo.Text = "Select an access point to modify."

    End Sub

    Private Sub tv_Access_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles tv_Access.PreviewLostKeyboardFocus
        Dim tvi As TreeViewItem
        Dim tviC As TreeViewItem
        Dim tviG As TreeViewItem
        Dim tmpAccs As New clsPgmAccs

        ' When the tree loses focus, the selected node, drawn white while selected, gets its level
        ' color back. The search covers three levels and stops at the first selected node.
        tmpAccs.AccessLevel = curRec.Access_Level
        For Each tvi In tv_Access.Items
            If tvi.IsSelected Then
                tvi.Foreground = ClrFromLvl(tmpAccs.GetAccess(CStr(tvi.Tag)))
                Return
            End If
            For Each tviC In tvi.Items
                If tviC.IsSelected Then
                    tviC.Foreground = ClrFromLvl(tmpAccs.GetAccess(CStr(tviC.Tag)))
                    Return
                End If
                For Each tviG In tviC.Items
                    If tviG.IsSelected Then
                        tviG.Foreground = ClrFromLvl(tmpAccs.GetAccess(CStr(tviG.Tag)))
                        Return
                    End If
                Next
            Next
        Next

    End Sub

    '#This routine set the access name, the clicked item's access level and colors
    Private Sub tv_Access_SelectedItemChanged(sender As Object, e As System.Windows.RoutedPropertyChangedEventArgs(Of Object)) Handles tv_Access.SelectedItemChanged
        ' The old node first gets its level color back from curRec's access string, then the new
        ' node is painted white.
        If (e.NewValue Is Nothing) Then Return

        Dim tmpAccs0 As New clsPgmAccs
        Dim tvi As TreeViewItem

        tmpAccs0.AccessLevel = curRec.Access_Level
        If Not (e.OldValue Is Nothing) Then
            With CType(e.OldValue, TreeViewItem)
                .Foreground = ClrFromLvl(tmpAccs0.GetAccess(CStr(.Tag)))
            End With
        End If

        '#This sets the access name, the clicked item's access level and colors
        tvi = DirectCast(e.NewValue, TreeViewItem)
        lbl_AccNode.Content = tvi.Header
        lbl_AccNode.Foreground = ClrFromLvl(tmpAccs0.GetAccess(CStr(tvi.Tag)))
        lbl_NoSee.FontWeight = FontWeights.Regular
        lbl_SeeOnly.FontWeight = FontWeights.Regular
        lbl_Edit.FontWeight = FontWeights.Regular
        ' This works because node foregrounds are the ellipse Fill brushes themselves, as returned
        ' by ClrFromLvl. The current foreground shows which level label to bold before it is
        ' replaced by white.
        If (tvi.Foreground.Equals(ell_NoSee.Fill)) Then
            lbl_NoSee.FontWeight = FontWeights.Bold
        ElseIf (tvi.Foreground.Equals(ell_SeeOnly.Fill)) Then
            lbl_SeeOnly.FontWeight = FontWeights.Bold
        ElseIf (tvi.Foreground.Equals(ell_Edit.Fill)) Then
            lbl_Edit.FontWeight = FontWeights.Bold
        End If
        tvi.Foreground = Brushes.White

        Return
    End Sub

#End Region

#Region " TreeView Methods "

    ''' <summary>
    ''' Fills tv_Access from scratch for the chosen access type. Every node's Tag is the key that
    ''' clsPgmAccs looks up in the access string.
    ''' </summary>
    Private Sub BuildTree()
        ' Report node keys use these prefixes, and each report adds "_" and its own key. Example:
        ' an entry "R12 > Class List" among student reports gets the tag "rStd_R12" and the header
        ' "Class List".
        Const Reports As String = "rRpt"
        Const StdReports As String = "rStd"
        Const VstReports As String = "rVst"
        Const AdmReports As String = "rAdm"
        Const LttReports As String = "rLtr"
        Const ImmReports As String = "rImm"
        Const ScrReports As String = "rScr"

        Dim ItmStr As String
        Dim TypStr As String
        Dim KeyStr As String
        Dim lstRpts As Collection(Of String) = Nothing
        Dim I As Integer
        Dim ctr As Integer
        Dim pos As Integer
        Dim hdrItem As TreeViewItem
        Dim tvi As TreeViewItem = Nothing

        Dim ApplView As TreeView = tv_Access
        ApplView.Items.Clear()
        ' The program tree has a root, three categories and their items. Every node starts with
        ' the level-0 color, and RefreshAccess recolors it later.
        If (opt_AccType_0.IsChecked) Then
            hdrItem = CreateTreeNode("tApp", "Complete Application", 0)
            tvi = CreateTreeNode("tCV", "Clinic Visits", 0)
            tvi.Items.Add(CreateTreeNode("tCV_DaysMeds", "Day's Meds/Procedures", 0))
            tvi.Items.Add(CreateTreeNode("tCV_Record", "Record Visit", 0))
            tvi.Items.Add(CreateTreeNode("tCV_Today", "Today's Visits", 0))
            tvi.Items.Add(CreateTreeNode("tCV_LookUp", "Look Up Visits", 0))
            tvi.IsExpanded = True
            hdrItem.Items.Add(tvi)

            tvi = CreateTreeNode("tSI", "Student Information", 0)
            tvi.Items.Add(CreateTreeNode("tSI_General", "General Information", 0))
            tvi.Items.Add(CreateTreeNode("tSI_Contacts", "Contacts", 0))
            tvi.Items.Add(CreateTreeNode("tSI_Alerts", "Alerts", 0))
            tvi.Items.Add(CreateTreeNode("tSI_Medications", "Medications", 0))
            tvi.Items.Add(CreateTreeNode("tSI_Procedures", "Procedures", 0))
            tvi.Items.Add(CreateTreeNode("tSI_Immunizations", "Immunizations", 0))
            tvi.Items.Add(CreateTreeNode("tSI_Screenings", "Screenings", 0))
            tvi.Items.Add(CreateTreeNode("tSI_Visits", "Visits", 0))
            tvi.Items.Add(CreateTreeNode("tSI_Comments", "Comments", 0))
            tvi.Items.Add(CreateTreeNode("tSI_IHPs", "IHPs", 0))
            tvi.Items.Add(CreateTreeNode("tSI_Documents", "Documents", 0))
            tvi.IsExpanded = True
            hdrItem.Items.Add(tvi)

            tvi = CreateTreeNode("tADM", "Administrative", 0)
            tvi.Items.Add(CreateTreeNode("tADM_School", "School Info", 0))
            tvi.Items.Add(CreateTreeNode("tADM_Reports", "Reports", 0))
            tvi.Items.Add(CreateTreeNode("tADM_Selections", "Selections", 0))
            tvi.Items.Add(CreateTreeNode("tADM_GroupChanges", "Group Changes", 0))
            tvi.Items.Add(CreateTreeNode("tADM_Lists", "Lists", 0))
            tvi.Items.Add(CreateTreeNode("tADM_Staff", "Staff", 0))
            tvi.Items.Add(CreateTreeNode("tADM_Immunizations", "Immunizations", 0))
            tvi.Items.Add(CreateTreeNode("tADM_System", "System", 0))
            tvi.Items.Add(CreateTreeNode("tADM_Colors", "Colors", 0))
            tvi.IsExpanded = True
            hdrItem.Items.Add(tvi)
            hdrItem.IsExpanded = True
            ApplView.Items.Add(hdrItem)

        Else
            hdrItem = CreateTreeNode(Reports, "All Reports", 1)
            'Return list of all report names and then, for each report name, add a node to the TreeView item
            'Note: report entries are of the form "<key> > <description>"; the key part is combined
            'with the report type to build the node's access key

            For ctr = 0 To 5
                ' Six passes, one per report type; each pass fetches that type's list, sorted by
                ' description, and creates its category node.
                KeyStr = ""
                TypStr = ""
                Select Case ctr
                    Case 0
                        lstRpts = Open_IRpts.Get_RptList(INAReport.INARptType.Student, 0, False)
                        TypStr = StdReports
                        tvi = CreateTreeNode(TypStr, "Student Reports", 1)
                    Case 1
                        lstRpts = Open_IRpts.Get_RptList(INAReport.INARptType.Visit, 0, False)
                        TypStr = VstReports
                        tvi = CreateTreeNode(TypStr, "Clinic Visit Reports", 1)
                    Case 2
                        lstRpts = Open_IRpts.Get_RptList(INAReport.INARptType.Admin, 0, False)
                        TypStr = AdmReports
                        tvi = CreateTreeNode(TypStr, "Administrative Reports", 1)
                    Case 3
                        lstRpts = Open_IRpts.Get_RptList(INAReport.INARptType.Letter, 0, False)
                        TypStr = LttReports
                        tvi = CreateTreeNode(TypStr, "Form Letters", 1)
                    Case 4
                        lstRpts = Open_IRpts.Get_RptList(INAReport.INARptType.Immun, 0, False)
                        TypStr = ImmReports
                        tvi = CreateTreeNode(TypStr, "Immunization Reports", 1)
                    Case 5
                        lstRpts = Open_IRpts.Get_RptList(INAReport.INARptType.Screen, 0, False)
                        TypStr = ScrReports
                        tvi = CreateTreeNode(TypStr, "Screening Reports", 1)
                End Select

                '   - Report types (categories):
                '       Student reports
                '       Clinic visit reports
                '       Administrative reports
                '       Form letters
                '       Immunization reports
                '       Screening reports

                lstRpts = sortCol(lstRpts)
                For I = 0 To (lstRpts.Count - 1)
                    ItmStr = lstRpts.Item(I)
                    ' Entries without ">", with nothing after it, or with an empty key are
                    ' skipped.
                    pos = ItmStr.IndexOf(">"c)
                    If pos = -1 Then
                        ItmStr = ""
                    Else
                        KeyStr = ItmStr.Substring(0, pos).Trim
                        If pos < (ItmStr.Length - 1) Then
                            ItmStr = ItmStr.Substring(pos + 1).Trim
                        Else
                            ItmStr = ""
                        End If
                    End If
                    If (0 < ItmStr.Length) AndAlso (0 < KeyStr.Length) Then
                        tvi.Items.Add(CreateTreeNode(TypStr & "_" & KeyStr, ItmStr, 0))
                    End If
                Next

                tvi.IsExpanded = True
                hdrItem.Items.Add(tvi)
            Next 'ctr
            hdrItem.IsExpanded = True
            ApplView.Items.Add(hdrItem)

        End If

    End Sub

    ''' <summary>
    ''' Returns "" only when all eight counts are zero; otherwise it returns the counts, or the
    ''' first error, under a heading.
    ''' </summary>
    Private Function Check4Delete(ByVal schl_No As Short, ByVal Inits As String) As String
        '#This function returns an empty string if Inits was not found as an initials value for the specified school
        'NOTE: the above DB record does not necessarily exist, especially if this is a list of retired users at the school;
        'in this case, a new record would be added and this routine will not have been called

        'Therefore, this routine returns a 'Not Empty' string if the initials are actually found to be in use as the
        '   initials for the primary nurse at the school or while administering/changing important student information
        Dim err As String = ""
        Dim sql, rcds, action As String
        Dim cnt As Double
        ' Quotes are doubled so that initials containing an apostrophe stay inside the SQL
        ' literals.
        Dim sqlInits As String = Replace(Inits, "'", "''")
        Const num_Checks As Integer = 8

        'Check TBL IHPs .Created_By, .Changed_By
        '   TBL Procedures .Changed_By
        '   Tbl Schools .Nurse_Initials
        '   Tbl Screenings .Administered_By
        '   Tbl Visit_Log .Admitted_By
        '   Tbl Visit_Meds .Administer_By
        '   Tbl Visit_Procs .Administer_By
        '   Tbl Visit_Review .NurseInitials
        '   In any of these cases the initials are left "as-is"

        For ctr = 0 To (num_Checks - 1)
            ' Each pass counts rows that use the initials. Case 0 tests two columns, and every
            ' case ends with a column name that the shared " = 'inits'" suffix completes. Example,
            ' for school 4 and "AB": "Select count(*) From Screenings Where School_No IN(4, -1)
            ' And Administered_By = 'AB'".
            sql = "Select count(*) From"
            action = ""
            Select Case ctr
                Case 0
                    sql = sql & " IHPs Where Created_By = '" & sqlInits & "'"
                    sql = sql & " Or Changed_By"
                    action = "IHPs created or changed"
                Case 1
                    sql = sql & " Procedures Where Changed_By"
                    action = "Procedures changed"
                Case 2
                    sql = sql & " Schools Where School_No = " & schl_No.ToString() & " And Nurse_Initials"
                    action = "Main nurse at school"
                Case 3
                    sql = sql & " Screenings Where School_No IN(" & schl_No.ToString() & ", -1) And Administered_By"
                    action = "Screened"
                Case 4
                    sql = sql & " Visit_Log Where School_No IN(" & schl_No.ToString() & ", -1) And Admitted_By"
                    action = "Admitted for clinic visit"
                Case 5
                    sql = sql & " Visit_Meds Where Administer_By"
                    action = "Administered Meds"
                Case 6
                    sql = sql & " Visit_Procs Where Administer_By"
                    action = "Administered Procedures"
                Case 7
                    sql = sql & " Visit_Review Where NurseInitials"
                    action = "Reviewed records"
            End Select

            sql = sql & " = '" & sqlInits & "'"
            rcds = DB_Access.ScalarResult(NA_Globals.DBType, sql)
            ' An empty scalar result stops the checks and returns an error text, which the caller
            ' treats the same as "in use".
            If (0 >= rcds.Length) Then
                If 0 < err.Length Then err = err & CRLF
                err = err & "An error was generated while trying to determine whether these initials are in use."
                Return err

            End If
            ' A value that does not parse becomes -1 and also stops with an error. A positive
            ' count adds a line such as "Screened: 1,234".
            cnt = ParseDbl(rcds, -1)
            If (0.0 > cnt) Then
                If 0 < err.Length Then err = err & CRLF
                err = err & "The program could not determine whether these initials are in use."
                Return err

            ElseIf (0 < cnt) Then
                If 0 < err.Length Then err = err & CRLF
                err = err & action & ": " & cnt.ToString("#,###,##0")
            End If

        Next 'ctr

        ' The heading is added only when something was found or failed.
        If 0 < err.Length Then
            err = "These initials were found in use as:" & CRLF & CRLF & err
        End If
        Return err

    End Function

    Private Sub ClearForm()
        ' Clears the checks and selections of both lists, the header counts, the edit boxes,
        ' curRec and the update boxes. The hidden school item in single-school mode is left alone.
        chk_Initials.IsChecked = False
        For i = 0 To (disp_SL_Initials.Count - 1)
            With disp_SL_Initials.Item(i)
                .IsChecked = False
                .IsSelected = False
            End With
        Next
        lv_Initials.Items.Refresh()
        lv_Initials.SelectedIndex = -1

        If (schoolsAreDisplayed) Then
            chk_Schools.IsChecked = False
            For i = 0 To (disp_SL_Schools.Count - 1)
                With disp_SL_Schools.Item(i)
                    .IsChecked = False
                    .IsSelected = False
                End With
            Next
            lv_Schools.Items.Refresh()
            lv_Schools.SelectedIndex = -1

        End If

        setHeaderCounts("B")

        curRec = New NA_User
        txt_Initials.Text = ""
        txt_Name.Text = ""
        txt_Password.Text = ""
        cbo_Position.SelectedIndex = -1

        chk_Update_0.IsChecked = False
        chk_Update_1.IsChecked = False
        chk_Update_2.IsChecked = False
        chk_Update_3.IsChecked = False

        Modified = False

    End Sub

    ''' <summary>
    ''' Applies level Index (0, 1 or 2) to the selected category node and all of its children,
    ''' updating the labels, the colors and curRec's access string; any other index returns after
    ''' only resetting the label weights.
    ''' </summary>
    Private Sub ClrExtSelect(ByVal Index As Integer)
        Dim Tag As String
        Dim tmpAccs As clsPgmAccs                          '#Used to set the new node's access level
        Dim tviUpstream As TreeViewItem
        Dim tviDownstream As TreeViewItem

        Try
            '#Clear both new item and Previous item lables
            lbl_NoSee.FontWeight = FontWeights.Regular
            lbl_SeeOnly.FontWeight = FontWeights.Regular
            lbl_Edit.FontWeight = FontWeights.Regular

            Select Case Index
                Case 0
                    lbl_NoSee.FontWeight = FontWeights.Bold
                Case 1
                    lbl_SeeOnly.FontWeight = FontWeights.Bold
                Case 2
                    lbl_Edit.FontWeight = FontWeights.Bold
                Case Else
                    Return
            End Select

            '#Set the new item's access level color
            lbl_AccNode.Foreground = ClrFromLvl(Index)

            '#Only set a top level node for the current item
            If (tv_Access.SelectedItem Is Nothing) Then Return
            tviUpstream = CType(tv_Access.SelectedItem, TreeViewItem)
            ' The ToString texts match only when the selected node's parent is the root item, that
            ' is, for a category node, and only then is the level applied to all its children. Any
            ' other node, including the root itself, is passed to ClrSelect.
            If (0 <> String.Compare(tviUpstream.Parent.ToString, _
                        tv_Access.Items(0).ToString, True)) Then
                '#Otherwise, simply set the highlighted node and return
                Call ClrSelect(Index)
                Return
            End If

            '#Set the new access level in the TreeView
            tviUpstream.Foreground = lbl_AccNode.Foreground
            Tag = tviUpstream.Tag.ToString

            '#Set all of the child nodes for the current item
            Call setUpstreamColors(tviUpstream)

            ' Each child gets the new color, and its key is set to Index in curRec's access
            ' string. RefreshAccess then repaints the whole tree from that string.
            For Each tviDownstream In tviUpstream.Items
                tviDownstream.Foreground = lbl_AccNode.Foreground
                Tag = tviDownstream.Tag.ToString

                '#Change the current access level
                tmpAccs = New clsPgmAccs
                tmpAccs.AccessLevel = curRec.Access_Level
                tmpAccs.SetAccess(Tag, Index)
                curRec.Access_Level = tmpAccs.AccessLevel
                tmpAccs = Nothing

            Next
            RefreshAccess(curRec.Access_Level)
            Modified = True

        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_and_Display, 235492, _
                "Error when setting access for user", ex, _
                "Please notify Nurse's Aide Support about this error.", _
                "PgmAccess:ClrSelect")
            If (rethrow) Then Throw

        End Try

    End Sub

    Private Function ClrFromLvl(ByVal lvl As Integer) As Brush

        ' Levels 1 and 2 map to the two ellipse colors; 0 and any other value give the "no access"
        ' color.
        Select Case lvl
            Case 1
                Return ell_SeeOnly.Fill
            Case 2
                Return ell_Edit.Fill
            Case Else
                Return ell_NoSee.Fill
        End Select

    End Function

    ''' <summary>
    ''' Applies level Index to the selected node only, raises its ancestors if needed, and stores
    ''' the level in curRec.
    ''' </summary>
    Private Sub ClrSelect(ByVal Index As Integer)
        Dim Tag As String
        Dim tmpAccs As clsPgmAccs                          '#Used to set the new node's access level
        Dim tvi As TreeViewItem

        Try
            '#Clear both new item and Previous item lables
            lbl_NoSee.FontWeight = FontWeights.Regular
            lbl_SeeOnly.FontWeight = FontWeights.Regular
            lbl_Edit.FontWeight = FontWeights.Regular

            Select Case Index
                Case 0
                    lbl_NoSee.FontWeight = FontWeights.Bold
                Case 1
                    lbl_SeeOnly.FontWeight = FontWeights.Bold
                Case 2
                    lbl_Edit.FontWeight = FontWeights.Bold
                Case Else
                    Return
            End Select

            '#Set the new item's access level color
            lbl_AccNode.Foreground = ClrFromLvl(Index)

            '#Get the highlighted TreeView Item and set its access Level
            If (tv_Access.SelectedItem Is Nothing) Then Return
            ' Nothing happens if no node is selected or the node has no Tag.
            tvi = TryCast(tv_Access.SelectedItem, TreeViewItem)
            If (tvi Is Nothing) Then Return

            With tvi
                .Foreground = lbl_AccNode.Foreground
                If (.Tag Is Nothing) Then Return
                Tag = .Tag.ToString

            End With

            Call setUpstreamColors(tvi)

            '#Change the current access level
            tmpAccs = New clsPgmAccs
            ' setUpstreamColors has already raised the ancestors, so no parent shows less access
            ' than this node; this step stores the node's own level.
            tmpAccs.AccessLevel = curRec.Access_Level
            tmpAccs.SetAccess(Tag, Index)
            curRec.Access_Level = tmpAccs.AccessLevel
            tmpAccs = Nothing

            RefreshAccess(curRec.Access_Level)
            Modified = True

        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_and_Display, 235492, _
                "Error when setting access for user", ex, _
                "Please notify Nurse's Aide Support about this error.", _
                "PgmAccess:ClrSelect")
            If (rethrow) Then Throw

        End Try

    End Sub

    Private Function CreateTreeNode(ByVal keyVal As String, ByVal displayText As String, ByVal lvl As Integer) As TreeViewItem
        ' New nodes start expanded, keep their key in Tag, and take the color of level lvl.
        Return New TreeViewItem With {.Header = displayText, .Foreground = ClrFromLvl(lvl), .IsExpanded = True, .Tag = keyVal}
    End Function

    '#This subroutine displays the data for the selected initials/school combination
    Private Sub DisplayData(ByRef dInits As dispSimpleItem, ByRef dSchl As dispSimpleItem)
        Static SafeGuard As Boolean
        ' A reentry guard: setting SelectedItem on the lists below raises SelectionChanged, whose
        ' handlers call DisplayData again.
        If (SafeGuard) Then Return

        Dim Initials As String
        Dim newKeyIndex As Integer

        Try
            SafeGuard = True

            ' The initials are the text before the first space, for example "AB" from "AB -
            ' Smith", and the school number is the school item's Key.
            Initials = dInits.Text.Trim
            newKeyIndex = Initials.IndexOf(" "c)
            If (-1 < newKeyIndex) Then Initials = Initials.Substring(0, newKeyIndex)
            newKeyIndex = dSchl.Key

            ' When either side is missing, or the school is outside 1 to 999, the other side is
            ' used to fill it in. When both are present the code goes straight to the lookup.
            If (0 = Initials.Length) OrElse (newKeyIndex <= 0) OrElse (1000 <= newKeyIndex) Then
                If (0 < Initials.Length) Then
                    '#here, check the set of schools at which 'Initials' appear
                    If (lv_Schools.Items.Count > 0) Then
                        ' Builds a space-delimited list such as " 3 12 " so that the Contains test
                        ' below matches whole numbers: " 1 " is not found in it, while " 12 " is.
                        Dim allSchools As String = " "
                        For i = 0 To (NA_Users.Count - 1)
                            If (0 = String.Compare(NA_Users.Item(i).Initials, Initials, StringComparison.InvariantCultureIgnoreCase)) Then
                                allSchools = allSchools & NA_Users.Item(i).School_No.ToString & " "
                            End If
                        Next

                        Dim schoolFound As Boolean = False
                        Dim itmInfo As dispSimpleItem
                        For i = 0 To (disp_SL_Schools.Count - 1)
                            itmInfo = disp_SL_Schools.Item(i)
                            ' Every school item is checked or unchecked to show exactly where the
                            ' initials exist. The first checked item in list order becomes the
                            ' school shown, and because dSchl is ByRef the caller's variable
                            ' changes too.
                            itmInfo.IsChecked = allSchools.Contains(" " & itmInfo.Key.ToString & " ")

                            If (itmInfo.IsChecked) Then
                                If Not schoolFound Then
                                    dSchl = disp_SL_Schools.Item(i)
                                    newKeyIndex = itmInfo.Key
                                    schoolFound = True
                                End If

                            End If
                        Next

                        ' When no school holds the initials, the local school is used if its
                        ' number is from 1 to 999; otherwise nothing is displayed.
                        If (Not schoolFound) Then
                            If (1 > Lcl_School.School_No) OrElse (Lcl_School.School_No > 999) Then
                                Return
                            Else
                                newKeyIndex = Lcl_School.School_No
                            End If
                        End If
                        lv_Schools.Items.Refresh()
                        Call lv_Sort(lv_Schools, "Put_Checks2Top")
                    Else
                        If (1 > Lcl_School.School_No) OrElse (Lcl_School.School_No > 999) Then
                            Return
                        Else
                            newKeyIndex = Lcl_School.School_No
                        End If
                    End If

                Else
                    '#here, check the set of initials that appear at the school 'newKeyIndex'
                    If (0 < newKeyIndex) AndAlso (1000 > newKeyIndex) Then
                        ' The same technique for the initials at one school: a list such as " AB
                        ' CD " is matched against each row's first word, and the first match
                        ' becomes dInits.
                        Dim allInits As String = " "
                        For i = 0 To (NA_Users.Count - 1)
                            If NA_Users.Item(i).School_No = newKeyIndex Then allInits = allInits & NA_Users.Item(i).Initials & " "
                        Next

                        Dim secInits As Boolean = False
                        Dim itmInfo As dispSimpleItem
                        For i = 0 To (disp_SL_Initials.Count - 1)
                            itmInfo = disp_SL_Initials.Item(i)
                            itmInfo.IsChecked = allInits.Contains(" " & GenTools.First_Word(itmInfo.Text) & " ")

                            If (itmInfo.IsChecked) Then
                                If Not secInits Then
                                    dInits = disp_SL_Initials.Item(i)
                                    Initials = GenTools.First_Word(dInits.Text)
                                    secInits = True
                                End If
                            End If
                        Next
                        If secInits Then Call lv_Sort(lv_Initials, "Put_Checks2Top")

                    Else
                        If (1 > Lcl_School.School_No) OrElse (Lcl_School.School_No > 999) Then
                            Return
                        Else
                            newKeyIndex = Lcl_School.School_No
                        End If
                    End If

                End If
            End If

            '#Get all of the fields in the current user record
            curRec = NA_Users.Find_Rec(newKeyIndex, Initials, True)

            ' A new record from Find_Rec takes the requested school and initials when its own
            ' values are out of range or blank.
            If (curRec.School_No < 1) OrElse (curRec.School_No > 999) Then curRec.School_No = CShort(newKeyIndex)
            If (0 = curRec.Initials.Trim.Length) Then curRec.Initials = Initials

            cbo_Position.SelectedIndex = Get_cbo_index(cbo_Position, curRec.Position)
            txt_Initials.Text = curRec.Initials
            txt_Name.Text = curRec.User_Name
            txt_Password.Text = curRec.Password

            '   Here, select the dInits row and ensure that the row is visible in the displayed listbox
            If (0 <> (Initials.Length)) Then    'Should always be True
                lv_Initials.SelectedItem = dInits
                lv_Initials.ScrollIntoView(dInits)
            End If

            If (0 < newKeyIndex) AndAlso (1000 > newKeyIndex) Then
                lv_Schools.SelectedItem = dSchl
                lv_Schools.ScrollIntoView(dSchl)
            End If

            ' The record counts as the main nurse when its initials equal NurseInits or "SYS",
            ' ignoring case.
            isMainNurse = (0 = String.Compare(curRec.Initials, NurseInits, True) OrElse _
                           0 = String.Compare(curRec.Initials, "SYS", True))

            If (True = isMainNurse) OrElse (CurrentUser = UserType.Administrator) Then
                ' Applies only to the main nurse in stand-alone mode. AndAlso runs SetAccessPrivs
                ' only then, and because the full literal contains 1s and 0s it returns True, so
                ' the record is set to full access and written each time it is displayed.
                If (isMainNurse AndAlso CurrentUser = UserType.StandAlone AndAlso SetAccessPrivs(isMainNurse)) Then
                    NA_Users.DB_UpdRec(curRec)
                End If
            End If

            RefreshAccess(curRec.Access_Level)

            setHeaderCounts("B")

        Catch ex As Exception

        Finally
            SafeGuard = False

        End Try

    End Sub

    ''' <summary>
    ''' Brushes are compared by their text form, which for solid brushes is the color, so a
    ''' different brush object of the same color maps to the same level. Any other color, such as
    ''' white, counts as 0.
    ''' </summary>
    Private Function getLevelIndex(ByVal clr As Brush) As Integer
        Select Case clr.ToString
            Case ell_Edit.Fill.ToString : Return 2
            Case ell_SeeOnly.Fill.ToString : Return 1
            Case Else : Return 0
        End Select
    End Function

    ''' <summary>
    ''' Recolors every node from the access string, so the tree always shows the levels stored in
    ''' curRec.
    ''' </summary>
    Private Sub RefreshAccess(ByVal accLvl As String)
        Dim tmpAccs As New clsPgmAccs
        Dim tviUpstream As TreeViewItem
        Dim tviDownstream As TreeViewItem
        Dim tviG As TreeViewItem
        Dim tvSelBrush As Brush

        tmpAccs.AccessLevel = accLvl
        ' This applies only to third-level nodes: a selected one is painted white while the tree
        ' has focus and black otherwise. Every other node takes the color of its level.
        If (tv_Access.IsFocused) Then
            tvSelBrush = Brushes.White
        Else
            tvSelBrush = Brushes.Black
        End If

        For Each tviUpstream In tv_Access.Items
            tviUpstream.Foreground = ClrFromLvl(tmpAccs.GetAccess(CStr(tviUpstream.Tag)))
            For Each tviDownstream In tviUpstream.Items
                tviDownstream.Foreground = ClrFromLvl(tmpAccs.GetAccess(CStr(tviDownstream.Tag)))
                For Each tviG In tviDownstream.Items
                    If (tviG.IsSelected) Then
                        tviG.Foreground = tvSelBrush
                    Else
                        tviG.Foreground = ClrFromLvl(tmpAccs.GetAccess(CStr(tviG.Tag)))
                    End If
                Next
            Next
        Next

    End Sub

    Private Sub Set2Add(ByVal addIt As Boolean)

        ' Add mode swaps the Add button for Cancel and empties and unlocks the initials box. All
        ' four update boxes follow the mode, so a new user's first update writes every field.
        If (addIt) Then
            cmd_Add.Visibility = System.Windows.Visibility.Hidden
            cmd_CancelAdd.Visibility = System.Windows.Visibility.Visible
            txt_Initials.Text = ""
            txt_Name.Text = ""
            txt_Password.Text = ""
            txt_Initials.IsReadOnly = False
            txt_Initials.Focus()

        Else
            cmd_CancelAdd.Visibility = System.Windows.Visibility.Hidden
            cmd_Add.Visibility = System.Windows.Visibility.Visible
            txt_Initials.IsReadOnly = True
        End If

        chk_Update_0.IsChecked = addIt
        chk_Update_1.IsChecked = addIt
        chk_Update_2.IsChecked = addIt
        chk_Update_3.IsChecked = addIt

    End Sub

    '#This sub changes the AccessLevel value based on whether it's a main nurses(no access privs) or a Department user(all access privs)
    Private Function SetAccessPrivs(hasAllPrivs As Boolean) As Boolean
        ' Returns True when the string was changed, and only then is curRec's access string
        ' replaced.
        Dim newPrvlgs As String
        Dim rslt As Boolean = False

        ' For full access, the 1 and 0 digits of the default literal become 2, giving "App_2
        ' CV_22222 SI_22222222222 ADM_22222222222 PDA_2". For no access, every 1 and 2 in curRec's
        ' string becomes 0.
        If hasAllPrivs Then
            '#Set access to Edit those privs that are 1 or 0
            newPrvlgs = "App_2 CV_22110 SI_22211022211 ADM_22211112211 PDA_2"
            If newPrvlgs.Contains("1") Then
                newPrvlgs = newPrvlgs.Replace("1", "2")
                rslt = True
            End If
            If newPrvlgs.Contains("0") Then
                newPrvlgs = newPrvlgs.Replace("0", "2")
                rslt = True
            End If
        Else
            '#Set access to None for any privs that allow the user to change records
            newPrvlgs = curRec.Access_Level
            If newPrvlgs.Contains("1") Then
                newPrvlgs = newPrvlgs.Replace("1", "0")
                rslt = True
            End If
            If newPrvlgs.Contains("2") Then
                newPrvlgs = newPrvlgs.Replace("2", "0")
                rslt = True
            End If
        End If

        If rslt Then curRec.Access_Level = newPrvlgs
        Return rslt

    End Function

    Private Sub setHeaderCounts(ByVal typ As String)
        ' "B" updates both headers, "I" only the users header and "S" only the schools header,
        ' ignoring case; a header reads, for example, "Users [3]".
        If (0 = String.Compare(typ, "B", True)) OrElse (0 = String.Compare(typ, "I", True)) Then
            gv_Initials.Columns(1).Header = "Users [" & disp_SL_Initials.CountChecked.ToString & "]"
        End If

        If (0 = String.Compare(typ, "B", True)) OrElse (0 = String.Compare(typ, "S", True)) Then
            gv_Schools.Columns(1).Header = "Schools [" & disp_SL_Schools.CountChecked.ToString & "]"
        End If

    End Sub

    ''' <summary>
    ''' Raises the colors and stored levels of the root and of the node's parent so that neither
    ''' shows less access than the node. Levels are never lowered here.
    ''' </summary>
    Private Sub setUpstreamColors(ByVal tvi As TreeViewItem)     '#NOTE: tvi points to the parent object
        Dim tmpTag As String
        Dim tmpAccs As clsPgmAccs         '#Used to set the new node's access level

        ' Example: setting a leaf to Edit (2) while its category shows "View only" (1) and the
        ' root shows no access (0) raises both to 2, in color and in curRec's string. Setting a
        ' leaf to 0 leaves them unchanged.
        Dim curLvl As Integer = getLevelIndex(tvi.Foreground)
        Dim tviTop0 As TreeViewItem = TryCast(tv_Access.Items(0), TreeViewItem)

        If (tviTop0 Is Nothing) Then Return

        'NOTE: the following does one function if above conditions are met, and then the next does something else if its condition is met

        If (getLevelIndex(tviTop0.Foreground) < curLvl) Then
            With tviTop0
                .Foreground = tvi.Foreground
                If (.Tag Is Nothing) Then Return
                tmpTag = .Tag.ToString
            End With

            tmpAccs = New clsPgmAccs
            tmpAccs.AccessLevel = curRec.Access_Level
            tmpAccs.SetAccess(tmpTag, curLvl)
            curRec.Access_Level = tmpAccs.AccessLevel
            tmpAccs = Nothing

        End If

        ' Only the root and the direct parent are checked; with three tree levels, these are all
        ' of the node's ancestors.
        tviTop0 = TryCast(tvi.Parent, TreeViewItem)
        If (tviTop0 IsNot Nothing) Then

            If (getLevelIndex(tviTop0.Foreground) < curLvl) Then
                With tviTop0
                    .Foreground = tvi.Foreground
                    If (.Tag Is Nothing) Then Return
                    tmpTag = .Tag.ToString

                End With

                tmpAccs = New clsPgmAccs
                tmpAccs.AccessLevel = curRec.Access_Level
                tmpAccs.SetAccess(tmpTag, curLvl)
                curRec.Access_Level = tmpAccs.AccessLevel
                tmpAccs = Nothing

            End If
        End If

    End Sub

    '#This function expects a list of strings that have a following format: "Rpt_xx-xxx > Report Description"
    '   The list of strings will be returned to the calling program sorted by the text that follows the ">"
    Private Function sortCol(ByVal col As Collection(Of String)) As Collection(Of String)
        '#convert to an array
        Dim colStr As String
        Dim idxPnt As Integer
        Dim cntr As Integer = -1
        ' The sort key is the text after ">", so reports are ordered by description.
        Dim vals(col.Count - 1) As String
        Dim order(col.Count - 1) As Integer
        Dim sortdList As Collection(Of String) = Nothing

        For Each colStr In col
            idxPnt = colStr.IndexOf(">"c)
            If (-1 < idxPnt) AndAlso ((idxPnt + 1) < colStr.Length) Then colStr = colStr.Substring(idxPnt + 1)
            cntr = cntr + 1
            vals(cntr) = colStr
        Next

        '#Sort the strings
        Sort_strs(vals, order)

        '#Create the collection to return to the caller
        sortdList = New Collection(Of String)
        ' order(k) is read as the position in col of the k-th string in sorted order, and the
        ' returned items keep their full "key > description" text.
        For idxPnt = 0 To (col.Count - 1)
            colStr = col.Item(order(idxPnt))
            sortdList.Add(colStr)
        Next

        Return sortdList
    End Function

#End Region

    ''' <summary>
    ''' The WHERE clause that loads the users of the schools chosen for this session, with the
    ''' system-wide users (school 999) when withSystem.
    ''' </summary>
    Private Function Get_Users_SelectClause(ByVal withSystem As Boolean) As String
        ' Example: with ListofAllSchools "3, 7" and withSystem True the result is "School_No
        ' IN(999, 3, 7)". With no schools it is "School_No IN(999)", or "" when withSystem is
        ' False.
        Dim schls As String = If(allSchls Is Nothing, "", allSchls.ListofAllSchools.Trim)
        If withSystem Then schls = If(schls.Length = 0, "999", "999, " & schls)
        If schls.Length = 0 Then Return ""
        Return "School_No IN(" & schls & ")"
    End Function

End Class
