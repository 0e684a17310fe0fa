' Runs the clinic visits window, which has three tabs. The Record tab opens a new visit for a
' student or teacher. The student comes from lists filtered by grade or teacher, or from a scanned
' ID. The Todays tab shows today's visits, or students who missed a daily visit, and refreshes
' every three minutes. The LookUp tab turns the selection controls into a SQL string, loads the
' rows into Visit_Logs or reads them directly, and binds them through Fill_lv to two dispVisits
' lists, whose single checked item drives the info, detail and print buttons. Shared flags
' coordinate the handlers: prog_ctrl hides truncation warnings during programmatic refreshes,
' sql_stmt carries the last lookup query to printing, StartUp_ShutDown blocks refreshes until
' Loaded, and Static processing flags stop handlers from re-entering themselves; Option Compare
' Text makes = and <> on strings case-insensitive here, but not .NET methods such as IndexOf,
' StartsWith or Contains.
Option Compare Text
Imports System.IO
Imports System.Data
Imports System.Data.SqlClient
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Input
Imports System.Windows.Media
Imports NAV4_DBAcc
Imports DorvaLor

''' <summary>
''' Interaction logic for Visits.xaml
''' </summary>
Partial Public Class Visits

    ''' <summary>
    ''' Raises Tick every three minutes once started in the constructor. The Tick handler refills
    ''' today's list, and Visits_Closing stops the timer.
    ''' </summary>
    Private WithEvents tmr_TodaysVisits As System.Windows.Threading.DispatcherTimer

    ' Kinds of field: a date for Share_Rpts.Date_Chk (1: a date, no blank), a text for Prep_Fld (its length).
    Private Enum FType As Short
        FldDate = 1
        FldChar = GenDB.Fld_Type.LengthVarChar
    End Enum

    ' Next several variables are initialized when screen is loaded ...
    Private lastTop, lastLeft, lastHt, lastWid As Integer
    Private proc_lst As ArrayList                   ' (Recycled) List of Procedures given to current student
    Private studLst_cur As StudLst                  ' = {Stud1, Stud2, ...}
    Private tchrLst_cur As Teachers                 ' = {Tchr01, Tchr02, ...}
    Private grdLst_cur As ObservableCollection(Of String)            ' = {Grade9, Grade10, ...}
    ''' <summary>
    ''' Item sources for lv_Students, lv_Grades and lv_Teachers. Each holds key/text pairs plus the
    ''' IsSelected flag that the SelectionChanged handlers move from the old item to the new one.
    ''' </summary>
    Private disp_SL_Students As dispSimpleList
    Private disp_SL_Grades As dispSimpleList
    Private disp_SL_Teachers As dispSimpleList
    ''' <summary>
    ''' Scratch list that lv_Students_MouseMove clears and reloads for the one student under the
    ''' mouse pointer.
    ''' </summary>
    Private lclStuds As Students
    ''' <summary>
    ''' Holds the last statement built by cmd_Visit_LU_Click, without its Order By. cmd_Print_Click
    ''' reads it, and an empty value means there is nothing to print. Fill_Today declares a local of
    ''' the same name, so refreshing today's list never changes this field.
    ''' </summary>
    Private sql_stmt As String
    ''' <summary>
    ''' While True, Fill_Today and the lookup skip the 'Not All Records Retrieved' message.
    ''' Visits_Loaded and Remote_Cmd set it around their programmatic refreshes.
    ''' </summary>
    Private prog_ctrl As Boolean                    ' Indicates a program operation is in control
    ''' <summary>
    ''' Fill_Today returns at once while this is True. The constructor sets it, and Visits_Loaded
    ''' clears it, so today's list is first filled from InitForm.
    ''' </summary>
    Private StartUp_ShutDown As Boolean             ' Indicates the form is Starting or Closing !
    ''' <summary>
    ''' Goes into every generated 'Select Top N'. A result count that reaches it triggers the
    ''' warning that rows were cut off.
    ''' </summary>
    Private maxRecs As Integer                      ' Max # of rows to retrieve from MediTrak db

    ''' <summary>
    ''' The lists behind lv_Visits_0 (Todays tab) and lv_Visits_1 (LookUp tab). Fill_lv rebuilds
    ''' them. The IsChecked flag on their items selects the visit that the info, student and detail
    ''' actions use.
    ''' </summary>
    Private disp_Visits_0, disp_Visits_1 As dispVisits

    ''' <summary>
    ''' Prepares the lists and the timer before the window is shown. StartUp_ShutDown is left True,
    ''' so a Tick arriving before Loaded does nothing.
    ''' </summary>
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        lastTop = 0
        lastLeft = 0
        lastHt = 0
        lastWid = 0
        SetWindow("Visits", Me)
        prog_ctrl = True
        StartUp_ShutDown = True
        proc_lst = New ArrayList
        studLst_cur = New StudLst
        lclStuds = New Students
        tchrLst_cur = Teacherlst_All.Copy
        If tchrLst_cur.Count > 0 Then tchrLst_cur.RemoveAt(0)  ' remove blank teacher
        grdLst_cur = CloneList(Gradelst_All)
        If grdLst_cur.Count > 0 Then grdLst_cur.RemoveAt(0)

        disp_SL_Students = New dispSimpleList
        disp_SL_Grades = New dispSimpleList
        disp_SL_Teachers = New dispSimpleList

        tmr_TodaysVisits = New System.Windows.Threading.DispatcherTimer
        tmr_TodaysVisits.Interval = New TimeSpan(0, 3, 0)  ' 3 Minutes
        ' DispatcherTimer.Start sets IsEnabled back to True, so the line above does not leave the
        ' timer idle. The first Tick comes three minutes after construction.
        tmr_TodaysVisits.IsEnabled = False
        tmr_TodaysVisits.Start()
        sql_stmt = ""
        ' 250 caps each retrieval. Fill_Today and the lookup compare their row counts against this
        ' same value.
        maxRecs = 250

        disp_Visits_0 = New dispVisits
        disp_Visits_1 = New dispVisits
    End Sub

    ''' <summary>
    ''' Saves the column layouts of both visit grids and the last window geometry, stops the refresh
    ''' timer, and drops the combo's item source.
    ''' </summary>
    Private Sub Visits_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing

        ' Focus moves first so that any pending lost-focus validation on another box finishes
        ' before the layouts and geometry below are saved.
        txt_StudID_LU0.Focus()  ' forces textbox's lostFocus to fire
        lv_Config_Save(gv_Visits_0, "Visits_lv_Visits_0")
        lv_Config_Save(gv_Visits_1, "Visits_lv_Visits_1")

        ' Stopping here keeps a Tick from calling Fill_Today while the window is being torn down.
        tmr_TodaysVisits.Stop()
        cbo_Students.ItemsSource = Nothing
        studLst_cur = Nothing
        SetWindowValues("Visits", lastHt, lastWid, lastTop, lastLeft)
    End Sub

    ''' <summary>
    ''' Clears StartUp_ShutDown so Fill_Today may run, then checks tab-level access and closes the
    ''' window if access is denied. Otherwise it fills everything through InitForm. prog_ctrl stays
    ''' True throughout, so the first load shows no truncation message; the Finally block hands
    ''' control back to the user.
    ''' </summary>
    Private Sub Visits_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Try
            StartUp_ShutDown = False
            prog_ctrl = True
            ' The Record tab is made current before the access check, so it is the starting tab
            ' when access is granted.
            tab_Visits.Items.MoveCurrentTo(tab_Visits_Record)
            If Not SetTabLevelAccess(Me) Then
                Me.Close()
                Exit Sub
            End If
            Me.Show()
            InitForm()
        Catch ex As Exception
            rethrow = ErrHdlr.HandleError(Error_Handler.ErrActions.DsplyErr, 235400, "Error initializing Visits selection form.", ex, "No remedy is available.", "Visits:Visits_Load")
            If rethrow Then Throw
            Exit Sub
        Finally
            prog_ctrl = False
        End Try
    End Sub

    ''' <summary>
    ''' Ctrl+Enter is swallowed with a beep. Because this is the tunnelling Preview event, no
    ''' control inside the window receives that key combination.
    ''' </summary>
    Private Sub Visits_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) Handles Me.PreviewKeyDown
        Try
            If e.KeyboardDevice.Modifiers = ModifierKeys.Control Then
                If e.Key = Key.Enter Or e.Key = Key.Return Then
                    SoundBeep()
                    e.Handled = True
                End If
            End If
        Catch ex As Exception
            Share_Rpts.Put2LogFile("Visits_PreviewKeyDown: Error - " & ex.Message)
        End Try
    End Sub

#Region " Form Level Functions/Methods  "

    Private Sub Form_LocationChanged(ByVal sender As Object, ByVal e As EventArgs) Handles Me.LocationChanged
        ' Mod 10000 keeps the stored value below five digits. For example, a Top of 12345.4
        ' becomes 2345.4, and CInt turns that into 2345.
        lastTop = CInt(Me.Top Mod 10000)
        lastLeft = CInt(Me.Left Mod 10000)
    End Sub

    Private Sub Form_SizeChanged(ByVal sender As Object, ByVal e As SizeChangedEventArgs) Handles Me.SizeChanged
        ' Same bound as the location values. The pair is written out by SetWindowValues when the
        ' window closes.
        lastHt = CInt(Me.ActualHeight Mod 10000)
        lastWid = CInt(Me.ActualWidth Mod 10000)
    End Sub

#End Region

#Region " Control Procedure Routines  "

    ''' <summary>
    ''' Brings an already open DaysMedsProcs window to the front instead of opening a second one.
    ''' Get_Form_Index gives a negative result when none is open.
    ''' </summary>
    Private Sub cmd_DaysMeds_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_DaysMeds.Click
        Dim indx As Integer = Get_Form_Index("DaysMedsProcs")
        If indx >= 0 Then
            Form2Front(CType(My.Application.Windows.Item(indx), DaysMedsProcs))
        Else
            Dim frm_Rpts As New DaysMedsProcs
            frm_Rpts.Show()
        End If
    End Sub

    ''' <summary>
    ''' Builds a GenericReport from the current tab's query and submits it. The Todays tab uses the
    ''' condition part of Build_Daily_Select, and the LookUp tab uses the stored sql_stmt; the
    ''' Record tab prints nothing. The report's From clause is then rebuilt from its TableList, with
    ''' Highest_Daily_Visit, Visit_Meds and Students added whenever the condition refers to them.
    ''' </summary>
    Private Sub cmd_Print_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles cmd_Print.Click
        Dim Title As String = ""
        Dim Where_Clause As String = "", Ord_By As String = ""
        Dim vlAbbr As String = "", whclause As String = ""
        Dim indx1, indx2 As Integer, AddedHighestDailyVisit_RevNo As Boolean

        ' A second click while a report is being prepared exits at once. The Static flag survives
        ' between calls and is cleared in Finally, even on the early Exit Sub paths.
        Static processing_now As Boolean
        If processing_now Then Exit Sub
        processing_now = True
        Try
            Dim Rpt2Use As GenericReport = Nothing
            Dim tbls As New clsSQL_Tables

            vlAbbr = Table_Abbr("Visit_Log")
            ' Newest visits first: by date, then by arrival time within a date.
            Ord_By = vlAbbr & ".Visit_Date desc, " & vlAbbr & ".Time_In desc"
            AddedHighestDailyVisit_RevNo = False

            Select Case CType(tab_Visits.SelectedItem, TabItem).Name
                Case "tab_Visits_Todays"
                    Where_Clause = Build_Daily_Select()
                    ' IndexOf is case-sensitive even under Option Compare Text, so only 'From' and
                    ' 'Where' spelled in exactly this case are found.
                    indx1 = Where_Clause.IndexOf("From")
                    indx2 = Where_Clause.IndexOf("Where")
                    If indx1 > -1 Then
                        If indx2 > -1 Then
                            ' whclause is rebuilt from the report's TableList further down, so
                            ' this slice only lives until then.
                            whclause = Where_Clause.Substring(indx1, indx2 - indx1)
                        Else
                            whclause = Where_Clause.Substring(indx1)
                        End If
                    End If
                    If indx2 > -1 Then
                        AddedHighestDailyVisit_RevNo = Where_Clause.Contains("Highest_Daily_Visit")
                        ' Adding 5 skips the word 'Where' itself. For example, '... Where X = 1'
                        ' keeps ' X = 1', which is later prefixed with 'Where ' again.
                        Where_Clause = Where_Clause.Substring(indx2 + 5)
                    End If
                    Rpt2Use = clsRptList.Get_RptByName("Visit_Sumry")
                    ' In missed mode the report switches to sub-report 9 and receives the selected
                    ' student's key as its body text. No selected student leaves BodyText
                    ' unchanged.
                    If chk_MissedVisits.IsChecked Then
                        Title = "Today's Missed Visits"
                        Rpt2Use.SubReportNo = 9
                        If cbo_Students.SelectedIndex >= 0 Then
                            Rpt2Use.BodyText = CType(cbo_Students.Items(cbo_Students.SelectedIndex), StudItem).Student_Key.ToString
                        End If
                    Else
                        Title = "Today's Visits (Summary)"
                    End If
                Case "tab_Visits_LookUp"
                    Where_Clause = Me.sql_stmt
                    ' LastIndexOf takes the last 'Where' in the stored statement, so everything
                    ' after it becomes the condition.
                    indx2 = Where_Clause.LastIndexOf("Where")
                    If indx2 > -1 Then
                        AddedHighestDailyVisit_RevNo = Where_Clause.Contains("Highest_Daily_Visit")
                        Where_Clause = Where_Clause.Substring(indx2 + 5)
                    End If
                    ' This test comes after the substring step, but an empty sql_stmt is left
                    ' empty by it, so the message still appears whenever no lookup has been run.
                    If sql_stmt.Length = 0 Then
                        Where_Clause = "There is no valid selection to print." & CRLF
                        Where_Clause &= "Please make your selection on this tab, press" & CRLF
                        Where_Clause &= "the 'Retrieve' button, then the 'Print' button." & CRLF
                        Where_Clause &= "(Note that Daily Visits Missed is not currently supported.)"
                        ShowMsg(Where_Clause, "Valid Selection Required")
                        Exit Sub
                    End If
                    Rpt2Use = clsRptList.Get_RptByName("Visit_Sumry")
                    ' For the missed-dose lookup the whole stored Select is used. The
                    ' StartsWith('Select ') test below then passes it to the report unchanged
                    ' instead of prefixing 'Where '.
                    If chk_DailyVisits_0.IsChecked Then
                        Where_Clause = Me.sql_stmt
                        Title = "Missed Visits"
                        Rpt2Use.SubReportNo = 9
                        If cbo_Students.SelectedIndex >= 0 Then
                            Rpt2Use.BodyText = CType(cbo_Students.Items(cbo_Students.SelectedIndex), StudItem).Student_Key.ToString
                        End If
                    Else
                        Title = "Clinic Visits Summary"
                        ' A medication criterion joined Visit_Meds into the lookup, so the report
                        ' needs that table as well.
                        If sql_stmt.Contains("Visit_Meds") Then
                            If Not Rpt2Use.TableList.Contains("Visit_Meds") Then Rpt2Use.TableList.Add("Visit_Meds")
                        End If
                    End If
                Case "tab_Visits_Record"
                    ' Nothing to print on the Record tab. The Finally block still clears the busy
                    ' flag.
                    Exit Sub
            End Select
            Rpt2Use.Title = Title
            ' Only the missed-dose statement starts with 'Select '. Every other condition is a
            ' bare expression and gets 'Where ' in front.
            If Where_Clause.StartsWith("Select ") Then
                Rpt2Use.sqlClause_Where = Where_Clause
            Else
                Rpt2Use.sqlClause_Where = "Where " & Where_Clause
            End If
            Rpt2Use.sqlClause_OrderBy = "Order By " & Ord_By
            ' Let's update GenericReport's TableList to include required tables ...
            If AddedHighestDailyVisit_RevNo Or Where_Clause.Contains("Highest_Daily_Visit") Then
                If Not Rpt2Use.TableList.Contains("Highest_Daily_Visit") Then Rpt2Use.TableList.Add("Highest_Daily_Visit")
            End If
            If Where_Clause.Contains(Table_Abbr("Visit_Meds") & ".") Then
                If Not Rpt2Use.TableList.Contains("Visit_Meds") Then Rpt2Use.TableList.Add("Visit_Meds")
            End If
            ' Students is always added, so the loop below always has at least one table to start
            ' from.
            If Not Rpt2Use.TableList.Contains("Students") Then Rpt2Use.TableList.Add("Students")
            whclause = "From "
            ' TableList entries are consumed two at a time. The first pair opens the From clause
            ' with table 0 and its alias, then joins table 1 to it. Each later pair adds one join
            ' line. For example, a list of 4 produces loop passes at 0 and 2; a list of 3 produces
            ' one pass covering entries 0 and 1.
            For indx1 = 0 To Rpt2Use.TableList.Count - 2 Step 2
                If indx1 = 0 Then
                    whclause &= Rpt2Use.TableList(indx1) & " As " & Table_Abbr(Rpt2Use.TableList(indx1)) & " (NoLock) "
                    whclause &= tbls.Get_Join_Clause(Rpt2Use.TableList(indx1 + 1), Rpt2Use.TableList(indx1))
                Else
                    whclause &= CRLF & tbls.Get_Join_Clause(Rpt2Use.TableList(indx1), Rpt2Use.TableList(indx1 + 1))
                End If
            Next
            Rpt2Use.sqlClause_From = whclause
            ' The report is registered in Open_IRpts before it is submitted by its key name.
            Open_IRpts.Add(Rpt2Use)
            clsRptList.Submit(Rpt2Use.KeyName)
        Catch ex As Exception
            rethrow = ErrHdlr.HandleError(Error_Handler.ErrActions.DsplyErr, 235401, "Error printing report.", ex, "No remedy is available.", "Visits:cmd_Print_Click")
            If rethrow Then Throw
            Exit Sub
        Finally
            processing_now = False
        End Try
    End Sub

    Private Sub cmd_Quit_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_Quit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Opens the visit detail for the student selected in lv_Students. If no student is selected,
    ''' it uses the teacher selected in lv_Teachers and passes isTchr True. Archived students are
    ''' refused with a message. If neither list has a selection, the user is asked to pick a
    ''' student.
    ''' </summary>
    Private Sub cmd_Record_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles cmd_Record.Click
        Static processing_now As Boolean
        If processing_now Then Exit Sub
        Try
            processing_now = True
            Dim StudNm As String
            Dim StudKey, indx As Integer, isTchr As Boolean
            ' Throttles rapid repeats. When hasMinTimeElapsed reports that too little time has
            ' passed, the call is ignored, and Finally clears the busy flag.
            If Not hasMinTimeElapsed(100000000 / 10) Then Exit Sub
            isTchr = False
            indx = lv_Students.SelectedIndex
            If indx > -1 Then
                With CType(lv_Students.Items(indx), dispSimpleItem)
                    StudNm = .Text
                    StudKey = .Key
                End With
                Stdnts.Clear()
                ' The archive check only runs when the key loads exactly one Students row. Any
                ' other count skips the check, and the detail form still opens.
                If Stdnts.Load_col("Student_Key = " & StudKey.ToString, False) = 1 Then
                    ' School number 999 is what this code treats as archived, as the message
                    ' states.
                    If Stdnts.Item(0).School_No = 999 Then
                        StudNm = "This student (" & StudNm & ") is an Archived student." & CRLF
                        StudNm &= "You may not create a visit record for this student."
                        ShowMsg(StudNm, "Deleted Student Selected")
                        Exit Sub
                    End If
                End If
            Else
                indx = lv_Teachers.SelectedIndex
                If indx = -1 Then
                    StudNm = "Please select a student from the leftmost list."
                    ShowMsg(StudNm, "No Student Selected")
                    Exit Sub
                End If
                With CType(lv_Teachers.Items(indx), dispSimpleItem)
                    StudNm = .Text
                    StudKey = .Key
                End With
                isTchr = True
            End If
            ' The same key slot carries either a student or a teacher key; isTchr tells
            ' Send2Detail which one it is.
            Send2Detail(StudKey, 0, isTchr)
        Catch ex As Exception
            rethrow = ErrHdlr.HandleError(Error_Handler.ErrActions.DsplyErr, 235402, "Error bringing up Clinic Visit form.", ex, "No remedy is available.", "Visits:cmd_Record_Click")
            If rethrow Then Throw
            Exit Sub
        Finally
            processing_now = False
        End Try

    End Sub

    Private Sub cmd_Refresh_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_Refresh.Click
        Fill_Today()
    End Sub

    ''' <summary>
    ''' Opens visit templates through the same Send2Detail path. It passes the local school number
    ''' where a student key normally goes, visit number 0, and the 'Z' qualifier.
    ''' </summary>
    Private Sub cmd_Templates_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
        Handles cmd_Templates.Click
        Static processing_now As Boolean
        If processing_now Then Exit Sub
        Try
            processing_now = True
            Dim sn As Short, ID As Integer
            sn = Lcl_School.School_No
            ID = 0
            Send2Detail(sn, ID, False, "Z")
        Catch ex As Exception
            rethrow = ErrHdlr.HandleError(Error_Handler.ErrActions.DsplyErr, 235404, "Error initializing Visit Templates.", ex, "No remedy is available.", "Visits:cmd_Templates_Click")
            If rethrow Then Throw
            Exit Sub
        Finally
            processing_now = False
        End Try
    End Sub

    ''' <summary>
    ''' Picks the student to show. On the Record tab it is the one selected in lv_Students. On the
    ''' visit tabs it is the owner of the first checked visit, and on LookUp, failing that, the
    ''' student chosen in cbo_Students. Without a key the user gets a message.
    ''' </summary>
    Private Sub cmd_StudentInfo_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
        Handles cmd_StudentInfo.Click
        ' Opens the Student Information screen

        Static processing_now As Boolean
        If processing_now Then Exit Sub
        processing_now = True
        Try
            Dim indx, StudKey As Integer, frm_Stuff As StudentInfo, frstLvl As String, StudNo As String
            Dim Lst2Use As dispVisits

            ' With no tab selected there is no context to pick a student from, so nothing opens.
            If tab_Visits.SelectedItem Is Nothing Then Exit Sub
            frstLvl = CType(tab_Visits.SelectedItem, TabItem).Name
            StudNo = ""
            If frstLvl = "tab_Visits_Record" Then
                If lv_Students.SelectedIndex > -1 Then
                    StudKey = CType(lv_Students.SelectedItem, dispSimpleItem).Key
                    StudNo = StudKey.ToString
                End If
            Else
                ' Visits Tabs (0 and 1)
                If frstLvl = "tab_Visits_LookUp" Then
                    Lst2Use = disp_Visits_1
                Else
                    Lst2Use = disp_Visits_0
                End If
                With Lst2Use
                    ' The first checked visit wins. SetSingleCheck normally leaves at most one
                    ' visit checked.
                    For indx = 0 To .Count - 1
                        If .Item(indx).IsChecked Then
                            StudKey = .Item(indx).Student_Key
                            StudNo = StudKey.ToString
                            Exit For
                        End If
                    Next
                    If StudNo.Length = 0 Then
                        If frstLvl = "tab_Visits_LookUp" Then
                            ' GoTo Student's Info via tab 1's selected student
                            ' (NOTE - On tab 0, the Visit itself contains the student info)
                            If cbo_Students.SelectedIndex >= 0 Then
                                StudKey = CType(cbo_Students.Items(cbo_Students.SelectedIndex), StudItem).Student_Key
                                StudNo = StudKey.ToString
                            End If
                        End If
                    End If
                End With
            End If
            If StudNo.Length = 0 Then
                ShowMsg("Please select the student whom you want to review.", "No Record Selected")
                Exit Sub
            End If
            ' The chosen key reaches the new StudentInfo window as a 'Slct <key>' command through
            ' its Remote_Cmd, once the window is shown.
            frm_Stuff = New StudentInfo
            frm_Stuff.Show()
            frm_Stuff.Remote_Cmd = "Slct " & StudNo
        Catch ex As Exception
            rethrow = ErrHdlr.HandleError(Error_Handler.ErrActions.DsplyErr, 235405, "Error initializing Student Information form.", ex, "No remedy is available.", "Visits:cmd_StudentInfo_Click")
            If rethrow Then Throw
            Exit Sub
        Finally
            processing_now = False
        End Try

    End Sub

    ''' <summary>
    ''' Serves both lookup buttons. Index 0 resets the criteria controls to their defaults. Index 1
    ''' turns the criteria into SQL, loads the matching visits into lv_Visits_1, and keeps the
    ''' statement in sql_stmt for printing. Ticking the missed-daily box instead produces a complete
    ''' Select that lists the dates on which a selected student's scheduled doses were not recorded.
    ''' </summary>
    Private Sub cmd_Visit_LU_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
        Handles cmd_Visit_LU_0.Click, cmd_Visit_LU_1.Click
        Dim Str, Str2, From_Clause, Where_Clause As String, startWAdmitDate, endWAdmitDate As String
        Dim tbl_Lst As List(Of String), Join_Stmt As String
        Dim medkey, compindx, admitDt_grd, yrstarted_k As Integer
        Dim vLogs As Visit_Logs
        Dim vlog As Visit_Log, id As Integer, UseHasBeenScheduled_Clause As Boolean
        Dim joinedMedNo_Clause As String
        Dim sqlReader As SqlDataReader = Nothing

        Static processing_now As Boolean
        If processing_now Then Exit Sub
        processing_now = True
        Try
            Dim btn As Button = Nothing
            ' ResolveControlIndex gives the number at the end of the clicked button's name, or -1
            ' when it cannot resolve one.
            Dim idx As Integer = Share_Rpts.ResolveControlIndex(eventSender, btn)
            If idx = -1 Then Exit Sub
            ' The lookup list is cleared on both paths, so stale results never sit beside changed
            ' criteria.
            Clear_VisitList1()     ' default
            If idx = 0 Then
                ' Set visit selection criteria controls to default values ...
                cbo_Students.SelectedIndex = -1
                chk_DailyVisits_0.IsEnabled = False
                cbo_Teacher.SelectedIndex = -1
                cbo_Medication.SelectedIndex = -1
                cbo_Complaint.SelectedIndex = -1
                cbo_Grade.SelectedIndex = -1
                txt_StudID_LU1.Text = ""
                ' The default window is the last 28 days, the same default InitForm applies.
                txt_AdmitDates_0.Text = Date.Today.AddDays(-28).ToString("M/dd/yy")     ' Default
                txt_AdmitDates_1.Text = ""
                cbo_VType.SelectedIndex = -1
                cbo_AdmitBySrch.SelectedIndex = -1
                cbo_Release_To.SelectedIndex = -1
                chk_DailyVisits_0.IsChecked = False
                chk_DailyVisits_1.IsChecked = False
            Else
                Me.Cursor = Cursors.Wait

                tbl_Lst = New List(Of String)
                ' These three tables are always present, so the join-building loop further down
                ' always runs. Visit_Meds is appended only for a medication criterion.
                tbl_Lst.Add("vwHighest_RevNo")
                tbl_Lst.Add("Visit_Log")
                tbl_Lst.Add("Students")
                '
                ' Students Clause
                Dim Studs_needed As Boolean = False
                ' Studs_needed actually means 'a condition is already in Where_Clause'. Each
                ' clause below adds ' AND ' only when it is True, and otherwise sets it, so the
                ' first condition never gets a leading AND. For example, a selected student plus a
                ' visit type give the student test, then ' AND ', then the visit type test.
                Dim studTbl, vlogTbl As String
                studTbl = Share_Rpts.Table_Abbr("Students")
                vlogTbl = Share_Rpts.Table_Abbr("Visit_Log")
                ' An empty school filter adds nothing. Otherwise, Archived scope also accepts
                ' visits stamped with School_No 999, while other scopes also accept visits stamped
                ' with any active school. For the Admin visit type, visits whose Student_Key is in
                ' that same list are accepted too.
                Where_Clause = allSchls.SQL_WhichSchool(studTbl & ".")
                If Where_Clause.Length > 0 Then
                    If allSchls.WhichSchoolType_Get = "Archived" Then
                        Where_Clause = "(" & Where_Clause & " Or " & vlogTbl & ".School_No = 999)"
                    Else
                        Where_Clause = "(" & Where_Clause & " Or " & vlogTbl & ".School_No IN(" & allSchls.ListofActiveSchools & ")"
                        If cbo_VType.Text = "Admin" Then
                            Where_Clause &= " Or " & vlogTbl & ".Student_Key IN(" & allSchls.ListofActiveSchools & "))"
                        Else
                            Where_Clause &= ")"
                        End If
                    End If
                    Studs_needed = True
                End If
                '
                ' Student Clause
                joinedMedNo_Clause = ""     ' to insure selection summary that includes admin. tasks is correct
                id = -1
                admitDt_grd = cbo_Students.SelectedIndex
                ' Index 0 of cbo_Students is not treated as a student, so only a real selection
                ' filters by one key.
                If admitDt_grd > 0 Then
                    If Studs_needed Then Where_Clause &= " AND " Else Studs_needed = True
                    id = CType(cbo_Students.Items(admitDt_grd), StudItem).Student_Key
                    Where_Clause &= vlogTbl & ".Student_Key = " & id.ToString
                ElseIf NA_Globals.IsAdministrator AndAlso Not cbo_VType.Text = "Admin" AndAlso cbo_Students.Items.Count > 1 Then
                    If Studs_needed Then Where_Clause &= " AND " Else Studs_needed = True
                    Where_Clause &= vlogTbl & ".Student_Key In("
                    For yrstarted_k = 0 To cbo_Students.Items.Count - 1
                        If yrstarted_k > 0 Then Where_Clause &= ", "
                        Where_Clause &= CType(cbo_Students.Items(yrstarted_k), StudItem).Student_Key.ToString
                    Next
                    For compindx = 0 To cbo_Teacher.Items.Count - 1
                        If Where_Clause.Length > 0 Then Where_Clause &= ", "
                        Where_Clause &= CType(cbo_Teacher.Items(compindx), ComboBoxItem).Tag.ToString
                    Next
                    Where_Clause &= ")"
                End If
                '
                ' Teacher Clause
                medkey = Get_cbo_SelectedKey(cbo_Teacher)
                ' A teacher choice filters students by their Teacher_Key. With no single student
                ' chosen, it also starts joinedMedNo_Clause, a second alternative that matches
                ' visits whose Student_Key equals the teacher key.
                If medkey > 0 Then
                    If Studs_needed Then Where_Clause &= " AND " Else Studs_needed = True
                    Where_Clause &= studTbl & ".Teacher_Key = " & medkey.ToString
                    If admitDt_grd <= 0 Then joinedMedNo_Clause = ") Or (" & vlogTbl & ".Student_Key = " & medkey.ToString
                End If
                '
                ' Medication Clause
                medkey = Get_cbo_SelectedKey(cbo_Medication)
                If medkey > 0 Then
                    If Studs_needed Then Where_Clause &= " AND " Else Studs_needed = True
                    Str = Table_Abbr("Visit_Meds") & ".Med_Key = " & medkey.ToString
                    Where_Clause &= Str
                    If joinedMedNo_Clause.Length > 0 Then joinedMedNo_Clause &= " And " & Str
                    ' The Med_Key test refers to the Visit_Meds alias, so that table must join the
                    ' From clause built below.
                    If Not tbl_Lst.Contains("Visit_Meds") Then tbl_Lst.Add("Visit_Meds")
                End If
                '
                ' Complaint Clause
                compindx = cbo_Complaint.SelectedIndex
                If compindx > 0 Then
                    If Studs_needed Then Where_Clause &= " AND " Else Studs_needed = True
                    Str = vlogTbl & ".Student_Explanation Like "
                    ' The complaint text is wrapped in % on both sides, so any explanation
                    ' containing it matches. The empty item at index 0 adds no test.
                    Str &= Prep_Fld("%" & CType(cbo_Complaint.Items(compindx), ComboBoxItem).Content.ToString.Trim & "%")
                    Where_Clause &= Str
                    If joinedMedNo_Clause.Length > 0 Then joinedMedNo_Clause &= " And " & Str
                End If
                '
                ' Grade Clause
                compindx = cbo_Grade.SelectedIndex
                If compindx > 0 Then
                    If Studs_needed Then Where_Clause &= " AND " Else Studs_needed = True
                    ' A grade is matched through the student's Yr_Started_K, calculated by
                    ' Get_Yr_Started_K from the grade number, not through a stored grade.
                    admitDt_grd = Convert_Grade(First_Word(CType(cbo_Grade.Items(compindx), ComboBoxItem).Content.ToString))
                    yrstarted_k = Get_Yr_Started_K(CShort(admitDt_grd))
                    Where_Clause &= studTbl & ".Yr_Started_K = " & yrstarted_k.ToString
                End If
                '
                ' Admitted By Clause
                Str = cbo_AdmitBySrch.Text.Trim
                If Str.Length > 0 Then
                    ' Only the text before the first space is compared. For example, 'AB day
                    ' shift' matches Admitted_By 'AB'.
                    compindx = Str.IndexOf(" "c)
                    If compindx > -1 Then Str = Str.Substring(0, compindx)
                    If Studs_needed Then Where_Clause &= " AND " Else Studs_needed = True
                    Str2 = vlogTbl & ".Admitted_By = " & Prep_Fld(Str)
                    Where_Clause &= Str2
                    If joinedMedNo_Clause.Length > 0 Then joinedMedNo_Clause &= " And " & Str2
                End If
                '
                ' Release_To Clause
                Str = cbo_Release_To.Text.Trim
                If Str.Length > 0 Then
                    If Studs_needed Then Where_Clause &= " AND " Else Studs_needed = True
                    Str2 = vlogTbl & ".ReleaseTo = " & Prep_Fld(Str)
                    Where_Clause &= Str2
                    If joinedMedNo_Clause.Length > 0 Then joinedMedNo_Clause &= " And " & Str2
                End If
                '
                ' Student ID Clause
                Str = txt_StudID_LU1.Text.Trim
                If Str.Length > 0 Then
                    If Studs_needed Then Where_Clause &= " AND " Else Studs_needed = True
                    ' FType.FldChar tells Prep_Fld to treat the ID as text of that length kind.
                    Where_Clause &= studTbl & ".Student_ID = " & Prep_Fld(Str, FType.FldChar)
                End If
                '
                ' Admit_Date Clause
                startWAdmitDate = txt_AdmitDates_0.Text.Trim
                endWAdmitDate = txt_AdmitDates_1.Text.Trim
                ' Both dates give Between (inclusive at both ends), only a start gives >=, and
                ' only an end gives <=. CDate throws on unreadable text, which the outer handler
                ' reports.
                If startWAdmitDate.Length > 0 AndAlso endWAdmitDate.Length > 0 Then
                    If Studs_needed Then Where_Clause &= " AND " Else Studs_needed = True
                    startWAdmitDate = Prep_Fld(CDate(startWAdmitDate))
                    endWAdmitDate = Prep_Fld(CDate(endWAdmitDate))
                    Str2 = vlogTbl & ".Visit_Date Between " & startWAdmitDate & " AND " & endWAdmitDate
                    Where_Clause &= Str2
                    If joinedMedNo_Clause.Length > 0 Then joinedMedNo_Clause &= " And " & Str2
                ElseIf startWAdmitDate.Length > 0 Then
                    If Studs_needed Then Where_Clause &= " AND " Else Studs_needed = True
                    startWAdmitDate = Prep_Fld(CDate(startWAdmitDate))
                    Str2 = vlogTbl & ".Visit_Date >= " & startWAdmitDate
                    Where_Clause &= Str2
                    If joinedMedNo_Clause.Length > 0 Then joinedMedNo_Clause &= " And " & Str2
                ElseIf endWAdmitDate.Length > 0 Then
                    If Studs_needed Then Where_Clause &= " AND " Else Studs_needed = True
                    endWAdmitDate = Prep_Fld(CDate(endWAdmitDate))
                    Str2 = vlogTbl & ".Visit_Date <= " & endWAdmitDate
                    Where_Clause &= Str2
                    If joinedMedNo_Clause.Length > 0 Then joinedMedNo_Clause &= " And " & Str2
                End If
                '
                ' Visit_Type Clause
                Str = cbo_VType.Text.Trim
                If Str.Length > 0 Then
                    If Studs_needed Then Where_Clause &= " AND " Else Studs_needed = True
                    Str2 = vlogTbl & ".Visit_Type = " & Prep_Fld(Str)
                    Where_Clause &= Str2
                    If joinedMedNo_Clause.Length > 0 Then joinedMedNo_Clause &= " And " & Str2
                End If
                '
                ' Daily_Visit_Indicator Clause
                UseHasBeenScheduled_Clause = False      ' indicates the "Has_Been_Scheduled" logic is used
                ' Daily visits only, leaving out the entries whose Notes mark a missed scheduled
                ' med.
                If chk_DailyVisits_1.IsChecked Then
                    If Studs_needed Then Where_Clause &= " AND " Else Studs_needed = True
                    Where_Clause &= vlogTbl & ".Visit_Type = 'Daily' And "
                    Where_Clause &= vlogTbl & ".Notes <> 'Scheduled Med missed.'"     ' 6/18/16
                ElseIf chk_DailyVisits_0.IsChecked Then
                    ' Missed mode discards every condition built so far and replaces Where_Clause
                    ' with a complete Select for one student.
                    UseHasBeenScheduled_Clause = True
                    admitDt_grd = cbo_Students.SelectedIndex
                    If admitDt_grd > 0 Then
                        id = CType(cbo_Students.Items(admitDt_grd), StudItem).Student_Key
                    Else
                        '- can't use the daily 'No Show' clause without a selected student
                        cmd_Print.Visibility = Visibility.Hidden
                        Exit Sub
                    End If
                    '
                    ' Indicator forces the "Scheduled Med/Proc Logic"
                    Where_Clause = "Select vda.Student_Key, vda.visit_Date, vda.Med_Key, vda.Med_No, vda.Dose_No"
                    Where_Clause &= " From ("
                    Where_Clause &= " 	Select vd.visit_Date, md.Student_Key, md.Med_Key, md.Med_No, md.Dose_No, md.StartDate, md.EndDate"
                    Where_Clause &= " 	From ("
                    Where_Clause &= " 			Select distinct 'X' as dummy, visit_Date"
                    Where_Clause &= " 			From Visit_Log"
                    ' vd lists each date on which any visit was logged. The range rules match the
                    ' ordinary date clause, except for the no-start cases below.
                    If txt_AdmitDates_0.Text.Length > 0 AndAlso txt_AdmitDates_1.Text.Length > 0 Then
                        Str = "Visit_Date Between " & Prep_Fld(CDate(txt_AdmitDates_0.Text))
                        Str &= " And " & Prep_Fld(CDate(txt_AdmitDates_1.Text))
                    ElseIf txt_AdmitDates_0.Text.Length > 0 Then
                        Str = "Visit_Date >= " & Prep_Fld(CDate(txt_AdmitDates_0.Text))
                    ElseIf txt_AdmitDates_1.Text.Length > 0 Then
                        ' With only an end date, the range runs from Get_RecentStartDate of that
                        ' end date up to the end date.
                        Str = "Visit_Date Between " & Prep_Fld(Get_RecentStartDate(CDate(txt_AdmitDates_1.Text)))
                        Str &= " And " & Prep_Fld(CDate(txt_AdmitDates_1.Text))
                    Else
                        ' With no dates at all, the range starts at Get_RecentStartDate and has no
                        ' upper limit.
                        Str = "Visit_Date >= " & Prep_Fld(Get_RecentStartDate)
                    End If
                    Where_Clause &= " 			Where " & Str
                    Where_Clause &= " 		) as vd"
                    Where_Clause &= " 	Left Join ("
                    Where_Clause &= " 				Select 'X' as dummy, Student_Key, Med_Key, Med_No, Dose_No, StartDate, EndDate"
                    Where_Clause &= " 				From MedDoses"
                    ' Only doses belonging to the selected student are considered.
                    Where_Clause &= " 				Where Student_Key = " & id.ToString
                    ' With both dates, a dose qualifies when its span overlaps the range: it
                    ' starts no later than the To date and ends no earlier than the From date.
                    If txt_AdmitDates_0.Text.Length > 0 AndAlso txt_AdmitDates_1.Text.Length > 0 Then
                        Where_Clause &= " 				And StartDate <= " & Prep_Fld(CDate(txt_AdmitDates_1.Text))
                        Where_Clause &= "              And EndDate >= " & Prep_Fld(CDate(txt_AdmitDates_0.Text))
                    ElseIf txt_AdmitDates_0.Text.Length > 0 Then
                        Where_Clause &= "              And EndDate >= " & Prep_Fld(CDate(txt_AdmitDates_0.Text))
                    ElseIf txt_AdmitDates_1.Text.Length > 0 Then
                        Where_Clause &= " 				And StartDate <= " & Prep_Fld(CDate(txt_AdmitDates_1.Text))
                    Else
                        Where_Clause &= " 				And StartDate >= " & Prep_Fld(Get_RecentStartDate)
                    End If
                    ' As-needed doses are excluded, so only scheduled ones can be reported
                    ' missing.
                    Where_Clause &= " 				And Frequency Not Like '%PRN%'"
                    Where_Clause &= " 			) as md"
                    ' Both inner queries carry the constant 'X' column, so this join pairs every
                    ' visit date with every qualifying dose.
                    Where_Clause &= " 	On vd.dummy = md.dummy"
                    Where_Clause &= " 	) as vda"
                    ' mg reuses the same date condition (Str), so recorded meds outside the range
                    ' cannot cancel a missing dose.
                    Where_Clause &= " Left Join ("
                    Where_Clause &= " 		Select vl.visit_Date, vm.Med_Key, vm.Med_No"
                    Where_Clause &= " 		From Visit_Log as vl"
                    Where_Clause &= " 		Left Join Visit_Meds as vm"
                    Where_Clause &= " 		On vl.Student_Key = vm.Student_Key And vl.Visit_No = vm.Visit_No And vl.Revision_No = vm.Revision_No"
                    Where_Clause &= " 		Where vl.Student_Key = " & id.ToString
                    Where_Clause &= " 		And vm.Med_Key is Not Null And Med_Key > 0"
                    Where_Clause &= "      And " & Str
                    Where_Clause &= " 	) as mg"
                    ' A date/dose pair with no matching recorded med leaves mg.Med_Key NULL. That
                    ' NULL is exactly what the Where below keeps.
                    Where_Clause &= " On vda.visit_Date = mg.visit_Date And vda.Med_Key = mg.Med_Key And vda.Dose_No = mg.Med_No"
                    Where_Clause &= " Where mg.Med_Key Is NULL"
                    Where_Clause &= " And vda.visit_Date >= vda.StartDate"
                    Where_Clause &= " And vda.visit_Date <= vda.EndDate"
                    ' The statement is saved before Order By is appended. cmd_Print_Click adds its
                    ' own ordering.
                    sql_stmt = Where_Clause
                    Where_Clause &= " Order by vda.visit_Date, vda.Med_Key, vda.Dose_No"
                End If
                ' No criteria at all means no query is run. The user is told, and Print is hidden.
                If Where_Clause.Length = 0 Then
                    Str = "Please make some selection in order to retrieve the visit records."
                    ShowMsg(Str, "No selection criteria specified")
                    cmd_Print.Visibility = Visibility.Hidden
                    Exit Sub
                End If
                '
                ' Now to complete the select statement
                If joinedMedNo_Clause.Length > 0 Then Where_Clause = "(" & Where_Clause & joinedMedNo_Clause & ")"
                ' tbl_Lst always starts with three tables here, so the join branch is the one
                ' used. Each join is from tbl_Lst(0), and each earlier join is wrapped in
                ' parentheses before the next is added.
                If Not UseHasBeenScheduled_Clause Then
                    ' The column list takes all Visit_Log columns, so Load_col gets whole visit
                    ' rows whatever tables are joined.
                    Str = "Select Top " & Me.maxRecs.ToString & " " & Table_Abbr("Visit_Log") & ".* "
                    If tbl_Lst.Count > 1 Then
                        From_Clause = ""
                        For admitDt_grd = 1 To tbl_Lst.Count - 1
                            ' The third argument tells Join_Tables whether this is a later join,
                            ' the same case in which the clause so far is wrapped in parentheses.
                            Join_Stmt = Share_Rpts.Join_Tables(tbl_Lst(0), tbl_Lst(admitDt_grd), (admitDt_grd > 1))
                            If admitDt_grd > 1 Then From_Clause = "(" & From_Clause & ")"
                            From_Clause &= Join_Stmt
                        Next
                        Str &= "From " & From_Clause
                    Else
                        Str &= "From " & tbl_Lst(0) & " as " & Share_Rpts.Table_Abbr(tbl_Lst(0)) & " (Nolock)"
                    End If
                    Where_Clause = Str & " Where " & Where_Clause
                    ' Saved without Order By, like the missed-dose branch, so printing can reuse
                    ' it.
                    sql_stmt = Where_Clause
                    Where_Clause &= " Order By " & Table_Abbr("Visit_Log") & ".Visit_Date desc, " & Table_Abbr("Visit_Log") & ".Time_In desc"
                End If
                If uiTrace Then Logit.LogMulti("Visits.cmd_Visit_LU_Click:SQL: " & Where_Clause)
                vLogs = New Visit_Logs
                If UseHasBeenScheduled_Clause Then
                    Try
                        sqlReader = DB_Access.Run_SQL_Select(NA_Globals.DBType, Where_Clause)
                        If sqlReader.HasRows Then
                            While sqlReader.Read
                                vlog = New Visit_Log
                                vlog.Student_Key = id
                                ' Visit_No -1 marks these rows as not being stored visits.
                                vlog.Visit_No = -1
                                vlog.Visit_Type = "Daily"
                                vlog.Visit_Date = CatchNullD(sqlReader, 1)
                                vlog.Notes = "[No Show]"
                                ' Deduplicates by date and notes, so two doses missed on one day
                                ' produce a single entry. If the loop finds no match, its counter
                                ' ends at vLogs.Count, and the row is added.
                                For admitDt_grd = 0 To vLogs.Count - 1
                                    If vlog.Visit_Date = vLogs.Item(admitDt_grd).Visit_Date AndAlso vlog.Notes = vLogs.Item(admitDt_grd).Notes Then
                                        Exit For
                                    End If
                                Next
                                If admitDt_grd >= vLogs.Count Then
                                    vLogs.Add(vlog)    ' add to the list
                                End If
                            End While
                        End If
                    Catch ex As Exception
                        cmd_Print.Visibility = Visibility.Hidden
                        rethrow = ErrHdlr.HandleError(Error_Handler.ErrActions.DsplyErr, 235406, "Error retrieving visit records.", ex, "No remedy is available.", "Visits:cmd_Visit_LU_Click")
                        If rethrow Then Throw
                    Finally
                        ' The reader is closed on success and on failure.
                        DB_Access.CloseDataReader(sqlReader)
                    End Try
                Else
                    admitDt_grd = vLogs.Load_col(Where_Clause)
                End If
                ' A full page of results suggests more rows exist. The message is suppressed while
                ' prog_ctrl marks a programmatic run.
                If vLogs.Count >= maxRecs AndAlso Not prog_ctrl Then
                    Str = "Only " & Me.maxRecs.ToString & " records of your retrieval request were actually fetched." & CRLF
                    Str &= "To see all of your requested records you will need to restrict the selection criteria."
                    ShowMsg(Str, "Not All Records Retrieved")
                End If
                Fill_lv(1, vLogs)
                vLogs = Nothing
            End If
            ' With results, Print appears and the Retrieve button hides. Without results, the
            ' reverse, matching what Clear_VisitList1 sets.
            If lv_Visits_1.Items.Count > 0 Then
                cmd_Print.Visibility = Visibility.Visible
                cmd_Visit_LU_1.Visibility = Visibility.Hidden
            Else
                cmd_Print.Visibility = Visibility.Hidden
                cmd_Visit_LU_1.Visibility = Visibility.Visible
            End If
        Catch ex As Exception
            rethrow = ErrHdlr.HandleError(Error_Handler.ErrActions.DsplyErr, 235407, "Error retrieving/displaying visit records.", ex, "No remedy is available.", "Visits:cmd_Visit_LU_Click")
            If rethrow Then Throw
            Exit Sub
        Finally
            Me.Cursor = Cursors.Arrow
            processing_now = False
        End Try
    End Sub

    ''' <summary>
    ''' The event handler forwards to the parameterless version so lv_Visits_MouseDoubleClick can
    ''' call it too.
    ''' </summary>
    Private Sub cmd_VisitInfo_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_VisitInfo.Click
        cmd_VisitInfo_Click()
    End Sub
    ''' <summary>
    ''' Opens the detail form for the checked visit on whichever visit tab is showing. A list with a
    ''' single visit opens it without a check; an empty list or no checked item gives a message
    ''' instead.
    ''' </summary>
    Private Sub cmd_VisitInfo_Click()
        Static processing_now As Boolean
        If processing_now Then Exit Sub
        Try
            processing_now = True
            Dim indx, StudKey, VisitKey As Integer, frstLvl As String
            Dim Lst2Use As dispVisits
            If tab_Visits.SelectedItem Is Nothing Then Exit Sub
            frstLvl = CType(tab_Visits.SelectedItem, TabItem).Name
            If frstLvl = "tab_Visits_Todays" Then
                Lst2Use = disp_Visits_0
            ElseIf frstLvl = "tab_Visits_LookUp" Then
                Lst2Use = disp_Visits_1
            Else
                Exit Sub
            End If
            If Lst2Use.Count = 0 Then
                ShowMsg("There are no visits to review.", "No Visits")
                Exit Sub
            End If
            If Lst2Use.Count = 1 Then
                indx = 0
            Else
                For indx = 0 To Lst2Use.Count - 1
                    If Lst2Use.Item(indx).IsChecked Then Exit For
                Next
                ' When no item is checked the For loop runs to its end and leaves indx equal to
                ' Count, which is turned into 'none found'.
                If indx = Lst2Use.Count Then indx = -1       ' no Student selected
            End If
            If indx > -1 Then
                With Lst2Use.Item(indx)
                    StudKey = .Student_Key
                    VisitKey = .Visit_No
                End With
                ' The visit's student key and visit number go to Send2Detail with its remaining
                ' parameters at their defaults.
                Send2Detail(StudKey, VisitKey)
            Else
                ShowMsg("Please select a visit that you want to review.", "No Visit Selected")
                Exit Sub
            End If
        Catch ex As Exception
            rethrow = ErrHdlr.HandleError(Error_Handler.ErrActions.DsplyErr, 235408, "Error displaying Clinic Visit form.", ex, "No remedy is available.", "Visits:cmd_VisitInfo_Click")
            If rethrow Then Throw
            Exit Sub
        Finally
            processing_now = False
        End Try
    End Sub

#End Region

#Region " TextBox Procedure Routines  "

    Private Sub Check_KeyPress_Date(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) _
    Handles txt_AdmitDates_0.PreviewTextInput, txt_AdmitDates_1.PreviewTextInput
        KeypressValidate_Date(sender, e)
    End Sub

    Private Sub Check_KeyPress_Text(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) _
    Handles txt_StudID_LU0.PreviewTextInput, txt_StudID_LU1.PreviewTextInput
        KeypressValidate_Text(sender, e)
    End Sub

    '-----------------------------------------------------
    Private Sub txt_AdmitDates_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
        Handles txt_AdmitDates_0.GotFocus, txt_AdmitDates_1.GotFocus
        ' Index 0 is the From box and 1 is the To box, which decides the hint text shown.
        Dim txtbx As TextBox = Nothing, idx As Integer
        idx = Share_Rpts.ResolveControlIndex(eventSender, txtbx)
        If idx = -1 Then Exit Sub

        ' Insert code required on GotFocus event for txt_AdmitDates_0/1 below here ...
        GotFocusTasks(txtbx)
        If idx = 0 Then
            DisplayInfo.Text = "Select all visits to the clinic after this date."
        Else
            DisplayInfo.Text = "Select all visits to the clinic before this date."
        End If
    End Sub

    ''' <summary>
    ''' Editing either date makes the lookup results stale, so they are cleared and Print is hidden.
    ''' </summary>
    Private Sub txt_AdmitDates_TextChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.TextChangedEventArgs) _
        Handles txt_AdmitDates_0.TextChanged, txt_AdmitDates_1.TextChanged
        ' any @AdmitDates_0/1 change requires the recreation of lv_Visist
        Clear_VisitList1()
    End Sub

    ''' <summary>
    ''' Validates a date box when it loses focus. Empty or read-only boxes are left alone. A valid
    ''' date is rewritten in short form, the 1/01/1900 value is treated as blank, and anything else
    ''' beeps, clears the box and returns focus to it.
    ''' </summary>
    Private Sub txt_AdmitDates_PreviewLostKeyboardFocus(ByVal sender As Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) _
    Handles txt_AdmitDates_0.PreviewLostKeyboardFocus, txt_AdmitDates_1.PreviewLostKeyboardFocus
        Static processingNow As Boolean
        ' The Static flag stops the lost-focus event raised while focus moves back to the box from
        ' re-running validation in the middle of a run.
        If processingNow Then Exit Sub
        Dim tb As TextBox = Nothing, idx As Integer

        idx = Share_Rpts.ResolveControlIndex(sender, tb)
        If idx = -1 OrElse tb.IsReadOnly Then Exit Sub

        Try
            processingNow = True
            Dim errMsg As String = tb.Text
            If Not errMsg.Length > 0 Then Exit Sub
            If Share_Rpts.Date_Chk(errMsg, FType.FldDate, "M/dd/yyyy") Then
                ' A result of 1/01/1900, or an empty one, is shown as an empty box rather than as
                ' a date.
                If errMsg.Length = 0 OrElse errMsg = "1/01/1900" Then
                    tb.Text = ""
                Else
                    ' Short form: month without padding, then two-digit day and year.
                    tb.Text = CDate(errMsg).ToString("M/dd/yy")
                End If
            Else
                Dim whch As String
                SoundBeep()
                If idx = 0 Then
                    whch = "From Date"
                Else
                    whch = "To Date"
                End If
                errMsg = "That is not a valid date." & CRLF
                errMsg &= "Please enter a valid " & whch & "."
                ShowMsg(errMsg, "Invalid Date Entered")
                tb.Text = ""
                tb.Focus()
            End If
        Catch ex As Exception
            ' just don't stop!
        Finally
            processingNow = False
        End Try
    End Sub

    Private Sub txt_Date_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) _
    Handles txt_AdmitDates_0.MouseDoubleClick, txt_AdmitDates_1.MouseDoubleClick
        ' A double-click fills in today's date, unless the box is read-only.
        Dim tb As TextBox = sender
        If Not tb.IsReadOnly Then
            tb.Text = Date.Today.ToString("M/dd/yy")
        End If
    End Sub

    Private Sub txt_MouseUp(ByVal sender As Object, ByVal e As System.Windows.DependencyPropertyChangedEventArgs) _
    Handles txt_AdmitDates_0.IsMouseCaptureWithinChanged, txt_AdmitDates_1.IsMouseCaptureWithinChanged
        Dim tb As TextBox = sender
        Share_Rpts.MouseClickInTextbox(tb)
    End Sub

    '-----------------------------------------------------
    Private Sub txt_StudID_LU0_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
        Handles txt_StudID_LU0.GotFocus
        ' Insert code required on GotFocus event for txt_StudID_LU0 below here ...
        eventArgs.Handled = True
        DisplayInfo.Text = "Scan or enter a Student ID number in order to open a new Visit for the student."
    End Sub
    ''' <summary>
    ''' Handles a typed or scanned student ID. It finds the student, makes sure the student is
    ''' visible in lv_Students by changing the grade or teacher filter if needed, selects them, and
    ''' opens a new visit. An unknown ID beeps, clears the box and keeps focus there.
    ''' </summary>
    Private Sub txt_StudID_LU0_PreviewLostKeyboardFocus(ByVal sender As Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) _
    Handles txt_StudID_LU0.PreviewLostKeyboardFocus
        Dim txt As String = txt_StudID_LU0.Text
        Static processingNow As Boolean
        If processingNow OrElse txt.Length = 0 Then Exit Sub
        ' Marking the event handled with a non-empty box keeps WPF from completing the focus
        ' change while the ID is processed.
        e.Handled = True

        Try
            processingNow = True

            Dim indx, indxDum, nwSubscr As Integer, nwGrd As String
            indx = studlst_All.Find_IndexByID(txt)
            If indx = -1 Then
                ' Administrators may reach any student, even archived ones. An exact single match
                ' is added to the shared lists through Add2StudList, which returns its position in
                ' studlst_All.
                If NA_Globals.IsAdministrator Then
                    ' An Admin may access ALL students (even Archived)
                    Dim students As New StudLst
                    nwSubscr = students.Load_col("Student_ID = " & Prep_Fld(txt))
                    If nwSubscr = 1 Then
                        ' use studItem that is new to studlst_All
                        indx = Add2StudList(students.Item(0))
                    End If
                    students = Nothing
                End If
                If indx = -1 Then
                    SoundBeep()
                    ShowMsg("That Student ID (" & txt & ") could not be located.", "Student ID Not Found")
                    txt_StudID_LU0.Text = ""
                    txt_StudID_LU0.Focus()
                    Exit Sub
                End If
            End If
            ' The student may exist yet be hidden by the current grade or teacher filter, so the
            ' displayed list is searched by key.
            indxDum = disp_SL_Students.Get_IndexByKey(studlst_All(indx).Student_Key)
            If indxDum > -1 Then
                ' Student_ID in selected list
                lv_Students.SelectedIndex = indxDum
                lv_Students_SelectionChanged()
                cmd_Record_Click(cmd_Record, New System.Windows.RoutedEventArgs)
                txt_StudID_LU0.Text = ""
            Else
                ' In grade mode, selecting the student's grade in lv_Grades fires
                ' lv_Grades_SelectionChanged, which rebuilds lv_Students for that grade.
                If NA_Globals.ShowByGrade Then
                    nwGrd = Convert_Grade(studlst_All.Item(indx).Grade)
                    indxDum = Get_lv_index(lv_Grades, nwGrd, False, True)
                    If -1 = indxDum Then
                        SoundBeep()
                        ShowMsg("That Student ID (" & txt & ") could not be located.", "Student ID Not Found")
                        txt_StudID_LU0.Text = ""
                        txt_StudID_LU0.Focus()
                        Exit Sub
                    End If
                    lv_Grades.SelectedIndex = indxDum       ' fire event to set list of Students correctly

                Else
                    ' Show All students under studLst_cur
                    ' But, if the changed code is already the selectedItem, we must select a different Item first.
                    If lv_Grades.SelectedIndex > 0 Then
                        lv_Grades.SelectedIndex = 0
                    ElseIf lv_Teachers.SelectedIndex > 0 Then
                        lv_Teachers.SelectedIndex = 0
                    Else
                        ' Choosing index 0 in either list fires that list's SelectionChanged,
                        ' which rebuilds lv_Students. With neither filter set no event would fire,
                        ' so the list is rebuilt directly.
                        Update_lstStudents()
                    End If
                End If
                ' The ID is looked up again and searched for in the rebuilt student list. If it is
                ' still missing, the user is told it could not be found.
                indx = studlst_All.Find_IndexByID(txt)
                indxDum = disp_SL_Students.Get_IndexByKey(studlst_All.Item(indx).Student_Key)
                If indxDum > -1 Then
                    ' Student_ID is now displayed in the list ...
                    lv_Students.SelectedIndex = indxDum
                    lv_Students_SelectionChanged()
                    cmd_Record_Click(cmd_Record, New System.Windows.RoutedEventArgs)
                    txt_StudID_LU0.Text = ""
                Else
                    ' Student_ID in NO lists !
                    SoundBeep()
                    ShowMsg("That Student ID (" & txt & ") could not be located.", "Student ID Not Found")
                    txt_StudID_LU0.Text = ""
                    txt_StudID_LU0.Focus()
                End If
            End If
        Catch ex As Exception
            ' Errors are only logged. The Finally clears the guard, so the next lost-focus event
            ' works.
            Share_Rpts.Put2LogFile("Visits.txt_StudID_LU0_PreviewLostKeyboardFocus: Error - " & ex.Message)
        Finally
            processingNow = False
        End Try
    End Sub

    Private Sub txt_StudID_LU1_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
        Handles txt_StudID_LU1.GotFocus
        ' Insert code required on GotFocus event for txt_StudID_LU1 below here ...
        DisplayInfo.Text = "Enter a Student ID number in order to look up a student's Clinic Visit records."
    End Sub

    Private Sub cbo_PreviewTextInput(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) _
    Handles cbo_Grade.PreviewTextInput, cbo_Students.PreviewTextInput, cbo_Teacher.PreviewTextInput, _
    cbo_Medication.PreviewTextInput, cbo_Complaint.PreviewTextInput, cbo_VType.PreviewTextInput, cbo_AdmitBySrch.PreviewTextInput, _
    cbo_Release_To.PreviewTextInput
        chk_cbo_Input(sender, e)
    End Sub
    Private Sub cbo_AdmitBySrch_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
        Handles cbo_AdmitBySrch.GotFocus
        ' Insert code required on GotFocus event for cbo_AdmitBySrch below here ...
        DisplayInfo.Text = "Select all visits to the clinic in which this person recorded the visit."

    End Sub

    Private Sub cbo_Complaint_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
        Handles cbo_Complaint.GotFocus
        ' Insert code required on GotFocus event for cbo_Complaint below here ...
        DisplayInfo.Text = "Select all students who came to the clinic with this complaint."

    End Sub

    Private Sub cbo_Grade_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
        Handles cbo_Grade.GotFocus
        ' Insert code required on GotFocus event for cbo_Grade below here ...
        DisplayInfo.Text = "Select all students in this grade level."

    End Sub

    Private Sub cbo_VType_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
        Handles cbo_VType.GotFocus
        ' Insert code required on GotFocus event for cbo_VType below here ...
        DisplayInfo.Text = "Select a Visit Type for records to be retrieved."

    End Sub

    Private Sub cbo_Medication_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
        Handles cbo_Medication.GotFocus
        ' Insert code required on GotFocus event for cbo_Medication below here ...
        DisplayInfo.Text = "Select all students who use this medication."

    End Sub

    Private Sub cbo_Release_To_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
        Handles cbo_Release_To.GotFocus
        ' Insert code required on GotFocus event for cbo_Release_To below here ...
        DisplayInfo.Text = "Select the person/place that the student was sent to after his/her visit."

    End Sub

    ''' <summary>
    ''' Any change to these criteria makes the lookup results stale.
    ''' </summary>
    Private Sub cbo_SelectionChanged(ByVal eventSender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) _
        Handles cbo_VType.SelectionChanged, cbo_AdmitBySrch.SelectionChanged, cbo_Release_To.SelectionChanged, _
        cbo_Medication.SelectionChanged, cbo_Teacher.SelectionChanged, cbo_Complaint.SelectionChanged, cbo_Grade.SelectionChanged
        ' Insert code required on SelectionChanged event for cbo_.* controls below here ...
        ' any selection change clears the visits list ...
        Clear_VisitList1()
        ' Marking it handled stops the bubbling SelectionChanged from reaching
        ' tab_Visits_SelectionChanged, which handles the same routed event on the TabControl.
        e.Handled = True
    End Sub

    Private Sub cbo_Students_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cbo_Students.GotFocus
        DisplayInfo.Text = "Select a single student, to view his/her visits. (Required with 'Missed' daily visit indicator.)"
    End Sub

    ''' <summary>
    ''' The missed-daily option needs one real student, so it is enabled only for an index above 0.
    ''' Clearing the student also unticks it.
    ''' </summary>
    Private Sub cbo_Students_SelectionChanged(ByVal eventSender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) _
        Handles cbo_Students.SelectionChanged
        Dim whch As Integer
        whch = cbo_Students.SelectedIndex
        Clear_VisitList1()
        If whch > 0 Then
            chk_DailyVisits_0.IsEnabled = True
        Else
            chk_DailyVisits_0.IsEnabled = False
            chk_DailyVisits_0.IsChecked = False
        End If
        e.Handled = True
    End Sub

    Private Sub cbo_Teacher_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
        Handles cbo_Teacher.GotFocus
        ' Insert code required on GotFocus event for cbo_Teacher below here ...
        DisplayInfo.Text = "Select all students in a teacher's class."
    End Sub

    ''' <summary>
    ''' Clicking a visit row toggles its check. Checking goes through SetSingleCheck, so no other
    ''' visit in that list stays checked; unchecking only clears this item. Disabled items, which
    ''' Fill_lv sets when the user lacks record access, ignore clicks.
    ''' </summary>
    Private Sub lv_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) _
    Handles lv_Visits_0.MouseUp, lv_Visits_1.MouseUp
        Dim ui_Item As Object, pt As Point, WhchOne As String
        Dim Itm_Source As dispVisit
        e.Handled = True
        Dim lv As ListView = sender
        pt = e.GetPosition(lv)
        ui_Item = GetElementFromPoint(lv, pt)
        If ui_Item Is Nothing Then Exit Sub
        Itm_Source = CType(ui_Item, dispVisit)
        If Not Itm_Source.IsEnabled Then Exit Sub
        Dim newState As Boolean = Not Itm_Source.IsChecked
        WhchOne = CType(sender, ListView).Name
        If WhchOne = "lv_Visits_0" Then
            If newState Then
                SetSingleCheck(0, Itm_Source.Text)
            Else
                Itm_Source.IsChecked = newState
                lv_Visits_0.Items.Refresh()
            End If
            ' Moving the selection to the clicked item keeps the highlighted row and the checked
            ' row the same.
            lv_Visits_0.SelectedItem = Itm_Source       ' forces check!
        ElseIf WhchOne = "lv_Visits_1" Then
            If newState Then
                SetSingleCheck(1, Itm_Source.Text)
            Else
                Itm_Source.IsChecked = newState
                lv_Visits_1.Items.Refresh()
            End If
            lv_Visits_1.SelectedItem = Itm_Source       ' forces check!
        End If
    End Sub

    ''' <summary>
    ''' Visit grids are sorted by the property bound to the clicked column; other lists are sorted
    ''' by Text. A column with no plain Binding cannot be sorted and just beeps.
    ''' </summary>
    Private Sub ListViewSort(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        If e IsNot Nothing Then
            Dim gvch As GridViewColumnHeader = TryCast(e.OriginalSource, GridViewColumnHeader)
            If gvch IsNot Nothing Then
                Dim lview As ListView = TryCast(sender, ListView)
                If lview IsNot Nothing Then
                    If Not lview.Name.StartsWith("lv_Visits_") Then
                        lv_Sort(lview, "Text")
                    Else
                        Dim binder As Binding = TryCast(gvch.Column.DisplayMemberBinding, Binding)
                        If binder Is Nothing Then
                            SoundBeep()
                            Exit Sub
                        End If
                        Dim path As PropertyPath = binder.Path
                        lv_Sort(lview, path.Path)
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each list view is sorted through its own backing list, then redrawn with Items.Refresh. An
    ''' unknown list only beeps before the refresh.
    ''' </summary>
    Private Sub lv_Sort(ByRef lv As ListView, ByRef colName As String)
        Select Case lv.Name
            Case "lv_Students"
                disp_SL_Students.SortByField(colName, False)
            Case "lv_Teachers"
                disp_SL_Teachers.SortByField(colName, False)
            Case "lv_Visits_0"
                disp_Visits_0.SortByField(colName, False)
            Case "lv_Visits_1"
                disp_Visits_1.SortByField(colName, False)
            Case Else
                SoundBeep()
        End Select
        lv.Items.Refresh()
    End Sub

    ''' <summary>
    ''' Space toggles the selected visit's check with the same single-check rules as a click, or
    ''' records a visit from lv_Students. Enter on lv_Students records a visit, while other keys,
    ''' and Enter elsewhere, go to lv_Process_NavigationKeys.
    ''' </summary>
    Private Sub lv_PreviewKeyDown(ByVal sender As Object, ByVal e As System.Windows.Input.KeyEventArgs) _
    Handles lv_Students.PreviewKeyDown, lv_Visits_0.PreviewKeyDown, lv_Visits_1.PreviewKeyDown, lv_Grades.PreviewKeyDown, lv_Teachers.PreviewKeyDown
        Dim lv As ListView = sender, whch As String, indx As Integer
        Dim Itm As dispVisit, newState As Boolean

        whch = lv.Name
        If e.Key = Key.Space Then
            e.Handled = True
            If whch = "lv_Visits_0" Then
                indx = lv_Visits_0.SelectedIndex
                If indx > -1 Then
                    Itm = lv_Visits_0.SelectedItem
                    If Itm.IsEnabled Then
                        newState = Not Itm.IsChecked
                        If newState Then
                            SetSingleCheck(0, Itm.Text)
                        Else
                            Itm.IsChecked = newState
                            lv_Visits_0.Items.Refresh()
                        End If
                    End If
                End If
            ElseIf whch = "lv_Visits_1" Then
                indx = lv_Visits_1.SelectedIndex
                If indx > -1 Then
                    Itm = lv_Visits_1.SelectedItem
                    If Itm.IsEnabled Then
                        newState = Not Itm.IsChecked
                        If newState Then
                            SetSingleCheck(1, Itm.Text)
                        Else
                            Itm.IsChecked = newState
                            lv_Visits_1.Items.Refresh()
                        End If
                    End If
                End If
            ElseIf whch = "lv_Students" Then
                ' Recording from the keyboard follows the Record button's visibility, which
                ' InitForm sets from the user's access.
                If cmd_Record.Visibility = Visibility.Visible Then
                    lv_Students_SelectionChanged()
                    cmd_Record_Click(cmd_Record, New RoutedEventArgs)
                    e.Handled = True
                    Exit Sub
                End If
            End If
        ElseIf e.Key = Key.Enter OrElse e.Key = Key.Return Then
            If whch = "lv_Students" Then
                If cmd_Record.Visibility = Visibility.Visible Then
                    lv_Students_SelectionChanged()
                    ' cmd_Record_Click never reads its sender, so passing the list view here
                    ' behaves the same as passing cmd_Record.
                    cmd_Record_Click(sender, New RoutedEventArgs)
                End If
            Else
                lv_Process_NavigationKeys(sender, e)
            End If
        Else
            ' Process the key; but if we haven't 'Handled' it, then process Navigation keys
            lv_Process_NavigationKeys(sender, e)
        End If
    End Sub

    Private Sub lv_SizeChanged(ByVal sender As Object, ByVal e As System.Windows.SizeChangedEventArgs) _
    Handles lv_Students.SizeChanged, lv_Visits_0.SizeChanged, lv_Visits_1.SizeChanged, lv_Grades.SizeChanged, lv_Teachers.SizeChanged
        lv_Resize(sender, e)
    End Sub

    ''' <summary>
    ''' Handles clicks inside a list view. A click on a column header sorts the list. A click on a
    ''' CheckBox whose Tag has text checks the visit with that Text through SetSingleCheck, leaving
    ''' every other visit in that list unchecked.
    ''' </summary>
    Private Sub Listview_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        If Not e.Source Is Nothing Then
            Dim typ As String = e.OriginalSource.GetType().ToString
            If typ.EndsWith("GridViewColumnHeader") Then
                ListViewSort(sender, e)
            ElseIf typ.EndsWith("CheckBox") Then
                Dim cb As CheckBox = TryCast(e.OriginalSource, CheckBox)
                If cb Is Nothing OrElse cb.Tag Is Nothing Then Exit Sub
                Dim SelChk As String, newState As Boolean
                SelChk = cb.Tag.ToString.Trim
                If SelChk.Length = 0 Then Exit Sub
                newState = cb.IsChecked
                typ = CType(sender, ListView).Name
                If typ = "lv_Visits_0" Then
                    SetSingleCheck(0, SelChk)
                ElseIf typ = "lv_Visits_1" Then
                    SetSingleCheck(1, SelChk)
                End If
            End If
        End If
        ' Marked handled on every path, so the click does not bubble further.
        e.Handled = True
    End Sub

    Private Sub lv_Grades_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles lv_Grades.GotFocus
        DisplayInfo.Text = "Select a grade level to reduce the number of students in the 'Students' list."
    End Sub

    ''' <summary>
    ''' Moves the IsSelected flag to the newly chosen grade and redraws the list by resetting its
    ''' ItemsSource. It then rebuilds teachers and students for that grade. A change with nothing
    ''' added passes -9, which both Update methods treat as 'no grade filter'.
    ''' </summary>
    Private Sub lv_Grades_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles lv_Grades.SelectionChanged
        e.Handled = True
        Static processing_now As Boolean
        If processing_now Then Exit Sub
        Try
            processing_now = True
            Dim whch As String, DspSll_Indx As Integer, ky As Integer

            If e.AddedItems.Count > 0 Then
                DspSll_Indx = disp_SL_Grades.FirstSelectedIndex
                If DspSll_Indx >= 0 Then
                    disp_SL_Grades.Item(DspSll_Indx).IsSelected = False
                End If
                With CType(e.AddedItems(0), dispSimpleItem)
                    whch = First_Word(.Text)
                    .IsSelected = True
                End With
                lv_Grades.ItemsSource = Nothing
                lv_Grades.ItemsSource = disp_SL_Grades
                ' The first word of the item text is converted to the grade number that
                ' Update_lstTeachers and Update_lstStudents compare against.
                ky = Convert_Grade(whch)
            Else
                ky = -9
            End If
            lv_Grades_SelectionChanged(ky)
        Catch ex As Exception
            Share_Rpts.Put2LogFile("Visits.lv_Grades_SelectionChanged: Error - " & ex.Message)
        Finally
            processing_now = False
        End Try
    End Sub

    ''' <summary>
    ''' Teachers are rebuilt first, then students. The teacher key -1 lifts any teacher filter from
    ''' the student list.
    ''' </summary>
    Private Sub lv_Grades_SelectionChanged(ByVal ky As Integer)
        ' overload so we can fire ListView's Selection method without the ListView
        Update_lstTeachers(ky)   ' purposely call the overloaded version
        Update_lstStudents(ky, -1)
    End Sub

    Private Sub lv_Students_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
        Handles lv_Students.GotFocus
        ' Insert code required on GotFocus event for lv_Students below here ...
        DisplayInfo.Text = "Select a student who has shown up for a visit to the clinic."
    End Sub

    ''' <summary>
    ''' Double-clicking a student records a visit for them, but only while the Record button is
    ''' visible. The row under the pointer is found through its dispSimpleItem, selected, and then
    ''' cmd_Record_Click runs.
    ''' </summary>
    Private Sub lv_Students_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles lv_Students.MouseDoubleClick
        If cmd_Record.IsVisible Then
            Dim ui_Item As Object, lv As ListView, pt As Point, indx As Integer = -1

            lv = lv_Students
            ui_Item = GetElementFromPoint(lv, e.GetPosition(lv))
            If ui_Item Is Nothing Then Exit Sub
            Dim dsl_sti As dispSimpleItem = TryCast(ui_Item, dispSimpleItem)
            If dsl_sti Is Nothing Then
                pt = e.GetPosition(lv)
                ui_Item = GetElementFromPoint(lv, pt)
                If ui_Item Is Nothing Then Exit Sub
                dsl_sti = CType(ui_Item, dispSimpleItem)
            End If
            indx = disp_SL_Students.IndexOf(dsl_sti)
            If indx > -1 Then
                lv.SelectedIndex = indx
                cmd_Record_Click(cmd_Record, New System.Windows.RoutedEventArgs)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows a student's details in DisplayInfo while hovering. It walks up the visual tree from
    ''' the hit element to its ListViewItem, then loads that student by key on each move.
    ''' </summary>
    Private Sub lv_Students_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles lv_Students.MouseMove
        Dim ui_Item As UIElement, tag2Use As String, pt As Point, stky As Integer
        tag2Use = ""
        pt = e.GetPosition(lv_Students)
        ui_Item = TryCast(lv_Students.InputHitTest(pt), UIElement)
        While Not ui_Item Is Nothing
            If ui_Item.GetType.ToString.EndsWith("ListViewItem") Then
                With CType(CType(ui_Item, ListViewItem).Content, dispSimpleItem)
                    tag2Use = .Text
                    stky = .Key
                End With
                ' Keys below 1, such as the leading blank entry, leave DisplayInfo unchanged.
                If stky < 1 Then Exit Sub
                Exit While
            End If
            ui_Item = CType(VisualTreeHelper.GetParent(ui_Item), UIElement)
        End While
        ' When the pointer is not over a row the loop ends with Nothing, and DisplayInfo is
        ' cleared.
        If Not ui_Item Is Nothing Then
            lclStuds.Clear()
            Dim stobj As Student
            If 1 = lclStuds.Load_col("Student_Key = " & stky.ToString, False) Then
                stobj = lclStuds.Item(0)
                ' show their birth date, ID and grade level
                tag2Use &= "    DOB: "
                ' The birth date is shown only when it is later than the cutoff date in the code.
                If stobj.Date_of_Birth > #1/1/1940# Then tag2Use &= stobj.Date_of_Birth.ToString("M/d/yy")
                tag2Use &= "    Student ID: " & stobj.Student_ID
                ' Grades of -4 and below are left out of the hint.
                If stobj.Grade > -4 Then
                    tag2Use &= "    Grade: " & Convert_Grade(stobj.Grade)
                End If
                stobj = Nothing
            End If
        End If
        DisplayInfo.Text = tag2Use
    End Sub

    Private Sub lv_Students_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) _
    Handles lv_Students.SelectionChanged
        e.Handled = True
        lv_Students_SelectionChanged()
    End Sub

    ''' <summary>
    ''' Moves the IsSelected flag to the selected student and syncs cbo_Students to the same name.
    ''' The Static guard stops the selection changes made here from re-entering.
    ''' </summary>
    Private Sub lv_Students_SelectionChanged()
        Static processing_now As Boolean
        If processing_now Then Exit Sub
        Try
            Dim indx As Integer, whch As String, DspSll_Indx As Integer
            processing_now = True
            indx = lv_Students.SelectedIndex
            ' Index 0 is the blank first entry that Update_lstStudents always adds, so it is not
            ' treated as a student.
            If indx > 0 Then
                'Student selected ...
                DspSll_Indx = disp_SL_Students.FirstSelectedIndex
                If DspSll_Indx >= 0 Then
                    disp_SL_Students.Item(DspSll_Indx).IsSelected = False
                End If
                With CType(lv_Students.SelectedItem, dispSimpleItem)
                    whch = .Text
                    .IsSelected = True
                End With
                ' Resetting ItemsSource redraws the IsSelected change but drops the selection, so
                ' the index is restored right after.
                lv_Students.ItemsSource = Nothing
                lv_Students.ItemsSource = disp_SL_Students
                lv_Students.SelectedIndex = indx
                cbo_Students.SelectedIndex = Get_cbo_index(cbo_Students, whch, True)
            End If
        Catch ex As Exception
            Share_Rpts.Put2LogFile("Visits.lv_Students_SelectionChanged: Error - " & ex.Message)
        Finally
            processing_now = False
        End Try
    End Sub

    Private Sub lv_Teachers_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
        Handles lv_Teachers.GotFocus
        ' Insert code required on GotFocus event for lv_Teachers below here ...
        DisplayInfo.Text = "Select a teacher to reduce the number of students in the 'Students' list."
    End Sub

    ''' <summary>
    ''' Double-clicking a teacher records a visit for that teacher. It finds the row from the
    ''' clicked TextBlock's text or from the item under the pointer.
    ''' </summary>
    Private Sub lv_Teachers_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles lv_Teachers.MouseDoubleClick
        If cmd_Record.IsVisible Then
            Dim ui_Item As Object, tchrnm As String, tb As TextBlock, indx As Integer = -1
            Dim lv As ListView = lv_Teachers
            ui_Item = GetElementFromPoint(lv, e.GetPosition(lv))
            If ui_Item Is Nothing Then Exit Sub
            tb = TryCast(e.OriginalSource, TextBlock)
            If tb IsNot Nothing Then
                tchrnm = tb.Text.Trim
                If tchrnm.Length = 0 Then Exit Sub
                indx = disp_SL_Teachers.Get_Index(tchrnm)
            Else
                Dim pt As Point
                pt = e.GetPosition(lv)
                ui_Item = GetElementFromPoint(lv, pt)
                If Not ui_Item Is Nothing Then
                    With CType(ui_Item, dispSimpleItem)
                        indx = disp_SL_Teachers.IndexOf(CType(ui_Item, dispSimpleItem))
                    End With
                End If
            End If
            If indx > -1 Then
                ' Clearing the student selection sends cmd_Record_Click down its teacher branch.
                lv_Students.SelectedIndex = -1
                lv_Teachers.SelectedIndex = indx
                cmd_Record_Click(cmd_Record, New System.Windows.RoutedEventArgs)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Shows a teacher's school, building and grade in DisplayInfo while hovering. The building
    ''' label comes from list parameters and falls back to 'Building'.
    ''' </summary>
    Private Sub lv_Teachers_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles lv_Teachers.MouseMove
        Static Bldg As String = ""
        Dim ui_Item As UIElement, tag2Use, tchrnm As String, pt As Point, tchky, indx As Integer
        tag2Use = ""
        ' The Static label is read from clsListParams only while it is still empty.
        If Bldg.Length = 0 Then
            Bldg = clsListParams.Value("Global", "TchrBldgText").Trim
            If Bldg.Length = 0 Then Bldg = "Building"
        End If
        pt = e.GetPosition(lv_Teachers)
        ui_Item = TryCast(lv_Teachers.InputHitTest(pt), UIElement)
        While Not ui_Item Is Nothing
            If ui_Item.GetType.ToString.EndsWith("ListViewItem") Then
                With CType(CType(ui_Item, ListViewItem).Content, dispSimpleItem)
                    tag2Use = .Text
                    tchky = .Key
                End With
                ' Keys below 1, such as the [All] entry with key -1, leave DisplayInfo unchanged.
                If tchky < 1 Then Exit Sub
                Exit While
            End If
            ui_Item = CType(VisualTreeHelper.GetParent(ui_Item), UIElement)
        End While
        If Not ui_Item Is Nothing Then
            indx = tchrLst_cur.Get_Index(tchky)
            ' tchrLst_cur lost its first entry in the constructor, so index 0 here is a real
            ' teacher.
            If indx >= 0 Then
                Dim tchr As Teacher
                tchr = tchrLst_cur(indx)
                ' Let's also show their school # ...
                tag2Use &= "    School: "
                If tchr.School_No > 0 Then tag2Use &= tchr.School_No.ToString
                tchrnm = tchr.Building.Trim
                If tchrnm.Length > 0 Then tag2Use &= ";    " & Bldg & ": " & tchr.Building
                If tchr.Grade > -4 Then
                    tag2Use &= ";    Grade: " & Convert_Grade(tchr.Grade)
                End If
                tchr = Nothing
            End If
        End If
        DisplayInfo.Text = tag2Use
    End Sub

    ''' <summary>
    ''' Moves the IsSelected flag to the chosen teacher, redraws the list, restores the selection,
    ''' and filters students by that teacher. No added item passes -1, which removes the teacher
    ''' filter.
    ''' </summary>
    Private Sub lv_Teachers_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles lv_Teachers.SelectionChanged
        e.Handled = True
        Static processing_now As Boolean
        If processing_now Then Exit Sub
        Try
            Dim tchky, indx As Integer
            processing_now = True
            If e.AddedItems.Count > 0 Then
                indx = disp_SL_Teachers.FirstSelectedIndex
                If indx >= 0 Then
                    disp_SL_Teachers.Item(indx).IsSelected = False
                End If
                With CType(e.AddedItems(0), dispSimpleItem)
                    tchky = .Key
                    .IsSelected = True
                End With
                ' The index is read again after the flag moves, because resetting ItemsSource
                ' clears the selection.
                indx = disp_SL_Teachers.FirstSelectedIndex
                lv_Teachers.ItemsSource = Nothing
                lv_Teachers.ItemsSource = disp_SL_Teachers
                lv_Teachers.SelectedIndex = indx
            Else
                tchky = -1
            End If

            lv_Teachers_SelectionChanged(tchky)
        Catch ex As Exception
            Share_Rpts.Put2LogFile("Visits.lv_Teachers_SelectionChanged: Error - " & ex.Message)
        Finally
            processing_now = False
        End Try
    End Sub

    ''' <summary>
    ''' Grade -9 lifts the grade filter. With ky -1, Update_lstStudents also rebuilds the teacher
    ''' list. The student selection is cleared so cmd_Record_Click falls to the teacher when nothing
    ''' else is picked.
    ''' </summary>
    Private Sub lv_Teachers_SelectionChanged(ByRef ky As Integer)
        Update_lstStudents(-9, ky)
        lv_Students.SelectedIndex = -1
    End Sub

    Private Sub lv_Visits_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
        Handles lv_Visits_0.GotFocus, lv_Visits_1.GotFocus
        Dim lv As ListView = Nothing, idx As Integer
        idx = Share_Rpts.ResolveControlIndex(eventSender, lv)
        If idx = -1 Then Exit Sub

        ' Insert code required on GotFocus event for lv_Visits_0/1 below here ...
        If idx = 0 Then
            DisplayInfo.Text = "Lists visits and phone calls recorded in the clinic so far today."
        Else
            DisplayInfo.Text = "Lists visits and phone calls recorded in the clinic that match the selection criteria."
        End If
    End Sub

    ''' <summary>
    ''' Double-clicking a visit checks that visit alone, then opens its detail form.
    ''' </summary>
    Private Sub lv_Visits_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) _
    Handles lv_Visits_0.MouseDoubleClick, lv_Visits_1.MouseDoubleClick
        Dim ui_Item As Object, lv As ListView = Nothing, idx As Integer
        idx = Share_Rpts.ResolveControlIndex(sender, lv)
        If idx = -1 Then Exit Sub

        ui_Item = GetElementFromPoint(lv, e.GetPosition(lv))
        If ui_Item Is Nothing Then Exit Sub
        SetSingleCheck(idx, CType(ui_Item, dispVisit).Text)
        cmd_VisitInfo_Click()
    End Sub

    ''' <summary>
    ''' Shows the buttons that apply to the new tab. Print appears only when that tab's list has
    ''' rows. Arriving on the Record tab selects and focuses the first student entry.
    ''' </summary>
    Private Sub tab_Visits_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles tab_Visits.SelectionChanged
        Try
            ' Handled stops this SelectionChanged from bubbling to any outer element.
            e.Handled = True
            If tab_Visits.SelectedIndex > -1 Then
                Dim xName As String = CType(tab_Visits.SelectedItem, TabItem).Name
                If xName = "tab_Visits_Todays" Then
                    DisplayInfo.Text = "This tab displays all visits recorded today."
                    If lv_Visits_0.Items.Count > 0 Then
                        cmd_Print.Visibility = Visibility.Visible
                    Else
                        cmd_Print.Visibility = Visibility.Hidden
                    End If
                    cmd_VisitInfo.Visibility = Visibility.Visible
                    cmd_DaysMeds.Visibility = Visibility.Hidden
                ElseIf xName = "tab_Visits_LookUp" Then
                    DisplayInfo.Text = "This tab allows looking up visit records."
                    If lv_Visits_1.Items.Count > 0 Then
                        cmd_Print.Visibility = Visibility.Visible
                    Else
                        cmd_Print.Visibility = Visibility.Hidden
                    End If
                    cmd_VisitInfo.Visibility = Visibility.Visible
                    cmd_DaysMeds.Visibility = Visibility.Hidden
                ElseIf xName = "tab_Visits_Record" Then
                    DisplayInfo.Text = "Select the student or Teacher for whom you wish to create a visit record."
                    cmd_Print.Visibility = Visibility.Hidden
                    cmd_VisitInfo.Visibility = Visibility.Hidden
                    cmd_DaysMeds.Visibility = Visibility.Visible
                    If lv_Students.Items.Count > 0 Then
                        lv_Students.SelectedIndex = 0
                        lv_Students.Focus()
                    End If
                End If
            End If
        Catch ex As Exception
            rethrow = ErrHdlr.HandleError(Error_Handler.ErrActions.DsplyErr, 235410, "Error moving between tabs.", ex, "No remedy is available.", "Visits:tab_Visits_SelectIndexChanged")
            If rethrow Then Throw
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' The two daily options exclude each other. Ticking one unticks the other, and either change
    ''' clears the lookup results.
    ''' </summary>
    Private Sub chk_DailyVisits_Checked(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
        Handles chk_DailyVisits_0.Checked, chk_DailyVisits_1.Checked
        Static processing_now As Boolean
        If processing_now Then Exit Sub
        processing_now = True
        Try
            Dim ctrl As CheckBox = Nothing, idx As Integer
            idx = Share_Rpts.ResolveControlIndex(eventSender, ctrl)
            If idx = -1 Then Exit Sub

            If chk_DailyVisits_0.IsChecked AndAlso chk_DailyVisits_1.IsChecked Then
                If idx = 0 Then
                    chk_DailyVisits_1.IsChecked = False
                Else
                    chk_DailyVisits_0.IsChecked = False
                End If
            End If
            Clear_VisitList1()
        Catch ex As Exception
            rethrow = ErrHdlr.HandleError(Error_Handler.ErrActions.DsplyErr, 235411, "Error specifying visit type.", ex, "No remedy is available.", "Visits:chk_DailyVisits_CheckStateChanged")
            If rethrow Then Throw
            Exit Sub
        Finally
            processing_now = False
        End Try

    End Sub

    Private Sub chk_DailyVisits_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
        Handles chk_DailyVisits_0.GotFocus, chk_DailyVisits_1.GotFocus
        Dim chk As CheckBox = Nothing, idx As Integer
        idx = Share_Rpts.ResolveControlIndex(eventSender, chk)
        If idx = -1 Then Exit Sub

        ' Insert code required on GotFocus event for chk_DailyVisits_0/1 below here ...
        If idx = 0 Then
            DisplayInfo.Text = "Selects dates when a single student missed a daily visit."
        Else
            DisplayInfo.Text = "Just selects daily visits to the clinic."
        End If
    End Sub

    Private Sub chk_MissedVisits_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) _
    Handles chk_MissedVisits.Checked
        Static processing_now As Boolean
        If processing_now Then Exit Sub
        processing_now = True
        Try
            ' Missed mode relabels today's first two columns as date and time in, then refetches.
            gv_Visits_0_Col0.Header = "Date"
            gv_Visits_0_Col1.Header = "Time In"
            Fill_Today()
        Catch ex As Exception
            rethrow = ErrHdlr.HandleError(Error_Handler.ErrActions.DsplyErr, 235412, "Error specifying visit type.", ex, "No remedy is available.", "Visits:chk_VisitType_CheckStateChanged")
            If rethrow Then Throw
            Exit Sub
        Finally
            processing_now = False
        End Try

    End Sub

    Private Sub chk_MissedVisits_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles chk_MissedVisits.GotFocus
        DisplayInfo.Text = "Show all students who missed their daily visit today."
    End Sub

    Private Sub chk_MissedVisits_Unchecked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) _
    Handles chk_MissedVisits.Unchecked
        Static processing_now As Boolean
        If processing_now Then Exit Sub
        processing_now = True
        Try
            ' Restores the normal Time In and Time Out headers before refetching today's visits.
            gv_Visits_0_Col0.Header = "Time In"
            gv_Visits_0_Col1.Header = "Time Out"
            Fill_Today()
        Catch ex As Exception
            rethrow = ErrHdlr.HandleError(Error_Handler.ErrActions.DsplyErr, 235412, "Error specifying visit type.", ex, "No remedy is available.", "Visits:chk_VisitType_CheckStateChanged")
            If rethrow Then Throw
            Exit Sub
        Finally
            processing_now = False
        End Try

    End Sub

#End Region

#Region " Timer Procedure Routines  "

    ''' <summary>
    ''' Refetches today's visits on each timer interval. Errors are only logged, so the timer keeps
    ''' running.
    ''' </summary>
    Private Sub tmr_TodaysVisits_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tmr_TodaysVisits.Tick
        Try
            If Not tmr_TodaysVisits.IsEnabled Then Exit Sub
            Fill_Today()
        Catch ex As Exception
            Share_Rpts.Put2LogFile("Visits.tmr_TodaysVisits_Tick: Error - " & ex.Message)
        End Try
    End Sub

#End Region

#Region " Support Routines "

    ''' <summary>
    ''' Inserts a newly loaded student into studlst_All at its name position. It also adds the
    ''' student to studLst_cur when that list has entries and lacks them, or makes them its only
    ''' entry when cbo_Students holds at most one item. The student list and combo are then rebuilt,
    ''' and the position in studlst_All is returned.
    ''' </summary>
    Private Function Add2StudList(ByRef stdit As StudItem) As Integer
        Dim indx, curIndx As Integer

        ' First, add the new studItem to the general Student List
        indx = studlst_All.GetInsertPosn(stdit.Student_Name)
        ' GetInsertPosn returns -1 or a position past the end for 'append'; anything else is an
        ' insert position. For example, with 10 entries, 4 inserts before the current fifth entry,
        ' and -1 or 10 appends as entry 11.
        If indx = -1 Then
            studlst_All.Add(stdit)
            indx = studlst_All.Count - 1
        ElseIf indx < studlst_All.Count Then
            studlst_All.Insert(indx, stdit)
        Else
            studlst_All.Add(stdit)
            indx = studlst_All.Count - 1
        End If
        '
        ' If AdminsOnly, add NEW student to studLst_cur and update cbo_Students
        '   and lv_Students with its key index and ItemsSource
        If studLst_cur.Count > 0 Then
            ' The duplicate check keeps a second copy out of studLst_cur when the student is
            ' already there.
            If -1 = studLst_cur.Find_Index(stdit.Student_Key) Then
                ' new student should not be 'hidden' if accessing its info
                curIndx = studLst_cur.GetInsertPosn(stdit.Student_Name)
                If curIndx = -1 Then
                    studLst_cur.Add(stdit)
                    curIndx = studLst_cur.Count - 1
                ElseIf curIndx < studLst_cur.Count Then
                    studLst_cur.Insert(curIndx, stdit)
                Else
                    studLst_cur.Add(stdit)
                    curIndx = studLst_cur.Count - 1
                End If
            End If
        ElseIf cbo_Students.Items.Count <= 1 Then
            ' Set studLst_cur to this student
            studLst_cur.Add(stdit)
        End If
        Update_lstStudents()
        Update_cboStudents()
        '
        Return indx
    End Function

    ''' <summary>
    ''' Builds today's query. Normally it lists today's visits. In missed mode it lists the latest
    ''' Daily visit of each student who had a Daily visit in the last 29 days but none today. Both
    ''' modes apply the school filter, and for an administrator they are limited to the students in
    ''' cbo_Students.
    ''' </summary>
    Private Function Build_Daily_Select() As String
        Dim dt As String, Join_Stmt, vlogTbl, studtbl As String

        Build_Daily_Select = ""
        vlogTbl = Table_Abbr("Visit_Log")
        If chk_MissedVisits.IsChecked Then
            Dim thdvTbl As String
            thdvTbl = Table_Abbr("Highest_Daily_Visit")
            Build_Daily_Select = "Select Top " & Me.maxRecs.ToString & " " & vlogTbl & ".*"
            ' Highest_Daily_Visit joined on Highest_Daily = Visit_No picks out each student's
            ' latest daily visit row.
            Build_Daily_Select &= " FROM Highest_Daily_Visit as " & thdvTbl & " (Nolock) Left Join Visit_Log as " & vlogTbl
            Build_Daily_Select &= " (Nolock) On " & thdvTbl & ".Student_Key = " & vlogTbl & ".Student_Key"
            Build_Daily_Select &= " And " & thdvTbl & ".Highest_Daily = " & vlogTbl & ".Visit_No"
            Build_Daily_Select &= " Where " & vlogTbl & ".Visit_Type = 'Daily'"
            Build_Daily_Select &= " And " & vlogTbl & ".Notes <> 'Scheduled Med missed.' And "     '6/18/16
            Build_Daily_Select &= thdvTbl & ".Student_Key in (Select Distinct Student_Key"
            Build_Daily_Select &= " From Visit_Log (Nolock)"
            ' Twenty-nine days back from today marks which students count as having daily visits.
            dt = Prep_Fld(Date.Today.AddDays(-29))
            Build_Daily_Select &= " Where Visit_Type = 'Daily' And Visit_Date >= " & dt & ")"
            dt = allSchls.SQL_WhichSchool(vlogTbl & ".")      ' Visit_Log does indeed have a School_No field value
            If dt.Length > 0 Then
                If allSchls.WhichSchoolType_Get = "Archived" Then
                    dt = "(" & dt & ")"
                Else
                    dt = "(" & dt & " Or " & vlogTbl & ".School_No IN(" & allSchls.ListofActiveSchools & "))"
                End If
                Build_Daily_Select &= " And " & dt
            End If
            ' Students who already have a Daily visit today are excluded, so only those missing
            ' one remain.
            Build_Daily_Select &= " AND " & vlogTbl & ".Student_Key Not In (Select Distinct Student_Key"
            Build_Daily_Select &= " From Visit_Log (Nolock)"
            Build_Daily_Select &= " Where Visit_Type = 'Daily' and Visit_Date >= " & Prep_Fld(Date.Today) & ") "
        Else
            studtbl = Table_Abbr("Students")
            Build_Daily_Select = "Select Top " & Me.maxRecs.ToString & " " & vlogTbl & ".* From Visit_Log as " & vlogTbl & " (Nolock)"
            Build_Daily_Select &= " Left Join Students as " & studtbl & " (NoLock)"
            Build_Daily_Select &= " On " & vlogTbl & ".Student_Key = " & studtbl & ".Student_Key"
            ' Only visits dated today.
            Build_Daily_Select &= " Where " & vlogTbl & ".Visit_Date = " & Prep_Fld(Date.Today)
            Join_Stmt = allSchls.SQL_WhichSchool(studtbl & ".")
            If Join_Stmt.Length > 0 Then
                Join_Stmt = "(" & Join_Stmt & " Or " & vlogTbl & ".School_No IN(" & allSchls.ListofActiveSchools & "))"
                Build_Daily_Select &= " And " & Join_Stmt
            End If
        End If

        Dim indx As Integer
        ' The loop starts at 1, so the first combo entry is not included in the IN list.
        If NA_Globals.IsAdministrator AndAlso cbo_Students.Items.Count > 1 Then
            Build_Daily_Select &= " And " & vlogTbl & ".Student_Key In("
            For indx = 1 To cbo_Students.Items.Count - 1
                If indx > 1 Then Build_Daily_Select &= ", "
                Build_Daily_Select &= CType(cbo_Students.Items(indx), StudItem).Student_Key.ToString
            Next
            Build_Daily_Select &= ")"
        End If

        If uiTrace Then Logit.LogNext("Visits.Build_Daily_Select: SQL statement = " & Build_Daily_Select)
    End Function

    ''' <summary>
    ''' Resets the lookup tab to its empty state: no rows, Print hidden, Retrieve visible, and the
    ''' totals showing 'No Visits'.
    ''' </summary>
    Private Sub Clear_VisitList1()
        disp_Visits_1.Clear()
        cmd_Print.Visibility = Visibility.Hidden
        cmd_Visit_LU_1.Visibility = Visibility.Visible
        lbl_VisitTots_1b.Content = "No Visits"
        lbl_VisitTots_1a.Visibility = Visibility.Hidden
    End Sub

    ''' <summary>
    ''' Converts visit logs into display items for list 0 (Todays) or list 1 (LookUp), counts them
    ''' by category for the totals labels, and enables the items only for users with record access.
    ''' On the Todays list a Check-In visit also turns the tab header bold and coloured.
    ''' </summary>
    Private Sub Fill_lv(ByVal Index As Short, ByRef lst As Visit_Logs)
        Dim Str1, Str2 As String, Total_cnt, Scheduled_Meds, Missed_Meds, TransBtwnClass_Cnt, additional_cnt, BgnDo_cnt As Integer
        Dim disp As dispVisit
        Dim Has_Checkin As Boolean = False
        Dim vlog As Visit_Log

        Total_cnt = 0
        BgnDo_cnt = 0
        Scheduled_Meds = 0
        Missed_Meds = 0
        TransBtwnClass_Cnt = 0
        additional_cnt = 0

        Try

            If Index = 0 Then
                disp_Visits_0.Clear()
            Else
                disp_Visits_1.Clear()
            End If

            For Each vlog In lst
                disp = New dispVisit(vlog)
                With disp
                    ' The tests run in order, and the first match decides the bucket. A
                    ' description that starts with a missed phrase counts as missed even if it
                    ' also contains a 'given' phrase.
                    If .Description.StartsWith("Scheduled Med missed") OrElse .Description.StartsWith("Scheduled Proc missed") OrElse _
                    .Description.StartsWith("Scheduled Procedure missed") OrElse _
                    .Description.StartsWith("Missed Med") OrElse .Description.StartsWith("Missed Proc") OrElse .Description.StartsWith("Missed Procedure") Then
                        Missed_Meds += 1
                    ElseIf .Description.Contains("Recorded on Scheduled Med") OrElse .Description.Contains("Recorded on Scheduled Proc") OrElse _
                    .Description.Contains("Procedure(") OrElse _
                    .Description.Contains("Med given") OrElse .Description.Contains("Proc given") OrElse .Description.Contains("Procedure given") OrElse _
                    .Description.Contains("Daily med") OrElse .Description.Contains("Daily proc") OrElse .Description.Contains("Daily procedure") OrElse _
                    .Description.Contains("PRN med") OrElse .Description.Contains("PRN proc") OrElse .Description.Contains("PRN procedure") Then
                        Scheduled_Meds += 1
                    ' Option Compare Text makes these = tests case-insensitive, unlike the
                    ' StartsWith and Contains tests above.
                    ElseIf .Description = "[No Show]" Then
                        BgnDo_cnt += 1
                    ElseIf .Visit_Type = "Admin" Then
                        TransBtwnClass_Cnt += 1
                    Else
                        additional_cnt += 1
                    End If
                End With

                If Index = 0 Then
                    disp_Visits_0.Add(disp)
                    ' Only today's list affects the tab highlight.
                    Has_Checkin = Has_Checkin OrElse disp.Visit_Type = "Check-In"
                Else
                    disp_Visits_1.Add(disp)
                End If
            Next
            If Has_Checkin Then
                tab_Visits_Todays.FontWeight = FontWeights.Bold
                tab_Visits_Todays.Foreground = brush_Error
            Else
                tab_Visits_Todays.FontWeight = FontWeights.Normal
                tab_Visits_Todays.Foreground = tab_Visits_Record.Foreground
            End If
            Total_cnt = lst.Count
            Str2 = ""
            ' Missed-visit rows switch the labels to a single count. For example, 1234 shows as
            ' '1,234'. Otherwise the counts are padded, so 7 becomes '  7' in a width of 3.
            If Total_cnt = 0 Then
                Str1 = "No visits"
            ElseIf BgnDo_cnt > 0 Then
                Str1 = "Total missed visits: " & BgnDo_cnt.ToString("##,##0")
            Else
                Str1 = "Total: " & Total_cnt.ToString.PadLeft(3) & "  Regular visits: " & additional_cnt.ToString.PadLeft(3) & _
                "  Day's Meds/Procedures: " & Scheduled_Meds.ToString.PadLeft(10)
                Str2 = "            Admin. Tasks: " & TransBtwnClass_Cnt.ToString.PadLeft(5) & _
                "  Day's Meds/Procedures Missed: " & Missed_Meds.ToString.PadLeft(3)
            End If
            If Index = 0 Then
                lbl_VisitTots_0b.Content = Str1
                If Str2.Length > 0 Then
                    lbl_VisitTots_0a.Visibility = Visibility.Visible
                    lbl_VisitTots_0a.Content = Str2
                Else
                    lbl_VisitTots_0a.Visibility = Visibility.Hidden
                End If
                lv_Visits_0.ItemsSource = disp_Visits_0
                ' The items are enabled only when the user has some access to recording visits
                ' above NONE.
                disp_Visits_0.AllEnabled(lv_Visits_0) = ProjStuf.UserAccess.GetAccess("tCV_Record") > NA3_Util.UserAccess_Type.NONE
            Else
                lbl_VisitTots_1b.Content = Str1
                If Str2.Length > 0 Then
                    lbl_VisitTots_1a.Visibility = Visibility.Visible
                    lbl_VisitTots_1a.Content = Str2
                Else
                    lbl_VisitTots_1a.Visibility = Visibility.Hidden
                End If
                lv_Visits_1.ItemsSource = disp_Visits_1
                disp_Visits_1.AllEnabled(lv_Visits_1) = ProjStuf.UserAccess.GetAccess("tCV_Record") > NA3_Util.UserAccess_Type.NONE
            End If
        Catch ex As Exception
            If uiTrace Then Logit.LogMulti("Visits.Fill_lv: Error: " & ex.Message)
        End Try
    End Sub

    ''' <summary>
    ''' Reloads today's visits, or missed daily visits, into lv_Visits_0. It does nothing before
    ''' Loaded has run. Print visibility is only updated while the Todays tab is current.
    ''' </summary>
    Private Sub Fill_Today()

        If StartUp_ShutDown Then Exit Sub
        ' This local sql_stmt hides the field, so refreshing today's list leaves the stored lookup
        ' query for printing untouched.
        Dim lst As New Visit_Logs, indx As Integer, vlogTbl, sql_stmt As String
        vlogTbl = Table_Abbr("Visit_Log")
        sql_stmt = Build_Daily_Select()
        sql_stmt &= " Order By " & vlogTbl & ".Visit_Date desc, " & vlogTbl & ".Time_In desc"
        ' Load_col returns the number of rows loaded, which decides whether Print is shown.
        indx = lst.Load_col(sql_stmt)
        If tab_Visits.Items.CurrentItem Is Nothing Then
            cmd_Print.Visibility = Visibility.Hidden
        ElseIf CType(tab_Visits.Items.CurrentItem, TabItem).Name = "tab_Visits_Todays" Then
            If indx > 0 Then
                cmd_Print.Visibility = Visibility.Visible
            Else
                cmd_Print.Visibility = Visibility.Hidden
            End If
        End If

        ' The warning is skipped during programmatic runs such as the first load and Remote_Cmd
        ' refreshes.
        If lst.Count >= Me.maxRecs AndAlso Not prog_ctrl Then
            sql_stmt = "Only " & Me.maxRecs.ToString & " records of today's visits were actually fetched." & CRLF
            sql_stmt &= "To see all of your requested records you will need to run a report."
            ShowMsg(sql_stmt, "Not All Records Retrieved")
        End If
        Fill_lv(0, lst)     ' 0 = lv_Visits_0/New (or No Show)
    End Sub

    ''' <summary>
    ''' Sets up the window after the access check. It sets button visibility from the user's access
    ''' levels, restores grid layouts, fills the student, teacher and grade lists and the criteria
    ''' combos, loads today's visits, and puts the default lookup start date in place.
    ''' </summary>
    Private Sub InitForm()
        Dim NrsTasksAccess As Integer, indx As Integer
        Dim nitm As String

        With ProjStuf.UserAccess
            NrsTasksAccess = .GetAccess("tCV_Today")
        End With
        If NrsTasksAccess > 0 Then
            chk_MissedVisits.Visibility = Visibility.Visible
        Else
            chk_MissedVisits.Visibility = Visibility.Hidden
        End If
        With ProjStuf.UserAccess
            NrsTasksAccess = .GetAccess("tCV_LookUp")
        End With
        If NrsTasksAccess > 0 Then
            cmd_Visit_LU_1.Visibility = Visibility.Visible
            cmd_Visit_LU_0.Visibility = Visibility.Visible
        Else
            cmd_Visit_LU_1.Visibility = Visibility.Hidden
            cmd_Visit_LU_0.Visibility = Visibility.Hidden
        End If
        With ProjStuf.UserAccess
            NrsTasksAccess = .GetAccess("tCV_Record")
        End With
        ' Only access level 2 shows Record and Templates. Administrators at that level still do
        ' not get the Record button.
        If NrsTasksAccess = 2 Then
            If NA_Globals.IsAdministrator Then
                cmd_Record.Visibility = Visibility.Hidden
            Else
                cmd_Record.Visibility = Visibility.Visible
            End If
            cmd_Templates.Visibility = Visibility.Visible
        Else
            cmd_Record.Visibility = Visibility.Hidden
            cmd_Templates.Visibility = Visibility.Hidden
        End If
        If chk_MissedVisits.Visibility = Visibility.Visible AndAlso cmd_Visit_LU_1.Visibility = Visibility.Visible Then
            cmd_VisitInfo.Visibility = Visibility.Visible
            cmd_Print.Visibility = Visibility.Visible
        Else
            cmd_VisitInfo.Visibility = Visibility.Hidden
            cmd_Print.Visibility = Visibility.Hidden
        End If
        ' Whatever the test above decided, the info button ends hidden here.
        ' tab_Visits_SelectionChanged shows it when a visit tab is opened.
        cmd_VisitInfo.Visibility = Visibility.Hidden
        lv_Config_Set(lv_Visits_0, gv_Visits_0, "Visits_lv_Visits_0")
        lv_Config_Set(lv_Visits_1, gv_Visits_1, "Visits_lv_Visits_1")
        lclStuds = New Students
        Update_lstStudents()
        ' The lookup combo lists only students who have visits, with a blank entry added.
        cbo_Students.ItemsSource = Students_with_Visits()

        Update_lstTeachers()
        For indx = 0 To Teacherlst_All.Count - 1
            Add_cbo_Item(cbo_Teacher, Teacherlst_All(indx).FullName, Teacherlst_All(indx).Teacher_Key)
        Next

        ' The [All] entry uses -9, which the Update methods treat as 'no grade filter'.
        disp_SL_Grades.Add(New dispSimpleItem(-9, "[All]"))
        For indx = 0 To Gradelst_All.Count - 1
            nitm = Gradelst_All(indx).ToString.Trim
            If nitm.Length > 0 Then disp_SL_Grades.Add(New dispSimpleItem(Convert_Grade(nitm), nitm))
            Add_cbo_Item(cbo_Grade, nitm, Convert_Grade(nitm))
        Next
        lv_Grades.ItemsSource = disp_SL_Grades
        chk_DailyVisits_0.IsEnabled = False

        'Set combo boxes
        Load_NurseInits(cbo_AdmitBySrch, NA_Users, False, False)
        Insert_cbo_Item(cbo_AdmitBySrch, 0, " ", -1)

        indx = cbo_Load_from_INI(INILists.GetSource("Visit_Types"), cbo_VType, "Visit_Types", True)
        indx = cbo_Load_from_INI(INILists.GetSource("Release_To"), cbo_Release_To, "Release_To", True)
        ' Two fallback release choices are added when the list loaded fewer than two items.
        If cbo_Release_To.Items.Count < 2 Then
            cbo_Release_To.Items.Add("Class")
            cbo_Release_To.Items.Add("Parent")
        End If

        Fill_Subjective(cbo_Complaint, 3)
        Insert_cbo_Item(cbo_Complaint, 0, "")

        Fill_MedsList(cbo_Medication)
        Insert_cbo_Item(cbo_Medication, 0, " ", -1)

        ' Fill_Today runs while prog_ctrl is still True from Visits_Loaded, so a full first page
        ' gives no warning.
        Fill_Today()

        Me.sql_stmt = ""
        ' Setting the text fires TextChanged, which clears the lookup list.
        Me.txt_AdmitDates_0.Text = Date.Today.AddDays(-28).ToString("M/dd/yy")     ' Default
        proc_lst = New ArrayList        ' initialize procedures list

        If lv_Students.Items.Count > 0 Then
            lv_Students.SelectedIndex = 0
            lv_Students.Focus()
        End If

    End Sub

    ''' <summary>
    ''' Checks every visit whose Text equals tagTxt and unchecks the rest, in list 0 or list 1. The
    ''' list is then redrawn. If two visits share the same Text, both end up checked.
    ''' </summary>
    Private Sub SetSingleCheck(ByVal indx As Integer, ByVal tagTxt As String)
        ' Used by listview click event processing
        ' Checks only the visit whose Text matches tagTxt; all others are unchecked
        Dim ndx As Integer

        If indx = 0 Then
            For ndx = 0 To disp_Visits_0.Count - 1
                If disp_Visits_0.Item(ndx).Text = tagTxt Then
                    disp_Visits_0.Item(ndx).IsChecked = True
                Else
                    disp_Visits_0.Item(ndx).IsChecked = False
                End If
            Next
            lv_Visits_0.Items.Refresh()
        Else
            For ndx = 0 To disp_Visits_1.Count - 1
                If disp_Visits_1.Item(ndx).Text = tagTxt Then
                    disp_Visits_1.Item(ndx).IsChecked = True
                Else
                    disp_Visits_1.Item(ndx).IsChecked = False
                End If
            Next
            lv_Visits_1.Items.Refresh()
        End If
    End Sub


    ''' <summary>
    ''' Loads the students who have at least one visit, in name order, as a StudLst with a blank
    ''' item added. Non-administrators are limited to the current, archived or combined school
    ''' scope. Administrators are limited to the keys already in studlst_All.
    ''' </summary>
    Private Shared Function Students_with_Visits() As StudLst
        Dim students_ck_ID, tempStr1, tempStr2 As String, ndx As Integer

        Students_with_Visits = New StudLst
        If NA_Globals.IsAdministrator Then
            ' all students with visits are allowed (even archived students with visits!)
            If studlst_All.Count = 0 Then Exit Function
            tempStr1 = ""
            tempStr2 = ""
        Else
            If NA_Globals.WhichSchool = "Current" Then
                tempStr1 = allSchls.SQLStmt_Schools("s")
                ' The outer filter runs against Students without an alias, so the 's.' prefix is
                ' removed. For example, 's.X = 1' becomes 'X = 1'.
                tempStr2 = tempStr1.Replace("s.", "") & " And "
            ElseIf NA_Globals.WhichSchool = "Archived" Then
                tempStr1 = allSchls.SQLStmt_Archived("s")
                tempStr2 = tempStr1.Replace("s.", "") & " And "
            Else
                tempStr1 = "(" & allSchls.SQLStmt_Schools("s") & " Or " & allSchls.SQLStmt_Archived("s") & ")"
                tempStr2 = tempStr1.Replace("s.", "") & " And "
            End If
        End If
        students_ck_ID = tempStr2 & "Student_Key IN("
        students_ck_ID &= "Select Distinct vl.Student_Key"
        students_ck_ID &= " From Visit_Log as vl (Nolock)"
        If tempStr1.Length > 0 Then students_ck_ID &= " Left Join Students as s (Nolock) On vl.Student_Key = s.Student_Key Where " & tempStr1
        ' For administrators no join is made, and the subquery's visit keys are limited to the
        ' students already in studlst_All.
        If NA_Globals.IsAdministrator Then
            students_ck_ID &= " Where Student_Key In("
            For ndx = 0 To studlst_All.Count - 1
                If ndx > 0 Then students_ck_ID &= ", "
                students_ck_ID &= studlst_All(ndx).Student_Key.ToString
            Next
            students_ck_ID &= ")"           ' complete Admin's 'Where Student_Key In()' clause
        End If
        students_ck_ID &= ") Order by Last_Name, First_Name, Middle_Initial"
        ' The assembled text is a condition, not a full statement, and is handed to Load_col as
        ' its filter.
        ndx = Students_with_Visits.Load_col(students_ck_ID)
        ProjStuf.addBlankStudItem(Students_with_Visits)

    End Function

    ''' <summary>
    ''' Rebinds cbo_Students to studLst_cur and keeps the previous choice when its text is found at
    ''' an index above 0.
    ''' </summary>
    Private Sub Update_cboStudents()
        Dim whch As String, Indx As Integer

        whch = cbo_Students.Text
        Indx = studLst_cur.Find_Index(whch)
        cbo_Students.ItemsSource = Nothing
        cbo_Students.ItemsSource = studLst_cur
        If Indx > 0 Then cbo_Students.SelectedIndex = Indx
    End Sub

    Private Sub Update_lstStudents()
        ' this overload is used when all (or no) changes are being forced
        '                changes forced by 'checking' Grade N' or 'Teacher X'
        '                simply always uses the current (possibly none) selections
        Update_lstStudents(-9, -9)
    End Sub

    ''' <summary>
    ''' Rebuilds lv_Students from studlst_All, keeping the first entry plus each student matching
    ''' the grade and teacher filters. A grade below -3 means any grade, and a teacher key below 1
    ''' means any teacher. For example, (-9, 12) keeps only teacher 12's students.
    ''' </summary>
    Private Sub Update_lstStudents(ByVal grd As Integer, ByVal tchr As Integer)
        Dim loopstart As Integer, addStud As Boolean

        disp_SL_Students.Clear()     ' listbox sender = lv_Students
        loopstart = studlst_All.Count - 1
        For ndx As Integer = 0 To loopstart
            addStud = False
            If ndx = 0 Then
                ' Assumes studlst_All(0) is a dummy [null] student
                addStud = True
            Else
                ' The grade test comes first; a student must pass both tests to be listed.
                If grd < -3 OrElse grd = studlst_All(ndx).Grade Then
                    If tchr < 1 OrElse tchr = studlst_All(ndx).Teacher_Key Then
                        addStud = True
                    End If
                End If
            End If
            If addStud Then disp_SL_Students.Add(New dispSimpleItem(studlst_All(ndx).Student_Key, studlst_All(ndx).Student_Name))

        Next
        '
        If studlst_All.RetrieveAsNeeded Then
            ' For lists loaded on demand, a result of the blank entry plus at most one student is
            ' replaced by fetching the grade's students. A single match at position 1 is dropped
            ' before the fetched students are appended.
            If disp_SL_Students.Count < 3 Then
                ' Limit addition due to memory space considerations
                Dim xstudlst As New StudLst
                xstudlst.RetrieveAsNeeded = True
                xstudlst = xstudlst.InGrade(CShort(grd))
                If disp_SL_Students.Count = 2 Then disp_SL_Students.RemoveAt(1)
                For ndx As Integer = 0 To xstudlst.Count - 1
                    disp_SL_Students.Add(New dispSimpleItem(xstudlst(ndx).Student_Key, xstudlst(ndx).Student_Name))
                Next
            End If
        End If
        '
        lv_Students.ItemsSource = disp_SL_Students
        ' The 'all grades, no teacher' pair also resets the teacher list to every teacher.
        If grd = -9 AndAlso tchr = -1 Then
            ' '[All] Grades selected
            Update_lstTeachers()
        End If
    End Sub

    Private Sub Update_lstTeachers()
        ' this overload is used when no changes are being forced
        '      Also used by lv_Grades_SelectionChanged procedure
        '      Then force a call to Update_lstTeachers(grd), when lv_Grades don't reflect Tchr Grade selected)
        Dim grd As Integer = -9
        Update_lstTeachers(grd)
    End Sub

    ''' <summary>
    ''' Rebuilds lv_Teachers with an [All] entry (key -1) followed by each named teacher whose Grade
    ''' or Grade_too matches. A grade below -3 lists every named teacher.
    ''' </summary>
    Private Sub Update_lstTeachers(ByRef grd As Integer)
        Dim str As String, ky As Integer

        disp_SL_Teachers.Clear()
        disp_SL_Teachers.Add(New dispSimpleItem(-1, "[All]"))
        For ndx As Integer = 0 To Teacherlst_All.Count - 1
            If grd < -3 OrElse grd = Teacherlst_All(ndx).Grade OrElse grd = Teacherlst_All(ndx).Grade_too Then
                str = Teacherlst_All(ndx).FullName
                ky = Teacherlst_All(ndx).Teacher_Key
                If str.Length > 0 Then disp_SL_Teachers.Add(New dispSimpleItem(ky, str))
            End If
        Next
        lv_Teachers.ItemsSource = disp_SL_Teachers
    End Sub

#End Region
    '================================
    ' Custom Properties and Functions
    '================================

    ''' <summary>
    ''' Remote control of this form
    ''' </summary>
    ''' <param name="typ">The operation to perform: "Scan", "Daly", "ShoD", "Students" or "Refresh"</param>
    ''' <value>Data for the operation (a Student_Key, or pipe-separated values for "ShoD")</value>
    Default Public Property Remote_Cmd(typ As String) As String
        Get
            ' Reading the property always returns an empty string; only setting it does anything.
            Return ""
        End Get
        Set(Post As String)
            ' The Static flag drops a command that arrives while another is still running.
            Static processing As Boolean = False
            Dim sky, nky, cboIdx As Integer, saveProgCtrl As Boolean
            Dim valueLst As String()
            If processing Then Exit Property
            ' prog_ctrl is saved and restored in Finally, so a command cannot leave warnings
            ' suppressed.
            saveProgCtrl = prog_ctrl
            Try
                processing = True
                typ = typ.Trim
                Post = Post.Trim
                Select Case typ
                    Case "Scan"
                        ' Switches to the Record tab and focuses the empty ID box, ready for a
                        ' scan.
                        If Not tab_Visits.SelectedItem.Equals(tab_Visits_Record) Then
                            tab_Visits.SelectedItem = tab_Visits_Record
                        End If
                        txt_StudID_LU0.Text = ""
                        txt_StudID_LU0.Focus()
                    ' Refreshes today's list and, when the lookup list has fewer than 100 rows,
                    ' reruns the lookup. Both run with prog_ctrl True, so no truncation message
                    ' appears. A student key in Post then reloads cbo_Students when that student
                    ' is missing from it.
                    Case "Daly"
                        prog_ctrl = True
                        Fill_Today()
                        If lv_Visits_1.Items.Count < 100 Then cmd_Visit_LU_Click(cmd_Visit_LU_1, New RoutedEventArgs)
                        prog_ctrl = saveProgCtrl
                        If Post.Length > 0 Then
                            nky = ParseInt(Post)
                            If nky > 0 Then
                                sky = studlst_All.Find_Index(nky)
                                If sky > -1 Then
                                    ' verify Combobox Includes this student
                                    cboIdx = Get_cbo_index(cbo_Students, studlst_All(sky).Student_Name, True, "", True)
                                    If cboIdx = -1 Then
                                        cbo_Students.ItemsSource = Students_with_Visits()
                                    End If
                                End If
                            End If
                        End If
                    Case "ShoD"
                        ' Post contains pipe-separated values:
                        '   (1) = Student_Key, (2) = Visit_No, (3) = optional qualifier
                        valueLst = Split(Post, "|")
                        ' Element 0 of the split is not read. Elements 1 and 2 are the student key
                        ' and visit number, and a fourth element, when present, is passed as the
                        ' qualifier.
                        If valueLst.Length > 3 Then
                            Send2Detail(CInt(valueLst(1)), CShort(valueLst(2)), False, valueLst(3))
                        Else
                            Send2Detail(CInt(valueLst(1)), CShort(valueLst(2)))
                        End If
                    Case "Students"
                        Update_lstStudents()
                    Case "Refresh"
                        prog_ctrl = True
                        Fill_Today()
                End Select
            Catch ex As Exception
                Share_Rpts.Put2LogFile("Visits.Remote_Cmd: '" & typ & "' error - " & ex.Message)
            Finally
                ' The Finally runs after every command and each error, restoring prog_ctrl and
                ' releasing the re-entry guard.
                prog_ctrl = saveProgCtrl
                processing = False
            End Try
        End Set
    End Property

End Class
