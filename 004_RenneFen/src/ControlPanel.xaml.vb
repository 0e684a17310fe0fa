' Runs the main menu window: it opens the other forms, tracks the open student and visit record
' windows in two shared lists, and shuts the program down when closed. When the window loads it
' checks permissions, picks a background picture and an optional colour map, starts the To-Do
' clock and reopens records named by crash backup files. Mouse moves and clicks on the picture are
' turned into colour-map pixels, and Clr2Number maps those colours to menu actions in TrackMouse.
' Change_WindowSize grows or shrinks the two record lists and the window as entries are added or
' removed. Remote_Cmd lets other modules trigger a meds update or a full data refresh.
Option Compare Text
Option Strict On

Imports System.ComponentModel
Imports System.Drawing
Imports DorvaLor.Share_Rpts
Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.CntrlHelpers
Imports NAV4_DBAcc.clsUserAccess
Imports NAV4_DBAcc.clsAllSchlsDisplay
Imports NAV4_DBAcc.clsGrpPriorities
Imports NAV4_DBAcc.clsGrpPriorityItem
Imports NAV4_DBAcc.Loc_Mgt
Imports NAV4_DBAcc.clsAllSchools
Imports NAV4_DBAcc.clsListParams
Imports NAV4_DBAcc.clsSchoolInfo
Imports NAV4_DBAcc.StudItem
Imports NAV4_DBAcc.clsStudentList
Imports NAV4_DBAcc.clsBackupAndRestore
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Imaging

''' <summary>
''' ControlPanel - Control Panel window.
''' </summary>
Partial Public Class ControlPanel
    Inherits Window
    ''' <summary>
    ''' Shared so that other windows can add and remove entries. The constructor assigns both lists,
    ''' so a new ControlPanel replaces the lists of any earlier one.
    ''' </summary>
    Public Shared disp_StudRecs As dispStudRecs = Nothing
    Public Shared disp_VisitRecs As dispStudRecs = Nothing

    ''' <summary>
    ''' Stays False until Loaded has finished loading the picture, so geometry events raised before
    ''' then are not recorded.
    ''' </summary>
    Private is_Active As Boolean
    ''' <summary>
    ''' Colour-map bitmap sampled by TrackMouse. It stays Nothing when no map file is found, and
    ''' TrackMouse then does nothing.
    ''' </summary>
    Private shadowImg As BitmapSource
    ''' <summary>
    ''' Row height in pixels used by Change_WindowSize. It defaults to 25 and is reset in Loaded
    ''' from the height of DisplayInfo.
    ''' </summary>
    Private lb_ItemHeight As Double
    ''' <summary>
    ''' The last recorded geometry, saved through SetWindowValues on close. These values stay 0 if
    ''' the window is never moved or resized after loading.
    ''' </summary>
    Private lastTop As Integer
    Private lastLeft As Integer
    Private lastHt As Integer
    Private lastWid As Integer

    Sub New()
        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Application.Current.MainWindow = Me
        ' With this window as MainWindow, closing it ends the application once the Closing handler
        ' lets the close go ahead.
        Application.Current.ShutdownMode = ShutdownMode.OnMainWindowClose
        is_Active = False
        shadowImg = Nothing
        lb_ItemHeight = 25
        lastTop = 0
        lastLeft = 0
        lastHt = 0
        lastWid = 0
        ' Both lists receive this window so their entries can call back into it.
        disp_StudRecs = New dispStudRecs(Me)
        disp_VisitRecs = New dispStudRecs(Me)

        Call SetWindow("ControlPanel", Me)

        lst_StudRecs.ItemsSource = disp_StudRecs
        lst_VisitRecs.ItemsSource = disp_VisitRecs

    End Sub

    ''' <summary>
    ''' Refuses to close while any visit record is listed. Otherwise it saves the geometry, applies
    ''' the next colour scheme, then either mails the trace or runs the logoff backup, and shuts
    ''' down last.
    ''' </summary>
    Private Sub ControlPanel_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing

        Dim msg As String

        ' Don't allow user to shutdown ControlPanel as long as visit records are still open.
        If disp_VisitRecs.Count > 0 Then
            msg = "You still have Clinic Visit records open!" & CRLF
            msg = msg & " Please close these records before shutting down the program."
            Call ShowMsg(msg, "Visit Records Need to be Closed")
            ' Setting Cancel keeps the window open, and Exit Sub skips every later shutdown step.
            e.Cancel = True
            Exit Sub
        End If

        If uiTrace Then Put2LogFile("ControlPanel_Closing: Begin final shutdown process.")

        ' Stores lastHt, lastWid, lastTop and lastLeft, which are 0 for any value that never
        ' changed after loading.
        Call SetWindowValues("ControlPanel", lastHt, lastWid, lastTop, lastLeft)
        If uiTrace Then Put2LogFile("ControlPanel_Closing: Window size and location saved.")

        msg = Det_Next_ColorScheme()
        If uiTrace Then Put2LogFile("ControlPanel.Closing: Setting next color scheme to be '" & msg & "'.")
        ' SetWPF_Colors runs only when Det_Next_ColorScheme returns a non-empty name.
        If msg.Length > 0 Then SetWPF_Colors(msg)

        ' In trace mode the trace email replaces the backup. Outside trace mode the backup runs
        ' only when rptsOnly is False.
        If uiTrace Then
            Call send_Trace_Email()

        ElseIf Not rptsOnly Then
            If uiTrace Then Logit.LogMulti("ProjStuf:Init_DB-Checking whether backup needs to be performed.")
            Call ProcBackup("Logoff")

        End If

        ' Runs after every save step, since nothing after it is guaranteed to execute.
        Call ShutDown()
    End Sub

    ''' <summary>
    ''' The outer Try wraps the whole startup, and its errors are logged only in trace mode. The
    ''' inner Try wraps only the picture loading.
    ''' </summary>
    Private Sub ControlPanel_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Dim fn As String = ""
        Dim fExt As String = ""
        Dim orgTitle As String = ""

        Try
            ' Shows the window first so that controls have real sizes before ActualHeight is read
            ' below.
            Me.Show()

            ' Display App info in the About dialogue
            Call ShowAppInfo()
            DisplayInfo.Text = ""
            ' A 10% margin over the info line height. For example, an ActualHeight of 25 gives a
            ' row height of 27.5.
            lb_ItemHeight = DisplayInfo.ActualHeight * 1.1

            ' Check User permission here
            If UserAccess.GetAccess("tCV") = NA3_Util.UserAccess_Type.NONE Then cmd_ClinicVisit.IsEnabled = False
            ' Each button is disabled when its access code returns NONE. Buttons with any other
            ' access level keep their designer state.
            If UserAccess.GetAccess("tCV_DaysMeds") = NA3_Util.UserAccess_Type.NONE Then cmd_DaysSched.IsEnabled = False
            If UserAccess.GetAccess("tSI") = NA3_Util.UserAccess_Type.NONE Then cmd_StudentRec.IsEnabled = False
            If UserAccess.GetAccess("tADM") = NA3_Util.UserAccess_Type.NONE Then cmd_Admin.IsEnabled = False

            ' The picture and its colour map load in their own Try. A failure there is logged and
            ' the To-Do clock and the reopening of crash records still run afterwards.
            Try
                ' Alignment of background image to suit menu.
                orgTitle = clsListParams.Value("Global", "ShowMenuOnly").Trim
                ' An empty setting is treated as "N", so by default the picture is shown.
                If orgTitle.Length = 0 Then
                    orgTitle = "N"
                End If
                ' Pads with a space so Substring(0, 1) always has a character. A first letter of Y
                ' or T, in any case, collapses the picture area and skips all image loading.
                If "YT".Contains((orgTitle & " ").Substring(0, 1).ToUpper) Then
                    vb_NurseOffice.Visibility = Visibility.Collapsed
                Else
                    orgTitle = clsListParams.Value("Global", "MainFormImage").Trim
                    Call Split_PthFn(orgTitle, fn, fExt)

                    ' A value equal to the extension part returned by Split_PthFn is prefixed with
                    ' the program folder.
                    If orgTitle.Length > 0 AndAlso orgTitle = fExt Then orgTitle = uiAppPath_pgm & orgTitle
                    ' Fallback order: program folder, data folder, then the AuxFiles subfolder of
                    ' the program folder. In each folder the .png wins over the .jpg, and when
                    ' none of the six files exists orgTitle becomes empty and no picture is set.
                    If (orgTitle.Length = 0) OrElse (Not System.IO.File.Exists(orgTitle)) Then
                        fn = uiAppPath_pgm & "nursesoffice.jpg"
                        orgTitle = uiAppPath_pgm & "nursesoffice.png" ' If .png file is found, use it instead.
                        If Not System.IO.File.Exists(orgTitle) Then
                            If System.IO.File.Exists(fn) Then
                                orgTitle = fn
                            Else
                                fn = uiAppPath_data & "nursesoffice.jpg"
                                orgTitle = uiAppPath_data & "nursesoffice.png" ' If .png file is found, use it instead.
                                If Not System.IO.File.Exists(orgTitle) Then
                                    If System.IO.File.Exists(fn) Then
                                        orgTitle = fn
                                    Else
                                        fn = AddSubDir(uiAppPath_pgm, "AuxFiles") & "nursesoffice.jpg"
                                        orgTitle = AddSubDir(uiAppPath_pgm, "AuxFiles") & "nursesoffice.png" ' If .png file is found, use it instead.
                                        If Not System.IO.File.Exists(orgTitle) Then
                                            If System.IO.File.Exists(fn) Then
                                                orgTitle = fn
                                            Else
                                                orgTitle = ""
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' The Uri is Absolute, so orgTitle must be a full path at this point.
                    If orgTitle.Length > 0 Then
                        Dim bmI As New BitmapImage()
                        bmI.BeginInit()
                        bmI.UriSource = New Uri(orgTitle, UriKind.Absolute)
                        bmI.EndInit()
                        Me.img_NursesOffice.Source = bmI
                        ' The colour map is the name part given by Split_FnExt with "_cm.bmp"
                        ' appended. Without that file shadowImg stays Nothing and hovering does
                        ' nothing.
                        Call Split_FnExt(orgTitle, fn, fExt)
                        fn = fn & "_cm.bmp"
                        If System.IO.File.Exists(fn) Then
                            ' Read as 32-bit blue-green-red-alpha pixels, which TrackMouse samples.
                            Me.shadowImg = New FormatConvertedBitmap(New BitmapImage(New Uri(fn)), PixelFormats.Bgra32, Nothing, 0)
                        End If
                    End If
                End If

            Catch ex As Exception
                ' Logged whether or not tracing is on, and startup continues with the clock and
                ' backups.
                Logit.LogMulti("Error loading StartUp background image(" & orgTitle & "). Error = " & ex.Message)
            End Try

            ' From here on, moves and resizes are recorded into the last* fields.
            is_Active = True

            ' Save the ControlPanel background color in case program restarts are executed later.
            brush_ColorScheme = cmd_Exit.Background

            ' ==== Moved the following here so that it doesn't start counting down time until the main form is completely loaded.
            ' Define ToDo_Clock.
            Dim tmpToDo_Clock As New ToDo_Clock
            ' Created only after the window is loaded, so the clock's countdown starts from a
            ' fully shown menu.
            tmpToDo_Clock.Show()

            ' Runs last, so any reopened record windows open on top of the menu.
            Call Check4Backups()

        Catch ex As Exception
            If uiTrace Then Logit.LogMulti("Error loading ControlPanel form. Error = " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Records position only after loading. Mod 10000 keeps the value within four digits, so a Top
    ''' of 12345.6 is stored as CInt(2345.6) = 2346.
    ''' </summary>
    Private Sub Form_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
        If is_Active Then
            lastTop = CInt(Me.Top Mod 10000)
            lastLeft = CInt(Me.Left Mod 10000)
        End If

    End Sub

    ''' <summary>
    ''' Records the rendered size, not the requested Height and Width, with the same four-digit
    ''' limit as the position.
    ''' </summary>
    Private Sub Form_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles Me.SizeChanged
        If is_Active Then
            lastHt = CInt(Me.ActualHeight Mod 10000)
            lastWid = CInt(Me.ActualWidth Mod 10000)
        End If
    End Sub

    ''' <summary>
    ''' A click on the picture acts on the colour under the pointer. The point is taken relative to
    ''' the Viewbox, which is the area TrackMouse scales against.
    ''' </summary>
    Private Sub vb_NurseOffice_MouseUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles vb_NurseOffice.MouseUp
        Try
            Dim pt As System.Windows.Point = e.GetPosition(CType(sender, Viewbox))
            Call TrackMouse(pt, True)

        Catch ex As Exception
            If uiTrace Then Put2LogFile("ControlPanel.MouseUp: Error - " & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Hovering only updates the hint text and the default button; clicked is False.
    ''' </summary>
    Private Sub ControlPanel_MouseMove(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles vb_NurseOffice.MouseMove
        Try
            Dim pt As System.Windows.Point = e.GetPosition(CType(sender, Viewbox))
            Call TrackMouse(pt, False)

        Catch ex As Exception
            If uiTrace Then Put2LogFile("ControlPanel.MouseMove: Error - " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Processing remote commands from other module.
    ''' </summary>
    Default Public Property Remote_Cmd(ByVal typ As String) As String
        Get
            Return ""
        End Get

        Set(ByVal value As String)
            ' Remote_Cmd is the default property, so a caller writes ControlPanel("Meds") = "123".
            ' Reading it always returns "". Both the key and the value are trimmed before
            ' matching.
            typ = typ.Trim
            value = value.Trim

            ' Under Option Compare Text these cases match regardless of letter case. Unknown keys
            ' are ignored.
            Select Case typ
                Case "Meds"
                    ' This is for when records are being saved.
                    ' (Other students will need to have their list updated.)
                    Call Upd8Meds(ParseInt(value))

                Case "Rest"
                    ' This is called when restoring data from a Zip file.
                    ' (All records will need to be closed.)
                    Call RefreshData()

            End Select
        End Set
    End Property

    ''' <summary>
    ''' Allows one Admin window at a time: an existing one is brought forward, otherwise a new one
    ''' is shown.
    ''' </summary>
    Private Sub cmd_Admin_Click(sender As Object, e As System.Windows.RoutedEventArgs) Handles cmd_Admin.Click

        Try
            ' Disabling blocks a second click while the window opens, and Finally re-enables the
            ' button even when opening fails.
            cmd_Admin.IsEnabled = False
            Dim fm_idx As Integer = Get_Form_Index("Admin")
            If fm_idx >= 0 Then
                ' Get_Form_Index returns -1 when no window matches, so any index of 0 or more can
                ' be cast straight to Admin.
                Call Form2Front(CType(My.Application.Windows(fm_idx), Admin))
            Else
                Dim myForm As New Admin
                myForm.Show()
            End If
        Catch ex As Exception
            Put2LogFile("ControlPanel.cmd_Admin: Error - " & ex.Message)
        Finally
            cmd_Admin.IsEnabled = True
        End Try
    End Sub

    Private Sub cmd_Admin_MouseEnter(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles cmd_Admin.MouseEnter
        DisplayInfo.Text = "Click here to run reports and customize/change settings."
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Same one-window pattern as cmd_Admin_Click, keyed on "Visits".
    ''' </summary>
    Private Sub cmd_ClinicVisit_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_ClinicVisit.Click
        Try
            cmd_ClinicVisit.IsEnabled = False
            Dim fm_idx As Integer = Get_Form_Index("Visits")
            If fm_idx >= 0 Then
                Call Form2Front(CType(My.Application.Windows(fm_idx), Visits))
            Else
                Dim myForm As New Visits
                myForm.Show()
            End If
        Catch ex As Exception
            Put2LogFile("ControlPanel.cmd_ClinicVisit: Error - " & ex.Message)
        Finally
            cmd_ClinicVisit.IsEnabled = True
        End Try
    End Sub

    Private Sub cmd_ClinicVisit_MouseEnter(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles cmd_ClinicVisit.MouseEnter
        DisplayInfo.Text = "Click here to open or view a visit for a student."
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Same one-window pattern, keyed on "DaysMedsProcs".
    ''' </summary>
    Private Sub cmd_DaysSched_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_DaysSched.Click
        Try
            cmd_DaysSched.IsEnabled = False
            Dim fm_idx As Integer = Get_Form_Index("DaysMedsProcs")
            If fm_idx >= 0 Then
                Call Form2Front(CType(My.Application.Windows(fm_idx), DaysMedsProcs))
            Else
                Dim myForm As New DaysMedsProcs
                myForm.Show()
            End If

        Catch ex As Exception
            Put2LogFile("ControlPanel.cmd_DaysSched: Error - " & ex.Message)
        Finally
            cmd_DaysSched.IsEnabled = True
        End Try
    End Sub
    Private Sub cmd_DaysSched_MouseEnter(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles cmd_DaysSched.MouseEnter
        DisplayInfo.Text = "Click here to administer medications/procedures."
        e.Handled = True
    End Sub


    Private Sub cmd_Exit_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_Exit.Click
        ' Need to shutdown the program. We will use the Closing event to complete the shutdown.

        If uiTrace Then Put2LogFile("ControlPanel.cmd_Exit_Click: Closing application.")
        ' Close raises Closing, which may cancel the exit while visit records are still open.
        Me.Close()
        e.Handled = True
    End Sub

    Private Sub cmd_Exit_MouseEnter(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles cmd_Exit.MouseEnter
        DisplayInfo.Text = "Terminates the Nurse's Aide application."
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Shared by all five menu buttons; cmd_ToDo_Clock is not in this list.
    ''' </summary>
    Private Sub cmd_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles cmd_ClinicVisit.MouseLeave, cmd_DaysSched.MouseLeave, cmd_Exit.MouseLeave, cmd_StudentRec.MouseLeave, cmd_Admin.MouseLeave
        ' Removes any information that was displayed during a MouseEnter event.
        DisplayInfo.Text = ""
    End Sub


    ''' <summary>
    ''' Unlike the other buttons, this always opens a new StudentInfo, so several student windows
    ''' can be open at once.
    ''' </summary>
    Private Sub cmd_StudentRec_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_StudentRec.Click

        ' Open a new student record window and add it to the list of open student records.
        Try
            cmd_StudentRec.IsEnabled = False

            Dim tmp As StudentInfo = New StudentInfo

            tmp.Show()

            ' Added with key "0" and an empty label, since no student has been chosen yet.
            disp_StudRecs.AddItem(tmp, "0", "")

        Catch ex As Exception
            Put2LogFile("ControlPanel.cmd_StudentRec_Click: Error - " & ex.Message)
        Finally
            cmd_StudentRec.IsEnabled = True
        End Try
    End Sub

    Private Sub cmd_StudentRec_MouseEnter(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles cmd_StudentRec.MouseEnter
        DisplayInfo.Text = "Click here to view or edit student health records."
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Reuses an existing clock. A visible clock is brought forward, a hidden one is restarted
    ''' through its "Start" command, and if none exists a new one is shown.
    ''' </summary>
    Private Sub cmd_ToDo_Clock_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_ToDo_Clock.Click

        Try
            Dim fm_idx As Integer
            cmd_ToDo_Clock.IsEnabled = False

            fm_idx = Get_Form_Index("ToDo_Clock")
            If fm_idx >= 0 Then
                Dim myItem As ToDo_Clock = CType(My.Application.Windows(fm_idx), ToDo_Clock)

                If myItem.Visibility = Visibility.Visible Then
                    Call Form2Front(myItem)
                Else
                    myItem("Start") = " | | "
                End If
            Else
                Dim myToDo As New ToDo_Clock
                myToDo.Show()
            End If

        Catch ex As Exception
            Put2LogFile("ControlPanel.cmd_ToDo_Clock: Error - " & ex.Message)
        Finally
            cmd_ToDo_Clock.IsEnabled = True
        End Try
    End Sub

    Private Sub cmd_ToDo_Clock_MouseEnter(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles cmd_ToDo_Clock.MouseEnter
        DisplayInfo.Text = "Click here for clock and to-do list."
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Works out which list row was clicked and brings that row's window forward. Rows whose window
    ''' has already closed are pruned on the click instead.
    ''' </summary>
    Private Sub lv_MouseUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles lst_StudRecs.MouseUp, lst_VisitRecs.MouseUp
        e.Handled = True
        Dim ctl As ListBox = CType(sender, ListBox)
        Dim tgt As Object

        Dim pt As System.Windows.Point = e.GetPosition(ctl)
        ' GetElementFromPoint returns Nothing for clicks between rows, and then nothing happens.
        tgt = GetElementFromPoint(ctl, pt)

        If Not tgt Is Nothing Then
            Dim myLbl As String = CType(sender, ListBox).Name
            Dim myItem As dispStudRec = CType(tgt, dispStudRec)

            If myLbl = "lst_StudRecs" Then

                ' A window that is no longer loaded or focusable is treated as closed, so its row
                ' is removed instead of focused.
                If Not myItem.FormInstanceSI.Focusable OrElse Not myItem.FormInstanceSI.IsLoaded Then
                    disp_StudRecs.Remove(myItem)
                    lst_StudRecs.Items.Refresh()
                    Exit Sub
                End If
                If myItem.FormInstanceSI.WindowState = WindowState.Minimized Then
                    myItem.FormInstanceSI.WindowState = WindowState.Normal
                End If
                myItem.FormInstanceSI.Focus()

            ElseIf myLbl = "lst_VisitRecs" Then

                If Not myItem.FormInstanceVD.Focusable OrElse Not myItem.FormInstanceVD.IsLoaded Then
                    disp_VisitRecs.Remove(myItem)
                    lst_VisitRecs.Items.Refresh()
                    Exit Sub
                End If
                If myItem.FormInstanceVD.WindowState = WindowState.Minimized Then
                    myItem.FormInstanceVD.WindowState = WindowState.Normal
                End If
                myItem.FormInstanceVD.Focus()

            End If
            ' Clears the selection so that the same row can be clicked again later.
            myItem.IsSelected = False
        End If
    End Sub

    ''' <summary>
    ''' Any direction other than "+" or "-" is ignored. One step is one row, lb_ItemHeight.
    ''' </summary>
    Sub Change_WindowSize(ByVal typ As String, ByVal direction As String)
        If direction = "+" Then
            Call Change_WindowSize(typ, lb_ItemHeight)
        ElseIf direction = "-" Then
            Call Change_WindowSize(typ, lb_ItemHeight * -1)
        End If

    End Sub

    ''' <summary>
    ''' A negative amt shrinks a list and positive amt grows it, and the window height then changes
    ''' to match. A typ starting with "S" means the student list; anything else means the visit
    ''' list.
    ''' </summary>
    Sub Change_WindowSize(ByVal typ As String, ByVal amt As Double)
        ' When changing amt lines, the height of ControlPanel needs to change, too. Allow for the space from CP_Info bottom being > 36.
        Try
            ' Values from 0 up to just under 1 also take this shrinking path.
            If amt < 1 Then
                If typ.StartsWith("S") Then
                    ' With no rows left, amt is -500, which is normally larger than the list, so
                    ' the next check collapses the list to zero height. At 7 or more rows nothing
                    ' is resized.
                    If disp_StudRecs.Count < 1 Then
                        ' All the records are gone from the list.
                        amt = -500
                    ElseIf disp_StudRecs.Count >= 7 Then
                        Exit Sub
                    End If
                    ' Limits the shrink to the list's own height, so the window never loses more
                    ' height than the list gave up.
                    If lst_StudRecs.ActualHeight < Math.Abs(amt) Then amt = -lst_StudRecs.Height
                    lst_StudRecs.Height += amt
                    lst_StudRecs.Items.Refresh()
                Else
                    If disp_VisitRecs.Count < 1 Then
                        ' All the records are gone from the list.
                        amt = -500
                    ElseIf disp_VisitRecs.Count >= 7 Then
                        Exit Sub
                    End If
                    If lst_VisitRecs.ActualHeight < Math.Abs(amt) Then amt = -lst_VisitRecs.Height
                    lst_VisitRecs.Height += amt
                    lst_VisitRecs.Items.Refresh()
                End If

            Else
                If typ.StartsWith("S") Then
                    ' For the first row amt gains 5 pixels. A list that is 5 pixels or shorter is
                    ' set to amt rather than added to. With an empty list amt is negative, so the
                    ' slack check below sets it to 0 and the window is not resized.
                    If disp_StudRecs.Count < 1 Then
                        ' If there are no records in list, adjust the listbox height lower.
                        amt = -(lst_StudRecs.Height)
                    ElseIf disp_StudRecs.Count = 1 Then
                        ' Adjust for the .5 height and slide the first dispStudRec down.
                        amt += 5
                    ElseIf disp_StudRecs.Count > 7 Then
                        ' Already at the maximum number of rows. No more addition is possible.
                        Exit Sub
                    End If
                    ' For example, a 55 pixel list with amt 27.5 becomes 82.5.
                    If lst_StudRecs.Height > 5 Then
                        lst_StudRecs.Height += amt
                    Else
                        lst_StudRecs.Height = amt
                    End If
                    lst_StudRecs.Items.Refresh()

                Else
                    If disp_VisitRecs.Count < 1 Then
                        ' If there are no records in list, adjust the listbox height lower.
                        amt = -(lst_VisitRecs.Height)
                    ElseIf disp_VisitRecs.Count = 1 Then
                        ' Adjust for the .5 height and slide the first dispStudRec down.
                        amt += 5
                    ElseIf disp_VisitRecs.Count > 7 Then
                        ' Already at the maximum number of rows. No more addition is possible.
                        Exit Sub
                    End If
                    If lst_VisitRecs.Height > 5 Then
                        lst_VisitRecs.Height += amt
                    Else
                        lst_VisitRecs.Height = amt
                    End If
                    lst_VisitRecs.Items.Refresh()
                End If

                ' If record was added, see if the window needs to be stretched to accommodate this addition. (Don't need to worry about amt < 1.)
                If CP_Info.ActualHeight > 36 Then
                    ' Still some room before ControlPanel would need to shift contents to make room for needed space.
                    Dim avail As Double = 0
                    ' Space beyond 36 pixels in CP_Info absorbs growth first. For example, a 50
                    ' pixel CP_Info leaves 14 pixels, so a 27.5 step grows the window by 13.5.
                    avail = CP_Info.ActualHeight - 36

                    If avail > amt Then
                        ' No more stretching needed.
                        amt = 0
                    Else
                        ' Must stretch more
                        amt -= avail
                    End If
                End If
            End If

            ' Now, adjust the ControlPanel height.
            If Not amt = 0 Then
                ' Reached by shrinks, and by growth that the CP_Info slack could not absorb.
                Me.Height += amt
                Me.InvalidateVisual()
            End If

        Catch ex As Exception
            Put2LogFile("ControlPanel.Change_WindowSize: Error - " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' This procedure will check the existence of any backup files. If they exist, the matching records will be opened.
    ''' </summary>
    Private Sub Check4Backups()

        ' See if there are any backup files to upload after program crashes.
        Const prefix As String = "RcdBU_"
        Dim z As Integer
        Dim s, s2 As String
        Dim i As Integer
        ' A file name such as "RcdBU_123_SI_x" names a student number and a record kind. SI
        ' reopens a student record; VL reopens a visit.
        Dim backupList() As String = backupRec.GetFileList()

        For z = 0 To backupList.Length - 1
            s = backupList(z)
            i = s.IndexOf(prefix)
            If Not i = -1 Then
                ' Skips the six characters of the prefix. The padding space keeps Substring valid
                ' when the prefix ends the name.
                s = (s & " ").Substring(i + 6) ' Just the part after the prefix.
                i = s.IndexOf("_"c)   ' Look for next parm.
                If Not i = -1 Then
                    ' Get the various parts
                    s2 = s.Substring(0, i)
                    ' A text comparison, so an empty or "0" number is skipped.
                    If s2 > "0" Then
                        s = (s & " ").Substring(i + 1)
                        ' For "RcdBU_123_SI_x", s2 is "123" and s is "SI_x ". The window opens
                        ' only if 123 is found in studlst_All.
                        If s.StartsWith("SI_") AndAlso ParseInt(s2, -1) <> -1 Then
                            i = ParseInt(s2, -1)
                            ' Find the record and open it for updates.
                            Dim ky As Integer = studlst_All.Find_Index(i)
                            If Not ky = -1 Then
                                If uiTrace Then Logit.LogMulti("ControlPanel.Check4Backups: Opening Student record for " & studlst_All(ky).Student_Name)
                                Dim myForm As StudentInfo = New StudentInfo
                                myForm.Show()
                                ' The remote command is sent after Show, so the window is already
                                ' loaded when it selects student 123.
                                myForm.Remote_Cmd = "Slct " & s2
                            End If

                        ElseIf s.StartsWith("VL_") Then
                            ' Need to see if visit number is also wanted.
                            i = s2.IndexOf("-"c)
                            Dim vNo As String
                            ' A visit number may follow a dash: "123-4" gives student 123 and vNo
                            ' "04". The leading "0" makes a missing number parse as 0.
                            If i = -1 Then
                                vNo = "0"
                            Else
                                vNo = "0" & (s2 & " ").Substring(i + 1).Trim
                                s2 = s2.Substring(0, i)
                            End If
                            i = ParseInt(s2, -1)
                            Dim ky As Integer = studlst_All.Find_Index(i)
                            If i > 0 AndAlso Not ky = -1 Then
                                If uiTrace Then Logit.LogMulti("ControlPanel.Check4Backups: Opening Visit record for " & studlst_All(ky).Student_Name)
                                ' ParseInt falls back to 0 for the visit number, and the student
                                ' must be above 0 and listed.
                                Send2Detail(i, CType(ParseInt(vNo, 0), Short), False, "G")
                            End If
                        End If
                    End If
                End If
            End If
        Next

    End Sub


    ''' <summary>
    ''' See if another form is already active. If so, warn that it must be closed before continuing.
    ''' </summary>
    Private Sub RefreshData()
        ' Refuses to reload while any record, admin or meds window is open, matched by its title.
        ' Otherwise it reloads the user data and globals with a wait cursor.
        If My.Application.Windows.Count > 1 Then
            Dim msg As String
            Dim wdwTitle As String = ""
            Dim wdwIdx As Integer

            For wdwIdx = 0 To My.Application.Windows.Count - 1
                wdwTitle = My.Application.Windows(wdwIdx).Title
                If wdwTitle.Contains("Student Information") OrElse wdwTitle.Contains(": Student Records") _
                          OrElse wdwTitle.Contains(": Clinic Visit") OrElse wdwTitle.Contains("Administrative Tasks") _
                          OrElse wdwTitle.Contains("Medications and Procedures") Then
                    Exit For
                End If
            Next

            ' The For loop leaves wdwIdx equal to Count when no title matched, so a smaller index
            ' means a blocking window was found.
            If wdwIdx < My.Application.Windows.Count Then
                msg = "All other forms must be closed before you can update all of your data."
                msg &= CRLF & "Please close the '" & wdwTitle & "' form."
                Call ShowMsg(msg, "Close All Forms")
                ' A minimized blocking window is restored so the user can see which form to close.
                If My.Application.Windows(wdwIdx).WindowState = WindowState.Minimized Then My.Application.Windows(wdwIdx).WindowState = WindowState.Normal
                Exit Sub
            End If
        End If

        ' If code reaches here, we are good to go.

        Me.Cursor = Input.Cursors.Wait

        ' Reloads using the current connection, school number and initials, then refreshes the
        ' globals and the info text.
        Call SetUserData(NA_Globals.ConnectionStringMain, Lcl_School.School_No, NA_Globals.NursesInitials, True)
        Call SetGlobals()
        Call ShowAppInfo()

        Me.Cursor = Input.Cursors.Arrow

    End Sub

    ''' <summary>
    ''' Modal, so the menu waits until the About box is closed.
    ''' </summary>
    Private Sub ShowAbout()
        Dim minfo As New About_NA
        minfo.ShowDialog()
    End Sub

    ''' <summary>
    ''' Show the main form's application information
    ''' </summary>
    Private Sub ShowAppInfo()
        ' prog_version becomes the CP_Info text and ttlinfo its tooltip. School details are added
        ' only once a user is defined.
        Dim prog_version As String = "Version: " & ShowVersionNo("5.12.03")
        Dim ttlinfo As String = prog_version
        Dim jtSchlCnt As Int32


        If CurrentUser <> UserType.NotDefined Then
            jtSchlCnt = allSchls.Count()
            ' With several schools the label lists their numbers; otherwise it shows
            ' DB_Access.School_No. Both paths put the names in the tooltip and tag archived or
            ' mixed school types.
            If jtSchlCnt > 1 Then
                prog_version &= "    Schools: " & allSchls.ListofActiveSchools
                ttlinfo &= CRLF & allSchls.ListofActiveSchoolsWithNames

                Select Case allSchls.WhichSchoolType_Get()
                    Case "Archived"
                        prog_version &= " [Archived]"
                        ttlinfo &= " [Archived]"
                    Case "Both"
                        prog_version &= " [Both]"
                        ttlinfo &= CRLF & " [Active and Archived]"
                End Select
            Else
                prog_version &= "    School: " & DB_Access.School_No.ToString
                ttlinfo &= CRLF & allSchls.ListofActiveSchoolsWithNames
                Select Case allSchls.WhichSchoolType_Get()
                    Case "Archived"
                        prog_version &= " [Archived]"
                        ttlinfo &= " [Archived]"
                    Case "Both"
                        prog_version &= " [Both]"
                        ttlinfo &= CRLF & " [Active and Archived]"
                End Select

            End If
        End If

        ' Determine whether NIC-NOC citations are to be displayed.
        If NA_Globals.UseNicNoc Then prog_version &= CRLF & "NIC-NOC copyright of Elsevier"

        ' CP_Info's height also decides how much slack Change_WindowSize finds.
        CP_Info.Content = prog_version
        CP_Info.ToolTip = ttlinfo
    End Sub

    ''' <summary>
    ''' Maps a Viewbox point onto the colour map, reads that pixel and acts on its colour. When
    ''' clicked is True it runs the action; otherwise it shows a hint and marks the matching button
    ''' as default.
    ''' </summary>
    Private Sub TrackMouse(ByVal pt As System.Windows.Point, ByVal clicked As Boolean)

        Try
            If shadowImg Is Nothing Then Exit Sub
            Dim w_wid As Double = vb_NurseOffice.ActualWidth
            Dim img_wid As Double = shadowImg.PixelWidth
            ' Horizontal scale of display to map. For example, an 800 wide Viewbox over a 400
            ' pixel map gives d = 2, so X 301 maps to CInt(150.5) = 150 under banker's rounding.
            Dim d As Double = w_wid / img_wid
            Dim w As Double
            Dim px_clr As System.Drawing.Color
            Dim px_num As Integer
            Dim x_axis As Integer
            Dim y_axis As Integer

            ' A scale under 0.05 means the picture is collapsed or almost hidden, so nothing is
            ' sampled.
            If d < 0.05 Then Exit Sub

            ' Scale of the displayed image height to the shadow image height
            w = vb_NurseOffice.ActualHeight / shadowImg.PixelHeight
            If w < 0.05 Then Exit Sub

            ' Convert the X coordinate to the shadow image
            x_axis = CInt(pt.X / d)
            ' Coordinates are clamped to 1..size-1, so the sampled pixel stays in range and row and column
            ' 0 are never sampled.
            If x_axis < 1 Then
                x_axis = 1
            ElseIf x_axis >= shadowImg.PixelWidth Then
                x_axis = shadowImg.PixelWidth - 1
            End If
            ' Convert the Y coordinate to the shadow image
            y_axis = CInt(pt.Y / w)
            If y_axis < 1 Then
                y_axis = 1
            ElseIf y_axis >= shadowImg.PixelHeight Then
                y_axis = shadowImg.PixelHeight - 1
            End If

            ' Need to identify what pixel is being represented at this location.
            Dim px(3) As Byte
            ' One pixel of 4 bytes with a stride of 4. The Bgra32 conversion in Loaded is what
            ' fixes this byte order.
            shadowImg.CopyPixels(New Int32Rect(x_axis, y_axis, 1, 1), px, 4, 0)
            ' Bytes are blue, green, red, alpha, so index 2 is red. Alpha is ignored.
            px_clr = System.Drawing.Color.FromArgb(px(2), px(1), px(0))
            px_num = Clr2Number(px_clr)

            Select Case px_num
                Case -3
                    If clicked Then
                        Call ShowAbout()
                    Else
                        DisplayInfo.Text = "Display Nurse's Aide company information"
                    End If
                Case 0
                    If clicked Then
                        cmd_ClinicVisit_Click(Me, New RoutedEventArgs)
                    Else
                        DisplayInfo.Text = "Go to Clinic Visits"
                        ' Hover sets IsDefault on the matching button. Only the Case Else branch
                        ' clears these flags.
                        cmd_ClinicVisit.IsDefault = True
                    End If
                Case 13
                    If clicked Then
                        ' Pass_Data is set before cmd_StudentRec_Click creates the StudentInfo
                        ' window, so that window is created with the value already in place.
                        Pass_Data = "3"
                        cmd_StudentRec_Click(Me, New RoutedEventArgs)
                    Else
                        DisplayInfo.Text = "Go to the Meds tab in Student Information"
                        cmd_StudentRec.IsDefault = True
                    End If
                Case 2
                    If clicked Then
                        Call cmd_Admin_Click(Me, New RoutedEventArgs)
                    Else
                        DisplayInfo.Text = "Go to the form for Administrative tasks"
                        cmd_Admin.IsDefault = True
                    End If
                Case 17
                    If clicked Then
                        Pass_Data = "7"
                        cmd_StudentRec_Click(Me, New RoutedEventArgs)
                    Else
                        DisplayInfo.Text = "Go to the Screenings tab in Student Information"
                        cmd_StudentRec.IsDefault = True
                    End If
                Case 16
                    If clicked Then
                        Pass_Data = "6"
                        cmd_StudentRec_Click(Me, New RoutedEventArgs)
                    Else
                        DisplayInfo.Text = "Go to the Immunizations tab in Student Information"
                        cmd_StudentRec.IsDefault = True
                    End If
                Case 3
                    If clicked Then
                        cmd_Exit_Click(Me, New RoutedEventArgs)
                    Else
                        DisplayInfo.Text = "Exit the Nurse's Aide program"
                        cmd_Exit.IsDefault = True
                    End If
                Case -2
                    If clicked Then
                        cmd_ToDo_Clock_Click(Me, New RoutedEventArgs)
                    Else
                        DisplayInfo.Text = "Show list of items that need attention"
                        cmd_ToDo_Clock.IsDefault = True
                    End If
                Case 1
                    If clicked Then
                        Pass_Data = ""
                        cmd_StudentRec_Click(Me, New RoutedEventArgs)
                    Else
                        DisplayInfo.Text = "Go to the Student Information form"
                        cmd_StudentRec.IsDefault = True
                    End If
                Case -1
                    If clicked Then
                        RefreshData()
                    Else
                        DisplayInfo.Text = "Refresh the data in the Nurse's Aide program"
                    End If
                ' Reached for -9, meaning any colour not listed in Clr2Number.
                Case Else
                    ' If not on an active item, make sure that all IsDefault = False
                    DisplayInfo.Text = ""
                    cmd_StudentRec.IsDefault = False
                    cmd_ToDo_Clock.IsDefault = False
                    cmd_Exit.IsDefault = False
                    cmd_Admin.IsDefault = False
                    cmd_ClinicVisit.IsDefault = False
            End Select
        Catch ex As Exception
            If uiTrace Then
                Put2LogFile("ControlPanel.TrackMouse: Error - " & ex.Message)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Packs the colour as R*65536 + G*256 + B and maps known values to action numbers. For
    ''' example, RGB(0, 192, 0) is 192*256 = 49152, which returns 2.
    ''' </summary>
    Private Function Clr2Number(ByVal clr As System.Drawing.Color) As Integer
        ' This routine will convert colors to specific color numbers for processing.
        Select Case clr.R * 256 * 256 + clr.G * 256 + clr.B

            Case 255 ' Blue
                Return -3
            Case 65280 ' Lime
                Return 0
            Case 16711680 ' Red
                Return 13
            Case 49152 ' RGB(0, 192, 0)
                Return 2
            Case 12582912 ' RGB(192, 0, 0)
                Return 17
            Case 49344 ' RGB(0, 192, 192)
                Return 16
            Case 65535 ' Cyan
                Return 3
            Case 16711935 ' Magenta
                Return -2
            Case 12632064 ' RGB(192, 192, 0)
                Return 1
            ' Both 12632064 and 12632065 return 1, so a blue value of 0 or 1 selects the same
            ' action.
            Case 12632065 ' RGB(192, 192, 1)
                Return 1
            Case 16776960 ' Yellow
                Return -1
            Case Else
                ' -9 matches no case in TrackMouse, so it falls to Case Else there.
                Return -9
        End Select
    End Function

    ''' <summary>
    ''' Update the list where the student 'ky' is open and meds are administered to student.
    ''' </summary>
    ''' <param name="ky">Student key</param>
    Public Sub Upd8Meds(ByRef ky As Integer)
        ' Sends "Meds" to every open visit window whose RecordKey parses to ky. More than one
        ' window for the same student are all updated. ky is not changed.
        Dim i As Integer
        Dim tky As Integer

        For i = 0 To disp_VisitRecs.Count - 1
            ' A RecordKey that does not parse gives ParseInt's default, so it only matches if ky
            ' equals that default.
            tky = ParseInt(disp_VisitRecs.Item(i).RecordKey)
            If tky = ky Then
                disp_VisitRecs.Item(i).FormInstanceVD.Remote_Cmd = "Meds"
            End If
        Next

    End Sub

#Region "Mainform Nurse Office Clk Actions"
    ''' <summary>
    ''' Left click on the info area opens About; right click triggers RefreshData.
    ''' </summary>
    Private Sub vb_Info_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles vb_Info.MouseLeftButtonUp
        Call ShowAbout()
    End Sub

    Private Sub vb_Info_MouseRightButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles vb_Info.MouseRightButtonUp
        Call RefreshData()
    End Sub

#End Region

End Class
