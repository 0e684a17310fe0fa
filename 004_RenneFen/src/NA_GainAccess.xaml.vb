Option Compare Text
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports NAV4_DBAcc
Imports NAV4_DBAcc.clsGlobals
Imports DorvaLor
Imports RenneFen.ProjStuf

Partial Public Class NA_GainAccess
    ''' <summary>
    ''' Window geometry fields are updated by the LocationChanged and SizeChanged handlers and
    ''' written back through SetWindowValues when the window closes without being cancelled.
    ''' </summary>
    Dim lastTop As Integer = 0   'Last screen Top for this window
    Dim lastLeft As Integer = 0  'Last screen Left for this window
    Dim lastHt As Integer = 0    'Last screen height for this window
    Dim lastWid As Integer = 0   'Last screen width for this window

    ''' <summary>
    ''' Stays True until the end of the Loaded handler, so the radio-button Checked handler and
    ''' SchoolList_SelectionChanged ignore the changes made while the form is being set up.
    ''' </summary>
    Dim prog_ctrl As Boolean = True     'In the process of loading program
    ''' <summary>
    ''' Set by Password_PreviewLostKeyboardFocus when the typed password does not match pswd_user;
    ''' cmd_Login_GotFocus then sends focus back to Initials and clears the flag.
    ''' </summary>
    Dim reDirct As Boolean = False      'Redirect

    ''' <summary>
    ''' Expected password that typed passwords are compared against, filled by the Loaded handler,
    ''' setNurseData or Check_Initials depending on who is logging in.
    ''' </summary>
    Dim pswd_user As String = "" 'Password for the user
    ''' <summary>
    ''' Last initials accepted by Check_Initials; it returns at once while the Initials text still
    ''' equals this value, and the school-list calls use it to identify the user.
    ''' </summary>
    Dim curInits As String = ""  'Users current entries in Initials text box.
    ''' <summary>
    ''' Set by the Loaded handler when the caller's Pass_Data contains a "+".
    ''' </summary>
    Dim allowDBLogin As Boolean = False
    ''' <summary>
    ''' Backing value of SQLID, used to build the Section_Name key ("&gt;" followed by this value)
    ''' for the Lists table rows that record which schools are active.
    ''' </summary>
    Dim lclSQLID As String = ""
    ''' <summary>
    ''' Item source of lv_SchoolList; its items carry the school number in Key and the check state
    ''' in IsChecked.
    ''' </summary>
    Dim disp_Schools As New dispSimpleList
    ''' <summary>
    ''' School numbers currently treated as checked, in the order they were added;
    ''' ProcessSelectedSchools relies on these positions to find schools that were unchecked.
    ''' </summary>
    Dim curSchls As New List(Of Integer)

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Uses the same window key that the Closing handler passes to SetWindowValues.
        SetWindow("NA_GainAccess", Me)

    End Sub

    ''' <summary>
    ''' On a successful login (Pass_Data starting with "1 ") this makes sure a user record exists
    ''' for the entered initials and saves the school choices. While Pass_Data starts with "-", the
    ''' close is cancelled so the user can correct the entry. The Static isBusy flag ignores a
    ''' Closing event raised while one is already being handled.
    ''' </summary>
    Private Sub NA_GainAccess_Closing(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        'Updates login/logout in Nurse table, as well as Audits table
        Static isBusy As Boolean
        If isBusy Then Exit Sub
        Try
            isBusy = True
            ' Pass_Data "1 AB" yields curInits "AB"; a bare "1 " yields empty initials, which is
            ' treated like an unknown user.
            If Pass_Data.StartsWith("1 ") Then
                Dim curInits As String
                If Pass_Data.Length > 2 Then
                    curInits = Pass_Data.Substring(2)
                Else
                    curInits = ""
                End If
                '******************************************************
                Dim nu As NA_User
                Dim curAcc As String
                nu = NA_Users.Find_Rec(Lcl_School.School_No, curInits)
                ' A lookup that does not return these exact initials, or empty initials, means a
                ' new user. A name of at least four characters is required before one is created;
                ' otherwise the close is cancelled and focus moves to User_Name.
                If nu.Initials <> curInits OrElse curInits.Length = 0 Then
                    If User_Name.Text.Length < 4 Then
                        curInits = "Please enter your name in the input area."
                        ShowMsg(curInits, "User Name is Required")
                        User_Name.Focus()
                        nu = Nothing
                        e.Cancel = True
                        Exit Sub
                    End If
                    '******************************************************
                    '*** User does not exist, then add user with the ******
                    '*** access of the default (***) user of this school. *
                    nu = NA_Users.Find_Rec(Lcl_School.School_No, "***")
                    ' Access level for a new user is taken from this school's "***" record, then
                    ' from school 999's "***" record if exactly one is found, and finally from the
                    ' built-in default string.
                    curAcc = nu.Access_Level
                    If curAcc.Length = 0 Then
                        Dim nus As New NA_Users
                        ' Get_Users returns the number of records found; only a single match is
                        ' used.
                        If nus.Get_Users(999S, "***") = 1 Then
                            curAcc = nus(0).Access_Level
                        End If
                        If curAcc.Length = 0 Then curAcc = "App_2 CV_22110 SI_22211022211 ADM_22211112211 PDA_2"
                        nus = Nothing
                    End If
                    nu = Nothing
                    nu = New NA_User
                    With nu
                        .School_No = Lcl_School.School_No
                        .Initials = curInits
                        .DateAdded = Date.Now
                        .User_Name = User_Name.Text
                        .Access_Level = curAcc
                        .Password = Password.Password
                        .PswdChangeDate = .DateAdded
                    End With
                    ' The record is written to the database and also added to the in-memory
                    ' NA_Users list, so later Find_Rec lookups in this session can find it.
                    NA_Users.DB_AddRec(nu)
                    NA_Users.Add(nu)
                    '******************************************************
                    nu = Nothing
                End If

                ' Active school selections are written to the Lists table only after a successful
                ' login.
                UpdateActiveSchools()
            ElseIf Pass_Data.StartsWith("-") Then
                ' "-" is set by cmd_Login_Click or Check_Initials after a failed check; cancelling
                ' keeps the window open for another try.
                e.Cancel = True
                Exit Sub
            End If
            ' Geometry is saved on every close that was not cancelled, including Cancel ("0 XXX")
            ' and Change Login ("8 XXX").
            SetWindowValues("NA_GainAccess", lastHt, lastWid, lastTop, lastLeft)
        Catch ex As Exception
            If uiTrace Then Logit.LogMulti("NA_GainAccess.FormClosing: Error - " & ex.Message)
        Finally
            SafeNativeMethods.Do_Events()
            isBusy = False
        End Try
    End Sub

    ''' <summary>
    ''' Setup order matters: the "+" marker is removed from Pass_Data before it is read as initials,
    ''' passwords are loaded before the school list is shown, and Pass_Data is reset to a "0 " value
    ''' near the end so that closing without a successful login counts as a cancel. prog_ctrl is
    ''' cleared last.
    ''' </summary>
    Private Sub NA_GainAccess_Loaded(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Loaded
        Dim MyForm = Me
        Dim curSchNo As Integer = Lcl_School.School_No


        ' For example, Pass_Data "AB+" sets allowDBLogin and leaves "AB" as the initials.
        If Pass_Data.Contains("+") Then
            allowDBLogin = True
            Pass_Data = Pass_Data.Replace("+", "")
        End If
        curInits = Pass_Data
        Initials.Text = curInits.ToUpper
        ' Administrators cannot edit the initials; their identity comes from the SYS record of
        ' school 999.
        Initials.IsEnabled = Not NA_Globals.IsAdministrator
        DisplayInfo.Text = ""

        Dim curDBUser As String
        ' The Change Login link is shown only when DBType is above 1 and the main connection
        ' string does not name one particular host; otherwise it is collapsed.
        If NA_Globals.DBType > 1 AndAlso Not NA_Globals.ConnectionStringMain.Contains("sqlhost01.example") Then
            curDBUser = SharedFns.Get_ParmVal(NA_Globals.ConnectionStringMain, "User ID", ";")
            ' If the connection string has no User ID value, the current Windows user name is
            ' shown instead.
            If curDBUser.Trim.Length = 0 Then curDBUser = My.User.Name
            tb_ChangeLogin.Text = "Change login (from " & curDBUser & ")"
        Else
            tb_ChangeLogin.Visibility = System.Windows.Visibility.Collapsed
        End If

        '******************************************************
        '*** If User is sys admin, ****************************
        '*** then set up pswd_user= external password *********
        '*** else set up school number and initials ***********
        If uiTrace Then Logit.LogMulti("NA_GainAccess:Form_Load-acquire passwords")
        Dim nu As NA_User  'nu used to get user info and enable access.
        If NA_Globals.IsAdministrator Then
            ' Administrators are looked up in school 999 under "SYS"; when that record has no
            ' password, a built-in password and the name "Administrator" are used.
            curSchNo = 999
            nu = NA_Users.Find_Rec(999, "SYS")
            If nu.Password.Length > 0 Then
                pswd_user = nu.Password
                User_Name.Text = nu.User_Name
            Else
                pswd_user = "queen bee"
                User_Name.Text = "Administrator"
            End If
            Initials.IsEnabled = False
        Else
            ' For other users, setNurseData fills the password and name and returns the school
            ' number of the matched record.
            curSchNo = setNurseData()
        End If
        '******************************************************
        '*** If User is school nurse, then ********************
        '*** retrieve password for that nurse ****************
        If uiTrace Then Logit.LogMulti("NA_GainAccess:Form_Load-get password for user")
        ' WhichSchool is normalised to "Current", "Archived" or "Both"; empty or unknown values
        ' become "Current". Because prog_ctrl is still True, checking a radio button here does not
        ' run the Checked handler.
        If NA_Globals.WhichSchool Is Nothing OrElse NA_Globals.WhichSchool.Trim.Length = 0 Then
            Students_Current.IsChecked = True
            NA_Globals.WhichSchool = "Current"
        Else
            If NA_Globals.WhichSchool = "Current" Then
                If Not Students_Current.IsChecked Then Students_Current.IsChecked = True
            ElseIf NA_Globals.WhichSchool = "Archived" Then
                If Not Students_Archived.IsChecked Then Students_Archived.IsChecked = True
            ElseIf NA_Globals.WhichSchool = "Both" Then
                If Not Students_Both.IsChecked Then Students_Both.IsChecked = True
            Else
                Students_Current.IsChecked = True
                NA_Globals.WhichSchool = "Current"
            End If
        End If


        lv_SchoolList.ItemsSource = disp_Schools

        ' Here the student filter is applied with allSchls' own SQLID, while the Checked handler
        ' later passes this window's lclSQLID.
        allSchls.WhichSchoolType_Set(allSchls.SQLID)

        SafeNativeMethods.Do_Events()

        ' The row with the school list and student options is hidden when the user type is
        ' undefined, or when the session is for school 999 and the user is not StandAlone.
        If CurrentUser = UserType.NotDefined OrElse (curSchNo = 999 AndAlso CurrentUser <> UserType.StandAlone) Then
            SurplusRow.Visibility = System.Windows.Visibility.Collapsed
        Else
            SurplusRow.Visibility = System.Windows.Visibility.Visible
            ' The school list is hidden if a StandAlone user has fewer than two schools or
            ' allSchls holds fewer than two; the student options then span both columns.
            If (CurrentUser = UserType.StandAlone AndAlso numSchools < 2) OrElse allSchls.Count < 2 Then
                lv_SchoolList.Visibility = System.Windows.Visibility.Collapsed
                Grid.SetColumnSpan(StudentGroup, 2)
            Else
                popSchoolList()
            End If
        End If
        '******************************************************
        '*** Default Output                           *********
        If uiTrace Then Logit.LogMulti("NA_GainAccess:Form_Load-set default output")
        ' Administrators get "0 " plus the current Pass_Data (for example "0 SYS"); others get "0
        ' XXX". A leading "0" makes the Closing handler skip user creation and not cancel.
        If NA_Globals.IsAdministrator Then
            Pass_Data = "0 " & Pass_Data
        Else
            Pass_Data = "0 XXX"
        End If
        MyForm.Topmost = True

        If Initials.IsEnabled Then
            Initials.Focus()
        Else
            Password.Focus()
        End If
        If uiTrace Then Logit.LogMulti("NA_GainAccess:Form_Load-finished loading password form")
        prog_ctrl = False

    End Sub
    ''' <summary>
    ''' Mod 10000 keeps stored positions within five digits; a Top of 10050 is saved as 50. The
    ''' Double result is converted implicitly to Integer.
    ''' </summary>
    Private Sub Form_LocationChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LocationChanged
        lastTop = Me.Top Mod 10000
        lastLeft = Me.Left Mod 10000
    End Sub
    Private Sub Form_SizeChanged(ByVal sender As Object, ByVal e As System.Windows.SizeChangedEventArgs) Handles Me.SizeChanged
        lastHt = Me.ActualHeight Mod 10000
        lastWid = Me.ActualWidth Mod 10000
    End Sub
    Private Sub Form_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        Try
            ' Ctrl+Enter is swallowed with a beep so it cannot trigger anything in the form.
            If e.KeyboardDevice.Modifiers = ModifierKeys.Control AndAlso e.Key = Key.Enter Then
                SharedFns.SoundBeep()
                e.Handled = True
            End If
        Catch ex As Exception
            Share_Rpts.Put2LogFile("NA_GainAccess_PreviewKeyDown: Error - " & ex.Message)
        End Try
    End Sub
    ''' <summary>
    ''' The value feeds popSchoolList, Get_All_Schools, UpdateActiveSchools and school selection
    ''' changes, so callers should set it before the window loads.
    ''' </summary>
    Public Property SQLID() As String
        Get
            Return lclSQLID
        End Get
        Set(ByVal Value As String)
            lclSQLID = Value
        End Set
    End Property
    Private Sub cmd_Cancel_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmd_Cancel.Click
        ' "0 XXX" tells the Closing handler and the caller that no login took place.
        Pass_Data = "0 XXX"
        Me.Close()
    End Sub
    ''' <summary>
    ''' Checks run in order: initials present, at least one school checked when the school list is
    ''' shown, then an exact match of the trimmed password. The first two failures set Pass_Data to
    ''' "-" so a close attempt is cancelled.
    ''' </summary>
    Private Sub cmd_Login_Click(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmd_Login.Click
        Dim curMsg As String
        Dim curPswd As String
        Dim curUser As String = Initials.Text.Trim

        curPswd = Password.Password.Trim

        If curUser.Length = 0 Then
            curMsg = "Please enter your initials and password."
            ShowMsg(curMsg, "Login Not Complete")
            Initials.Focus()
            Pass_Data = "-"
        ElseIf SurplusRow.Visibility <> System.Windows.Visibility.Collapsed AndAlso lv_SchoolList.Visibility = System.Windows.Visibility.Visible AndAlso disp_Schools.CountChecked = 0 Then
            '*** We shouldn't get here except if no schools were checked and
            '*** we are not restricting which school(s) students we can view
            '*** in this session.
            curMsg = "Please select the school whose students you want to view."
            ShowMsg(curMsg, "Login Not Complete")
            lv_SchoolList.Focus()
            Pass_Data = "-"
        Else
            ' A match sets "1 " plus the initials and closes, which runs the user-record and
            ' school-saving logic in the Closing handler; a mismatch counts a failed attempt.
            If curPswd = pswd_user Then
                Pass_Data = "1 " & curUser
                Me.Close()
            Else
                UpdateTries()
            End If
        End If
    End Sub
    Private Sub cmd_Login_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_Login.GotFocus
        ' Sends focus back to Initials once when the password check on leaving the password box
        ' failed.
        If reDirct Then
            Initials.Focus()
            reDirct = False
        End If
    End Sub
    Private Sub Initials_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Initials.GotFocus
        DisplayInfo.Text = "To access the program, enter your initials."
        GotFocusTasks(Initials)
    End Sub
    Private Sub Initials_PreviewLostKeyboardFocus(ByVal sender As Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles Initials.PreviewLostKeyboardFocus
        ' Focus cannot leave Initials until Check_Initials accepts the text.
        If Not Check_Initials() Then Initials.Focus()
    End Sub
    ''' <summary>
    ''' Only the first character of the input is checked. Letters pass, space and digits beep and
    ''' are dropped, backspace and code 0 pass, and Enter or "/" (47) validate the initials and move
    ''' focus on.
    ''' </summary>
    Private Sub Initials_PreviewTextInput(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles Initials.PreviewTextInput
        Dim keyAscii As Integer
        Dim termFld As Boolean = False

        If e.Text.Length = 0 Then Exit Sub

        keyAscii = CInt(Asc(e.Text))
        Select Case keyAscii
            Case 65 To 90, 97 To 122
                '*** A-Z alphabetics are acceptable
            Case 32, 48 To 57
                SoundBeep()
                keyAscii = 0
            Case 8, 0
                '*** Backspace is acceptable
            Case 13, 47 '*** /
                ' On valid initials the Enter or "/" is swallowed and focus goes to User_Name if
                ' editable, else to Password.
                If Check_Initials() Then
                    keyAscii = 0
                    termFld = True
                Else
                    Initials.Focus()
                    termFld = False
                End If
            Case Else
                SoundBeep()
                keyAscii = 0
        End Select
        If termFld Then
            If User_Name.IsEnabled Then
                User_Name.Focus()
            Else
                Password.Focus()
            End If
        End If
        ' Clearing keyAscii is how every branch marks the keystroke to be dropped.
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub Password_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Password.GotFocus
        DisplayInfo.Text = "Enter your password to access the program."
        ' Selecting all lets a retyped password replace the previous one.
        Password.SelectAll()
    End Sub
    Private Sub Password_PreviewLostKeyboardFocus(ByVal sender As Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles Password.PreviewLostKeyboardFocus
        Dim curPswd As String = Password.Password.Trim

        ' Check_Password with term False only returns False on an error, so in practice reDirct is
        ' set when a non-empty password differs from pswd_user.
        reDirct = False
        If curPswd.Length > 0 Then
            If Not Check_Password(curPswd, False) OrElse curPswd <> pswd_user Then reDirct = True
        End If
    End Sub
    Private Sub Password_PasswordChanged(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Password.PasswordChanged
        ' An empty box shows an image as a placeholder; once text exists, the background and text
        ' colours are copied from Initials.
        If Password.Password = "" Then
            Dim ib As New System.Windows.Media.ImageBrush()
            ib.ImageSource = New System.Windows.Media.Imaging.BitmapImage(New System.Uri("pack://application:,,,/RenneFen;component/Images/EnterPassword.png"))
            ib.AlignmentX = Media.AlignmentX.Left
            ib.Stretch = Media.Stretch.None
            Password.Background = ib
        Else
            Password.Background = Initials.Background
            Password.Foreground = Initials.Foreground
        End If
    End Sub
    ''' <summary>
    ''' Letters, digits and the listed punctuation are accepted; backspace and code 0 leave at once
    ''' without any check; Enter (13) or code 191 end entry; anything else beeps and is dropped.
    ''' </summary>
    Private Sub Password_PreviewTextInput(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles Password.PreviewTextInput
        '*** This is the final stage of password entry so that the data that is used has
        '*** no errors in it. Either it will be correct, and the user proceeds, or the user
        '*** has several chances to succeed before the window closes.
        Dim keyAscii As Integer
        Dim termFld As Boolean = False
        Dim curPswd As String

        ' Asc on an empty e.Text would raise an error; this handler, unlike the Initials one, has
        ' no empty-text guard.
        keyAscii = CInt(Asc(e.Text))
        curPswd = Password.Password
        Select Case keyAscii
            Case 65 To 90, 97 To 122, 48 To 57  '*** upper and lower case alpha and digits
            Case 32, 33, 35 To 38, 42, 44 To 47, 58 To 59, 61, 63 To 64, 92, 95, 126   '*** special Characters within Password 
            Case 8 '*** Backspace is acceptable
                Exit Sub
            Case 13, 191
                termFld = True
            Case 0  '*** Non-printable character This section added for Surface 4
                Exit Sub
            Case Else
                SoundBeep()
                keyAscii = 0
        End Select
        If keyAscii <> 0 Then
            ' The typed character is appended to a copy so the password can be checked as it will
            ' read after this keystroke; control codes and 191 are not added.
            If keyAscii > 31 AndAlso keyAscii <> 191 Then
                curPswd = curPswd & e.Text
            End If
            If curPswd.Length <> 0 Then
                ' Without termination this only sets Pass_Data on a match; on Enter a mismatch
                ' counts a failed attempt, and a False result drops the key and sends focus to
                ' Initials.
                If Check_Password(curPswd, termFld) Then
                    If termFld Then
                        cmd_Login.Focus()
                    End If
                Else
                    keyAscii = 0
                    Initials.Focus()
                End If
            End If
        End If
        If keyAscii = 0 Then
            e.Handled = True
        End If
    End Sub
    Private Sub User_Name_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles User_Name.GotFocus
        ' When User_Name is locked (an existing user was found), focus skips straight to Password.
        If User_Name.IsEnabled Then
            DisplayInfo.Text = "Enter your full name."
            GotFocusTasks(User_Name)
        Else
            Password.Focus()
        End If
    End Sub
    Private Sub ListViewSort_Click(sender As Object, e As RoutedEventArgs)
        If e.Source Is Nothing Then Exit Sub
        ' The type name of the clicked element decides the action: a column header sorts, a
        ' CheckBox reprocesses the checked schools.
        Dim orSrc As String = e.OriginalSource.[GetType]().ToString()

        If orSrc.Contains("GridViewColumnHeader") Then
            lv_Sort(lv_SchoolList, "Text")
            ' Sorting by Text first and then moving checked items to the top keeps checked schools
            ' first in name order.
            lv_Sort(lv_SchoolList, "Put_Checks2Top")
        ElseIf orSrc.EndsWith("CheckBox") Then
            ProcessSelectedSchools()
        End If
    End Sub
    Private Sub ListViewSort(sender As Object, e As RoutedEventArgs)
        ' Variant handler that sorts only when a column header was clicked and the sender is a
        ' ListView.
        If e IsNot Nothing AndAlso TypeOf e.OriginalSource Is GridViewColumnHeader Then

            Dim lv As ListView = TryCast(sender, ListView)
            If lv IsNot Nothing Then
                lv_Sort(lv, "Text")
                lv_Sort(lv, "Put_Checks2Top")
            End If
        End If
    End Sub
    ''' <summary>
    ''' Only lv_SchoolList has a sortable list behind it; any other ListView just beeps before the
    ''' refresh.
    ''' </summary>
    Private Sub lv_Sort(ByRef lv As ListView, ByRef colName As String)
        If lv.Name = "lv_SchoolList" Then
            disp_Schools.SortByField(colName, False)
        Else
            SoundBeep()
        End If
        lv.Items.Refresh()
    End Sub
    Private Sub lv_MouseUp(sender As Object, e As MouseButtonEventArgs) Handles lv_SchoolList.MouseUp
        ' The click is marked handled, and the item under the pointer has its check state toggled
        ' here instead.
        e.Handled = True

        Dim lb As ListView = DirectCast(sender, ListView)
        Dim i As Point = e.GetPosition(lb)
        Dim srcElement As Object

        srcElement = GetElementFromPoint(lb, i)
        If srcElement IsNot Nothing Then
            ' GetElementFromPoint is expected to return the dispSimpleItem under the pointer; the
            ' cast fails for any other object.
            Dim myDSI As dispSimpleItem = CType(srcElement, dispSimpleItem)
            myDSI.IsChecked = Not myDSI.IsChecked
            lv_SchoolList.Items.Refresh()
            ProcessSelectedSchools()
        End If
    End Sub

    Private Sub lv_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles lv_SchoolList.PreviewKeyDown
        ' Space toggles the selected school's check, as a click does; other keys go to the shared
        ' navigation handler.
        If e.Key = Key.Space Then
            e.Handled = True

            If lv_SchoolList.SelectedIndex > -1 Then
                Dim myDSI As dispSimpleItem = CType(lv_SchoolList.SelectedItem, dispSimpleItem)
                myDSI.IsChecked = Not myDSI.IsChecked
                lv_SchoolList.Items.Refresh()
                ProcessSelectedSchools()
            End If
        Else
            '*** Send to generic handler for all other possible keys
            lv_Process_NavigationKeys(sender, e)
        End If

    End Sub
    Private Sub lv_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles lv_SchoolList.PreviewLostKeyboardFocus

        ' When the list really loses focus it scrolls back to the first item; otherwise handling
        ' this preview event cancels the focus change.
        If lv_HasLostFocus(sender, e) Then
            Dim lv As ListView = TryCast(sender, ListView)
            If lv IsNot Nothing Then lv_Scroll2Index(lv, 0)
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub SchoolList_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles lv_SchoolList.GotFocus
        DisplayInfo.Text = "Select the schools to be viewed."
    End Sub
    Private Sub SchoolList_SelectionChanged(ByRef dSI As dispSimpleItem)
        ' Ignored during setup; afterwards ProjStuf applies the school's new check state for this
        ' SQLID and user.
        If prog_ctrl Then Exit Sub
        ProjStuf.SchoolList_ChangeSelection(dSI, disp_Schools, lclSQLID, curInits)
    End Sub
    Private Sub lv_SchoolList_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles lv_SchoolList.SizeChanged
        lv_Resize(sender, e)
    End Sub
    ''' <summary>
    ''' One handler serves all three student-filter radios. isRunning blocks re-entry, since setting
    ''' Students_Current.IsChecked inside raises Checked again; Exit Sub inside the Try still runs
    ''' Finally and resets it.
    ''' </summary>
    Private Sub Students_Current_Checked(sender As Object, e As RoutedEventArgs) Handles Students_Current.Checked, Students_Archived.Checked, Students_Both.Checked
        Static isRunning As Boolean
        If prog_ctrl OrElse isRunning Then Exit Sub
        isRunning = True
        Try
            Dim curWS As String
            If Students_Current.IsChecked Then
                curWS = "Current"
                DisplayInfo.Text = "Currently active students will be displayed."
            ElseIf Students_Archived.IsChecked Then
                curWS = "Archived"
                DisplayInfo.Text = "Archived students will be displayed."
            ElseIf Students_Both.IsChecked Then
                curWS = "Both"
                DisplayInfo.Text = "Current and Archived students will be displayed."
            Else
                Students_Current.IsChecked = True
                curWS = "Current"
                DisplayInfo.Text = "Currently active students will be displayed."
            End If
            ' The filter is only reapplied when WhichSchool actually changes.
            If NA_Globals.WhichSchool = curWS Then Exit Sub
            NA_Globals.WhichSchool = curWS

            allSchls.WhichSchoolType_Set(lclSQLID)

        Catch ex As Exception
            ' HandleError reports the error and returns whether it should be thrown again.
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Throw, 235251,
                    "Error selecting the students to be viewed.",
                    ex,
                    "No remedy is available.",
                    "NA_GainAccess:opt_WhichSchool_CheckedChanged")
            If rethrow Then Throw
        Finally
            isRunning = False
        End Try

    End Sub
    Private Sub Students_Current_GotFocus(sender As Object, e As RoutedEventArgs) Handles Students_Current.GotFocus, Students_Archived.GotFocus, Students_Both.GotFocus
        ' Shows the same message as the Checked handler for whichever option is selected.
        If Students_Current.IsChecked Then
            DisplayInfo.Text = "Currently active students will be displayed."
        ElseIf Students_Archived.IsChecked Then
            DisplayInfo.Text = "Archived students will be displayed."
        ElseIf Students_Both.IsChecked Then
            DisplayInfo.Text = "Current and Archived students will be displayed."
        Else
            DisplayInfo.Text = ""
        End If
    End Sub
    Private Sub tb_ChangeLogin_MouseEnter(sender As Object, e As MouseEventArgs) Handles tb_ChangeLogin.MouseEnter
        tb_ChangeLogin.FontWeight = FontWeights.Bold
    End Sub
    Private Sub tb_ChangeLogin_MouseLeave(sender As Object, e As MouseEventArgs) Handles tb_ChangeLogin.MouseLeave
        tb_ChangeLogin.FontWeight = FontWeights.Regular
    End Sub
    Private Sub tb_ChangeLogin_MouseUp(sender As Object, e As MouseButtonEventArgs) Handles tb_ChangeLogin.MouseUp
        ' "8 XXX" reaches the Closing handler, which neither creates a user nor cancels, and is
        ' left for the caller to act on.
        Pass_Data = "8 XXX"
        Close()
    End Sub
    ''' <summary>
    ''' Accepts unchanged initials at once. Otherwise it rejects "SYS" for StandAlone or
    ''' non-administrator users, then finds the user in this school (or school 999 for
    ''' administrators), then in any school, and finally falls back to a default "***" password and
    ''' opens User_Name for a new user. It returns True in every case except the "SYS" rejection.
    ''' </summary>
    Private Function Check_Initials() As Boolean
        Check_Initials = False
        Dim initial As String = Initials.Text

        If curInits = initial Then
            Return True
            '*** Data is unchanged
        ElseIf CurrentUser = UserType.StandAlone OrElse Not NA_Globals.IsAdministrator Then
            ' ToUpper makes the check case-insensitive, so "sys" is rejected as well.
            If initial.ToUpper.CompareTo("SYS") = 0 Then
                initial = "Those initials are reserved and may not be used." & CRLF
                initial &= "Please use a valid set of initials for a specific user."
                SharedFns.ShowMsg(initial, "Initials Not Allowed")
                curInits = ""
                Initials.Text = ""
                User_Name.Text = ""
                ' Check_Initials is still False here, so the lost-focus handler keeps focus in
                ' Initials, and "-" blocks closing.
                Pass_Data = "-"
                Exit Function
            End If
        End If
        curInits = initial
        Dim nu As NA_User
        Dim education_Authority As Integer

        If NA_Globals.IsAdministrator Then
            education_Authority = 999
        Else
            education_Authority = Lcl_School.School_No
        End If
        nu = NA_Users.Find_Rec(education_Authority, initial)
        ' A record with a non-empty password counts as an existing user; its name is shown and
        ' locked.
        If nu.Password.Length > 0 Then
            pswd_user = nu.Password
            User_Name.Text = nu.User_Name
            User_Name.IsEnabled = False
            If lv_SchoolList.Visibility = System.Windows.Visibility.Visible Then
                popSchoolList()
            End If
            Return True
        Else
            If education_Authority <> 999 Then
                Dim nu_s As New NA_Users
                ' For non-administrators a school number of -1 searches the other schools; the
                ' first match is used and added to the in-memory list.
                If 0 < nu_s.Get_Users(-1S, initial) Then
                    '*** Initials exist in another school ***
                    nu = nu_s.Item(0)
                    pswd_user = nu.Password
                    User_Name.Text = nu.User_Name
                    User_Name.IsEnabled = False
                    NA_Users.Add(nu)
                    Return True
                Else
                    nu_s = Nothing
                End If
            End If
            ' No user was found, so the default "***" record of this school supplies the password.
            If nu.Password.Length = 0 Then
                nu = NA_Users.Find_Rec(education_Authority, "***")
            End If
            If nu.Password.Length > 0 Then
                pswd_user = nu.Password
            Else
                Dim nu_s As New NA_Users
                ' If school 999 has exactly one "***" record, NA_Users is replaced by this
                ' one-record collection; otherwise a built-in password is used.
                If nu_s.Get_Users(999S, "***") = 1 Then
                    pswd_user = nu_s.Item(0).Password
                    NA_Users = nu_s
                Else
                    pswd_user = "thank you"
                End If
                nu_s = Nothing
            End If
            ' A new user must type a full name, so User_Name is enabled, cleared and focused, and
            ' the school list is refreshed for the new initials.
            User_Name.IsEnabled = True
            User_Name.Text = ""
            User_Name.Focus()
            popSchoolList()
            curInits = initial
            Return True
        End If
    End Function
    ''' <summary>
    ''' With term False this only records a match in Pass_Data and returns True. With term True a
    ''' mismatch counts an attempt through UpdateTries and returns False. For example, the fourth
    ''' failed Enter makes UpdateTries close the window through Cancel. The Static isBusy makes a
    ''' nested call return True at once.
    ''' </summary>
    Private Function Check_Password(ByVal pswdTxt As String, ByVal term As Boolean) As Boolean
        Static isBusy As Boolean = False
        Check_Password = True
        If isBusy Then Exit Function

        ' This local copy shadows the curInits field, so the Pass_Data written here uses the text
        ' currently in Initials.
        Dim curInits As String = Initials.Text.Trim
        Dim authUser As Boolean = False
        Try
            isBusy = True
            If pswdTxt = pswd_user Then
                Pass_Data = "1 " & curInits
                authUser = True
            End If
            If Not authUser Then
                If term Then
                    If UpdateTries() > 3 Then Return False
                    Check_Password = False
                    Try
                        ' Focus is returned to Password for another try; any error from this is
                        ' ignored.
                        If Password.Visibility = System.Windows.Visibility.Visible AndAlso Not Password.IsFocused Then
                            Password.Focus()
                        End If
                    Catch ex As Exception
                    End Try
                End If
            End If
        Catch ex As Exception
            Share_Rpts.Put2LogFile("NA_GainAcces.Check_Password: Error - " & ex.Message)
            Check_Password = False
        Finally
            isBusy = False
        End Try
    End Function
    ''' <summary>
    ''' Reads the school numbers (1 to 998) stored under this SQLID's Section_Name, ordered by
    ''' Key_Name. A Key_Value starting with "N" is returned as a negative number; for example,
    ''' school 12 with "No" gives -12. An empty SQLID returns an empty list.
    ''' </summary>
    Private Function Get_All_Schools() As List(Of Integer)
        Dim sRD As SqlClient.SqlDataReader
        Dim sqlSelect As String
        Dim sch As Short
        Dim ky As String
        Dim rv As New List(Of Integer)

        If lclSQLID.Trim.Length > 0 Then
            sRD = Nothing
            sqlSelect = "Select School_No, Key_Value From Lists (Nolock)"
            sqlSelect &= " Where Section_Name = " & GenDB.Prep_Fld(">" & lclSQLID, GenDB.Fld_Type.LengthVarChar)
            sqlSelect &= " And School_No Between 1 and 998"
            sqlSelect &= " Order By Key_Name asc"
            Try
                sRD = DB_Access.Run_SQL_Select(NA_Globals.DBType, sqlSelect)
                If sRD.HasRows Then
                    While sRD.Read
                        sch = drShrt(sRD, "School_No")
                        ky = drStr(sRD, "Key_Value").Trim.ToUpper
                        If ky.Length > 0 Then
                            If "N" = ky.Substring(0, 1) Then
                                sch = -sch
                            End If
                        End If
                        rv.Add(sch)
                    End While
                End If
            Catch ex As Exception
                If uiTrace Then Logit.LogMulti("NA_GainAccess.Get_All_Schools: Error = " & ex.Message)
                rethrow = errhdlr.HandleError(Error_Handler.ErrActions.OK_Cancel, 235522,
                    "There was a problem retrieving list of schools",
                    ex,
                    "Please notify Nurse's Aide Support about this error.",
                    "NA_GainAccess.Get_All_Schools")
                If rethrow Then Throw
            Finally
                ' The reader is closed in Finally whether or not reading failed.
                DB_Access.CloseDataReader(sRD)
            End Try
        End If
        Return rv
    End Function
    ''' <summary>
    ''' Rebuilds the list for the current SQLID and initials, enables all items, sorts by name and
    ''' then moves checked items to the top. Checked keys are added to curSchls but unchecked ones
    ''' are never removed here.
    ''' </summary>
    Private Sub popSchoolList()

        SchoolList_Populate(disp_Schools, lclSQLID, curInits)

        disp_Schools.AllEnabled(lv_SchoolList) = True
        disp_Schools.SortByField("Text", False)
        disp_Schools.SortByChecked()

        For i As Integer = 0 To disp_Schools.Count - 1
            If disp_Schools(i).IsChecked Then
                If Not curSchls.Contains(disp_Schools(i).Key) Then curSchls.Add(disp_Schools(i).Key)
            End If
        Next

    End Sub
    ''' <summary>
    ''' sFmt holds one character per curSchls entry, starting as spaces. Schools still checked are
    ''' marked "."; new ones are appended to curSchls with a "." and checked. Any remaining space
    ''' marks a school that was unchecked. Example: curSchls {3,7,9} with 3, 9 and 11 checked gives
    ''' ". .." and curSchls {3,7,9,11}; position 1 is a space, so school 7 is unchecked and removed.
    ''' </summary>
    Private Sub ProcessSelectedSchools()
        '*** Called when a selection in the Schools List has been changed by the user.
        Dim sFmt As String = StrDup(curSchls.Count, " "c)
        Dim sName As String
        Dim sch As Integer
        Dim schs As String()
        Dim i As Integer
        Dim j As Integer
        Dim myDSI As dispSimpleItem

        ' The checked-items text holds each item in square brackets starting with its school
        ' number; removing "[" and splitting on "]" leaves one piece per item, plus empty pieces
        ' that are skipped.
        schs = CntrlHelpers.Get_lv_ItemsChecked(lv_SchoolList).Replace("[", "").Split("]"c)
        For i = 0 To schs.GetUpperBound(0)
            sName = schs(i).Trim
            If sName.Length > 0 Then
                sch = ParseInt(First_Word(sName), -1)
                ' Only keys 1 to 999 are handled; a non-numeric first word parses to -1 and is
                ' ignored.
                If sch > 0 AndAlso sch < 1000 Then
                    If curSchls.Contains(sch) Then
                        sFmt = RepChar(sFmt, curSchls.IndexOf(sch), "."c)
                    Else
                        curSchls.Add(sch)
                        sFmt &= "."
                        j = disp_Schools.Get_IndexByKey(sch)
                        If j > -1 Then
                            myDSI = disp_Schools(j)
                            myDSI.IsChecked = True
                            SchoolList_SelectionChanged(myDSI)
                        End If
                    End If
                End If
            End If
        Next

        '*** Remove schools from the list that were dropped
        i = sFmt.LastIndexOf(" "c)
        ' Walking from the last space backwards means RemoveAt only shifts entries that have
        ' already been checked, so the earlier indices in sFmt still match curSchls.
        While i > -1
            sch = curSchls(i)
            j = disp_Schools.Get_IndexByKey(sch)
            ' A school no longer in disp_Schools is left in curSchls, and the loop moves on to
            ' earlier spaces.
            If j > -1 Then
                myDSI = disp_Schools(j)
                myDSI.IsChecked = False
                SchoolList_SelectionChanged(myDSI)
                curSchls.RemoveAt(i)
                If i = sFmt.Length - 1 Then
                    sFmt = sFmt.Substring(0, i)
                Else
                    sFmt = sFmt.Substring(0, i) & sFmt.Substring(i + 1)
                End If
            End If
            ' Stops at index 0 because LastIndexOf cannot start from -1.
            If i = 0 Then Exit While
            i = sFmt.LastIndexOf(" "c, i - 1)
        End While

        lv_Sort(lv_SchoolList, "Put_Checks2Top")
    End Sub
    ''' <summary>
    ''' Looks up the initials first in this school, then in all schools (-1), and accepts a record
    ''' only if its password, its name and the initials are all non-empty. It returns that record's
    ''' school number; with no match it keeps this school's number, uses the built-in nurse password
    ''' and name, and sets Initials to "SYS".
    ''' </summary>
    Private Function setNurseData() As Short
        Dim nu As NA_User
        setNurseData = Lcl_School.School_No

        nu = ProjStuf.NA_Users.Find_Rec(Lcl_School.School_No, curInits, True)
        If nu.Password.Length > 0 AndAlso nu.User_Name.Length > 0 AndAlso curInits.Length > 0 Then
            pswd_user = nu.Password
            User_Name.Text = nu.User_Name
            setNurseData = nu.School_No
        Else
            nu = ProjStuf.NA_Users.Find_Rec(-1, curInits)
            If nu.Password.Length > 0 AndAlso nu.User_Name.Length > 0 AndAlso curInits.Length > 0 Then
                pswd_user = nu.Password
                User_Name.Text = nu.User_Name
                setNurseData = nu.School_No
            Else
                pswd_user = "happynurse"
                User_Name.Text = "School nurse"
                Initials.Text = "SYS"
            End If
        End If

    End Function
    Private Sub UpdateActiveSchools()
        ' Saving is skipped when the list holds one school or none.
        If disp_Schools.Count > 1 Then

            Dim whereFld As String           'Part having to do with section-name of this app - based on SQLID.
            Dim sqlSelect As String                'Select from the Lists
            Dim sqlCommand As String               'Command which is added to the SQl-Exec buffer
            Dim keyValue As String                 'Value obtained for this record needs to be either 'Y' or 'N'.
            Dim vals2set As String                 'Value to physically set into the record.
            Dim rowsAffected As Integer = 0
            Dim retVal As Long = 0
            Dim dSI As dispSimpleItem
            Dim fldStr As String

            fldStr = ">" & lclSQLID
            whereFld = "Section_Name = " & GenDB.Prep_Fld(fldStr, GenDB.Fld_Type.LengthVarChar)
            For i As Integer = 0 To disp_Schools.Count - 1
                dSI = disp_Schools(i)
                ' Only real school numbers 1 to 998 are saved; each row is keyed by school number
                ' and Section_Name.
                If dSI.Key >= 1 AndAlso dSI.Key <= 998 Then
                    sqlSelect = "Select Key_Value From Lists Where " & whereFld & " And School_No = " & dSI.Key.ToString
                    '******************************************************
                    keyValue = DB_Access.ScalarResult(NA_Globals.DBType, sqlSelect)
                    '******************************************************
                    '*** Verify that the data on disk is different than what is on screen.
                    vals2set = (keyValue & " ").Substring(0, 1).ToUpper
                    If vals2set = "Y" Then
                        If dSI.IsChecked Then Continue For
                    ElseIf vals2set = "N" Then
                        If Not dSI.IsChecked Then Continue For
                    Else
                        ' A missing or malformed row is replaced by deleting any rows for this
                        ' school and inserting one with 'Y' or 'N'. On failure the transaction is
                        ' rolled back, the error is logged only when tracing, and the loop goes
                        ' on.
                        DB_Access.Transaction("Begin")
                        sqlSelect = "Delete From Lists Where " & whereFld & " And School_No = " & dSI.Key.ToString
                        sqlCommand = "Insert Into Lists Values(" & dSI.Key.ToString & ", " & GenDB.Prep_Fld(fldStr, GenDB.Fld_Type.LengthVarChar)
                        sqlCommand &= ", 'ListItem_00', " & (IIf(dSI.IsChecked, "'Y'", "'N'")).ToString & ")"
                        Try
                            DB_Access.Run_SQL_Cmd(NA_Globals.DBType, sqlSelect, rowsAffected, retVal, 2)
                            DB_Access.Run_SQL_Cmd(NA_Globals.DBType, sqlCommand, rowsAffected, retVal, 2)
                            '******************************************************
                            '*** Commit the changes if nothing was thrown
                            '******************************************************
                            DB_Access.Transaction("Commit")
                        Catch ex As Exception
                            DB_Access.Transaction("Rollback")  '*** Reset all database work as if it hadn't started.
                            If uiTrace Then Logit.LogMulti("NA_GainAccess.UpdateActiveSchools: Error - " & ex.Message)
                        End Try
                        Continue For
                    End If
                    ' Reached only when the stored Y/N differs from the check box; for example,
                    ' school 12 stored as "Y" but now unchecked is updated to 'N'.
                    sqlCommand = "Update Lists Set Key_Value = " & (IIf(dSI.IsChecked, "'Y'", "'N'")).ToString
                    sqlCommand &= " Where School_No = " & dSI.Key.ToString
                    sqlCommand &= " And " & whereFld
                    Try
                        DB_Access.Run_SQL_Cmd(NA_Globals.DBType, sqlCommand, rowsAffected, retVal, 2)
                    Catch ex As Exception
                        If uiTrace Then Logit.LogMulti("NA_GainAccess.popSchoolList: Error - " & ex.Message)
                    End Try
                    dSI = Nothing
                End If
            Next
        End If

    End Sub
    ''' <summary>
    ''' errCnt is a Static local, so it keeps its value for this window between calls. Each of the
    ''' first three failures clears the password and advances the status text and progress bar; the
    ''' fourth runs Cancel, which sets "0 XXX" and closes; later calls only increment it. The new
    ''' count is returned.
    ''' </summary>
    Private Function UpdateTries() As Integer
        Static errCnt As Integer = 0

        Select Case errCnt
            Case 0
                StatusText.Content = "First attempt not successful!"
                ProgBar.Value = 1
                Password.Password = ""
                errCnt = 1
                Me.InvalidateVisual()
            Case 1
                StatusText.Content = "Second attempt not successful!"
                ProgBar.Value = 2
                Password.Password = ""
                errCnt = 2
                Me.InvalidateVisual()
            Case 2
                StatusText.Content = "One more attempt allowed!"
                ProgBar.Value = 3
                Password.Password = ""
                errCnt = 3
                Me.InvalidateVisual()
            Case 3
                Me.cmd_Cancel_Click(cmd_Cancel, New System.EventArgs())
                errCnt = 4
            Case Else
                errCnt = errCnt + 1
        End Select
        Return errCnt
    End Function
End Class
