Option Compare Text
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports NAV4_DBAcc.NA_Enums
Imports DorvaLor.Share_Rpts
Imports NAV4_DBAcc
Imports DorvaLor

Public Class DaysMedsProcs
   Private lastTop As Integer = 0
   Private lastLeft As Integer = 0
   Private lastHt As Integer = 0
   Private lastWid As Integer = 0
   Private disp_MedProcs As dispMedProcs
   Private disp_SL_Reasons As dispSimpleList
   Private disp_SL_Inits As dispSimpleList
   Private Sched_Meds As New clsSchedMeds
   Private Proc2Front As VisitDtl = Nothing
   Private cur_med As Integer = -1
   Private cur_Date As Date = #1/1/1900#
   Private alertInterv As Integer = 30
   Private WithEvents tmr_NoShow As System.Windows.Threading.DispatcherTimer
   Private in_proc As Boolean = False
   Private prog_ctrl As Boolean = True
   Private haveAllRecs As Boolean = False
   Private canEdit As Boolean = False
   Private canRecVisit As Boolean = False
   Private isToday As Boolean = True
   Private StartupShutdown As Boolean = True
   Private last_Index As Integer = 0
   Private last_Index2 As Integer = 0
   Private isReverse As Boolean = False

   '* DaysMedsProcs_Activated
   '* DaysMedsProcs_Closing
   '* DaysMedsProcs_Loaded
   '* Form_PreviewKeyDown
   '* Form_LocationChanged
   '* Form_SizeChanged
   '* cmd_Refresh_Click
   '* cmd_Quit_Click
   '* cmd_StudRec_Click
   '* cmd_Visit_Click
   '* cmd_Print_Click
   '* datagrid_CurrentCellChanged
   '* dg_MedProcs_LocationGet - 2 versions: (1) sender param type object for Double Click event; (2) sender type DataGridCellEditEndingEventArgs for CellEditEnding event
   '* dg_MedProcs_LocationSet
   '* dg_MedProcs_CellEditEnding
   '* dg_MedProcs_MouseClick
   '* dg_MedProcs_MouseDoubleClick
   '* dg_MedProcs_PreviewKeyDown
   '* dg_MedProcs_PreviewTextInput
   '* dg_MedProcs_SizeChanged
   '* dg_MedProcs_Sorting
   '* dg_MedProcs_Validate
   '* Check_KeyPress_Date
   '* txt_Date_GotFocus
   '* txt_Date_MouseDoubleClick
   '* txt_MouseUp
   '* txt_Date_PreviewLostKeyboardFocus
   '* cbo_PreviewTextInput
   '* cbo_Admin_GotFocus
   '* cbo_Admin_SelectionChanged
   '* chk_WithPRN_Changed
   '* chk_WithPRN_Checked
   '* chk_WithPRN_GotFocus
   '* chk_WithPRN_Unchecked
   '* cbo_Input_Update
   '* Display_VisitRec
   '* Fill_Form
   '* InitForm
   '* isVisitRecOpen
   '* SortByGiven
   '* SortByMedProc
   '* SortEntries
   '* tmr_NoShow_Tick
   '* Update_Visit_Rec

   Public Sub New()
      InitializeComponent()
      SetWindow("DaysMedsProcs", Me)
   End Sub

   Private Sub DaysMedsProcs_Activated(sender As Object, e As EventArgs) Handles Me.Activated
      '** Whenever this form is Activated, return focus to the Visit Detail form if one
      '   was opened from this form.
      If Proc2Front IsNot Nothing Then
         ' Toggling Topmost raises the visit window above this one without leaving it pinned on
         ' top. Clearing Proc2Front makes this happen once.
         Proc2Front.Topmost = True
         Proc2Front.Topmost = False
         Proc2Front = Nothing
      End If
   End Sub

   Private Sub DaysMedsProcs_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
      '** Flag this form as being in the process of closing. Stop processing notifications from
      '   other forms or the calling program.
      txt_Date.Focus()
      If tmr_NoShow IsNot Nothing Then
         ' Stopped first, so a tick cannot rebuild the grid while the form closes.
         tmr_NoShow.Stop()
         tmr_NoShow.IsEnabled = False
      End If
      ' Saved under the key that dg_Config_Set reads in InitForm. The window values come from
      ' Form_LocationChanged and Form_SizeChanged.
      dg_Config_Save(dg_MedProcs, "DaysMedsProcs_dg_MedProcs")
      SetWindowValues("DaysMedsProcs", lastHt, lastWid, lastTop, lastLeft)
   End Sub

   Private Sub DaysMedsProcs_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
      '** Load the basic info needed for this form.
      Try
         '** Verify authorization to view this form.
         prog_ctrl = True
         ' Level 0 closes the form, 2 allows editing, and any other level is view only.
         Dim usr_access As Integer = UserAccess.GetAccess("tCV_DaysMeds")
         If usr_access = 0 Then   '- no access, so show message and then close this Form
            ShowMsg("You have not be given permission to view this medication/procedure information." _
                  & CRLF & "Talk with your school nurse or Nurse's Aide administrator if you think you need this privilege.",
                    "Permission Denied")
            Me.Close()
            Exit Sub
         Else
            canEdit = usr_access = 2
         End If
         Me.Show()
         Me.DisplayInfo.Text = ""
         Call InitForm()
      Catch ex As Exception
         If uiTrace = True Then
            Logit.LogMulti("SchedMeds.Load: Error - " & ex.Message)
         End If
      Finally
         ' Runs even when access is denied or loading fails, so the guard flags never stay set.
         prog_ctrl = False
         StartupShutdown = False
      End Try
   End Sub

   Private Sub Form_PreviewKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyEventArgs) _
            Handles Me.PreviewKeyDown
      '** Disable the default behavior of CR being a veiled tab.
      Try
         '** Make sure CR is not interpreted as a TAB - except for details area
         If e.KeyboardDevice.Modifiers = System.Windows.Input.ModifierKeys.Control AndAlso e.Key = System.Windows.Input.Key.Enter Then
            ' Only Ctrl+Enter is swallowed; plain Enter reaches the grid's handler.
            SoundBeep()
            e.Handled = True
         End If
      Catch ex As System.Exception
         Put2LogFile("DaysMedsProcs_PreviewKeyDown: Error - " & ex.Message)
      End Try
   End Sub

   ''' <summary>
   ''' Accepts "&lt;command&gt; &lt;student key&gt;[,...]" from other windows: "REFRESH 1234,x"
   ''' reloads student 1234. A value with no space is ignored. A missing or non-numeric key gives
   ''' -1, which reloads every row.
   ''' </summary>
   Public WriteOnly Property Remote_Cmd As String
      Set(value As String)
         ' Drops calls that arrive while one is being handled. The Finally clears the flag, even
         ' after Exit Property.
         Static inProc As Boolean
         If inProc Then Exit Property
         Try
            inProc = True
            If uiTrace = True Then Logit.LogMulti("SchedMeds.Remote_Cmd: Entering with value '" & value & "'")

            Dim spaceLoc As Integer = value.IndexOf(" "c)
            If spaceLoc = -1 Then Exit Property

            Dim cmd As String = value.Substring(0, spaceLoc).ToUpper
            value = value.Substring(spaceLoc).Trim
            Dim loc As Integer
            If value.Length > 0 Then
               '** Get the student key.
               loc = (value & ",").IndexOf(","c)
               ' loc first holds the comma position, then the parsed student key.
               loc = ParseInt(value.Substring(0, loc), -1)
            Else
               loc = -1
            End If

            Select Case cmd
               Case "REFRESH"
                  Fill_Form(cur_Date, loc)

               Case "RELOAD"           '-same as REFRESH
                  Fill_Form(cur_Date, loc)

            End Select
            If uiTrace = True Then Logit.LogMulti("SchedMeds.Remote_Cmd: Exiting")


         Catch ex As Exception
            If uiTrace = True Then
               Logit.LogMulti("SchedMeds.Remote_Cmd: Error - " & ex.Message)
            End If

         Finally
            inProc = False
         End Try
      End Set
   End Property

   Private Sub Form_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
      ' Mod 10000 keeps the saved values within four digits: 12345 becomes 2345.
      lastTop = Top Mod 10000
      lastLeft = Left Mod 10000
   End Sub

   Private Sub Form_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles Me.SizeChanged
      lastHt = ActualHeight Mod 10000
      lastWid = ActualWidth Mod 10000
   End Sub

   Private Sub cmd_Print_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Print.Click
      '** Create a report file of all entries on this screen for the date in question
      Static rptCriteria As RptCriteria = Nothing
      If StartupShutdown = True Then Exit Sub
      Try
         Dim schoolsToInclude As String
         Dim rpt As GenericReport = clsRptList.Get_RptByName("MedsSched")
         rpt.Title = "Day's Medications/Procedures (" & cur_Date.ToString("M/dd") & ")"
         '** Build the report criteria
         If rptCriteria Is Nothing Then rptCriteria = New RptCriteria
         ' The static criteria object is reused and cleared on every print.
         rptCriteria.Clear()
         ' Count is 0 after Clear, so this item takes index 0.
         Dim RC As sqlItem = New sqlItem(rptCriteria.Count)
         With RC
            .Type = sqlItem.sqlItemType.RC4Student
            .Level = 1
            .DataType = sqlItem.sqlItemDataType.Numeric
            .DataLength = 1
            .DisplayText = "School Number"
            .TableName = "Students"
            .ColumnName = "School_No"
            .Translate = False
            .SortOrder = 0   '-no Sorting
            If CurrentUser = UserType.Administrator Then
               '-get the schools in the month to date report
               Dim nDx As Integer = Get_Form_Index("AdminCP")
               If nDx > -1 Then
                  schoolsToInclude = CType(My.Application.Windows(nDx), AdminCP).SelectedSchools
               Else
                  schoolsToInclude = ""
               End If
               ' With no schools picked on AdminCP, "999" and another comparator string are sent
               ' in place of an empty list.
               If schoolsToInclude.Length = 0 Then      '- none selected, so omit students in this function
                  schoolsToInclude = "999"
                  .Comparators = "<{=>-^&|~"
               Else
                  .Comparators = "{=<>-^&|~"
               End If
            Else
               '-get the schools from which the user was selected
               schoolsToInclude = allSchls.ListofActiveSchools
               .Comparators = "{=<>-^&|~"
            End If   '- nurse admin or not
            .DataSelected = schoolsToInclude
         End With
         rptCriteria.Add(RC)
         ' SubReportNo is the sort key, plus 10 when PRN rows are hidden: key 3 gives 3 with PRN
         ' and 13 without.
         If chk_WithPRN.IsChecked Then
            rpt.SubReportNo = last_Index
         Else
            rpt.SubReportNo = 10 + last_Index
         End If
         ' NameAddr carries the previous key and the direction: "3.1" is key 3, reversed.
         rpt.NameAddr = last_Index2.ToString & "." & IIf(isReverse, "1", "0")
         ' The date is sent as yyyy/MM/dd text.
         rpt.BodyText = cur_Date.ToString("yyyy/MM/dd")

         If PrepareReport(rpt, rptCriteria) Then
            Open_IRpts.Add(rpt)
            clsRptList.Submit(rpt.KeyName)
         End If
      Catch ex As Exception
         rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Abort, 235326,
                                      "Error printing report.", ex, "No remedy is available.",
                                      "SchedMeds.cmd_Print_Click")
         If rethrow = True Then Throw
      End Try
   End Sub

   Private Sub cmd_Quit_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Quit.Click
      If StartupShutdown Then Exit Sub
      Me.Close()
   End Sub

   Private Sub cmd_Refresh_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Refresh.Click
      If StartupShutdown Then Exit Sub
      If uiTrace Then Logit.LogMulti("SchedMeds.cmd_Refresh_Click: Refreshing data on form")
      Fill_Form(cur_Date, -1)
   End Sub

   Private Sub cmd_StudRec_Click(sender As Object, e As RoutedEventArgs) Handles cmd_StudRec.Click
      '** Open the student info on the student in the current row.
      If StartupShutdown Then Exit Sub
      Dim curSchedMeds As clsSchedMed
      Dim msg As String
      If cur_med >= 0 AndAlso cur_med < Sched_Meds.Count Then
         curSchedMeds = Sched_Meds(cur_med)
      Else
         msg = "Please select a Student in order to review his/her record."
         ShowMsg(msg, "No Row Selected")
         Exit Sub
      End If
      ' A row with a blank Strength is sent as a "Proc" command, otherwise as "LowM", each
      ' followed by the student key.
      If curSchedMeds.Strength.Trim.Length = 0 Then
         msg = "Proc " & curSchedMeds.Student_Key.ToString
      Else
         msg = "LowM " & curSchedMeds.Student_Key.ToString
      End If

      Dim nAt As Integer = Get_Form_Index("StudentInfo")
      Dim wndStud As StudentInfo
      If nAt >= 0 Then
         wndStud = My.Application.Windows(nAt)
         wndStud.WindowState = WindowState.Normal
      Else
         wndStud = New StudentInfo()
         wndStud.Show()
      End If
      ' The grade command is sent before the student command.
      If NA_Globals.ShowByGrade Then
         wndStud.Remote_Cmd = "YrNK " & Convert_Grade(curSchedMeds.Grade)
      End If
      wndStud.Remote_Cmd = msg
   End Sub

   Private Sub cmd_Visit_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Visit.Click
      '** Record info regarding this student's med administration reason, and link this med to this visit
      '   (otherwise, the student needs to be seen at an early/late visit day)
      Static inProc As Boolean
      If inProc = True Then Exit Sub
      If StartupShutdown = True Then Exit Sub
      Try
         inProc = True
         If cur_med >= 0 And cur_med < Sched_Meds.Count Then
            '-take the student info from the grid
            Dim tmp_Sched_Med As clsSchedMed = Sched_Meds(cur_med)
            ' Display_VisitRec takes the row ByRef, and the local copy is stored back into the
            ' list afterwards.
            Display_VisitRec(tmp_Sched_Med, "G")
            Sched_Meds(cur_med) = tmp_Sched_Med
         Else
            ShowMsg("Please select a row in the grid in order to create/edit a Visit record.",
                    "No Row Selected")
         End If
      Catch ex As Exception
         rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Abort, 235327,
                                      "Error displaying visit info for Day's med/proc.", ex,
                                      "No remedy is available.", "SchedMeds.cmd_Visit_Click")
         If rethrow Then Throw
      Finally
         inProc = False
      End Try
   End Sub

   Private Sub datagrid_CurrentCellChanged(sender As Object, e As EventArgs) Handles dg_MedProcs.CurrentCellChanged
      '** Force the start of edit when a new cell is selected.
      Static inProc As Boolean
      Static last_col As Integer
      If inProc Then Exit Sub
      If StartupShutdown Then Exit Sub
      Try
         inProc = True
         Dim dg As DataGrid = TryCast(sender, DataGrid)
         If dg Is Nothing Then
            Put2LogFile("DaysMedsProcs.datagrid_CurrentCellChanged: Exiting, control type is " & sender.GetType.ToString)
            Exit Sub
         End If
         With dg
            If .CurrentColumn Is Nothing Then
               Put2LogFile("DaysMedsProcs.datagrid_CurrentCellChanged: Exiting, no current column")
               Exit Sub
            End If
            Select Case .Name
               Case "dg_MedProcs"
                  Dim med_itm As New dispMedProc
                  Dim col As Integer
                  If dg_MedProcs_LocationGet(sender, med_itm, col) Then
                     cur_med = med_itm.FindSourceIndex(Sched_Meds)
                  End If
                  ' last_col packs row and column as row * 10 + col: row 4, column 2 gives 42, and
                  ' \ 10 and Mod 10 unpack it, so col must stay below 10. When the cell changes,
                  ' the cell left behind is validated first.
                  If last_col <> cur_med * 10 + col Then
                     dg_MedProcs_Validate(disp_MedProcs(last_col \ 10), last_col Mod 10, "")
                     last_col = cur_med * 10 + col
                  End If
                  If col = 1 Then
                     DisplayInfo.Text = "Select the reason for missing this administration or enter the time for it. " &
                           "(" & cur_med.ToString & "/" & col.ToString & ")"
                  ElseIf col = 2 Then
                     DisplayInfo.Text = "Select the initials of the person who did the administration. " &
                           "(" & cur_med.ToString & "/" & col.ToString & ")"
                  ElseIf col = 3 Then
                     With med_itm
                        ShowStudPict(.Student_Key, 5)
                     End With
                  Else
                     ' Any other column sends the cursor back to column 1 of the same row, and no
                     ' edit is started.
                     DisplayInfo.Text = "Select the reason for missing this administration or enter the time for it. " &
                           "(" & cur_med.ToString & "/" & col.ToString & ")"
                     dg_SetCellFocus(dg_MedProcs, disp_MedProcs.IndexOf(med_itm), 1)
                     Exit Sub
                  End If
            End Select
            .BeginEdit()
         End With
      Catch ex As Exception
         Put2LogFile("DaysMedsProcs.datagrid_CurrentCellChanged: Error - " & ex.Message)
      Finally
         inProc = False
      End Try
   End Sub

   Private Sub dg_MedProcs_CellEditEnding(sender As Object, e As DataGridCellEditEndingEventArgs) Handles dg_MedProcs.CellEditEnding
      '** Update the various fields as they are corrected
      Static inProc As Boolean
      Dim col As Integer
      Dim med_itm As dispMedProc
      Dim saved_ProgCtrl As Boolean = prog_ctrl
      If inProc Then Exit Sub
      If StartupShutdown Then Exit Sub
      Try
         inProc = True
         med_itm = New dispMedProc
         If dg_MedProcs_LocationGet(e, med_itm, col) Then
            Dim errMsg As String = ""
            If dg_MedProcs_Validate(med_itm, col, errMsg) Then
               '** Determine if the particular field is a lookup, and launch the multi-column
               '   form if so.
               Dim showNext As Boolean = True
               Dim frmVisitDtl As New VisitDtl()
               If cbo_Input_Update(med_itm, showNext, frmVisitDtl) Then
                  ' Fill_Form rebuilds the display list, so a copy of the item is kept to find its
                  ' row again.
                  Dim tmp_MedItm As dispMedProc = med_itm.Copy
                  Fill_Form(cur_Date, med_itm.Student_Key)
                  ' prog_ctrl True makes Validate and cbo_Input_Update ignore the edit events
                  ' raised by the cursor move. The Finally restores the saved value.
                  prog_ctrl = True
                  If showNext Then
                     dg_MedProcs_LocationSet(tmp_MedItm, 2)  ' show the Admin_By field
                  Else
                     dg_MedProcs_LocationSet(tmp_MedItm, 1)  '-show the NotAdm_Why field
                  End If
               End If
               ' When no visit window was handed back, the unused instance created here is closed.
               If frmVisitDtl.Visibility = System.Windows.Visibility.Visible Then
                  frmVisitDtl.Focus()
               Else
                  frmVisitDtl.Close()
                  frmVisitDtl = Nothing
               End If
               '** Display the error message if there was one and the entry was not OK.
            ElseIf errMsg.Length > 0 Then
               ShowMsg(errMsg, "Invalid Time Entry")
               ' Cancel keeps the cell in edit mode so the time can be corrected.
               e.Cancel = True
               dg_MedProcs_LocationSet(med_itm, 1)  '-set the NotAdm_Why as the cell to reenter.
            End If
         End If

      Catch ex As Exception
         Put2LogFile("DaysMedsProcs.dg_MedProcs_CellEditEnding: Error - " & ex.Message)
      Finally
         inProc = False
         prog_ctrl = saved_ProgCtrl
      End Try
   End Sub

   ''' <summary>
   ''' Reads the grid's current cell. Returns False, with a blank item and col 1, when there is no
   ''' valid cell, the column is neither a combo nor a text column, or a cast fails.
   ''' </summary>
   Private Function dg_MedProcs_LocationGet(sender As Object, ByRef dMP As dispMedProc, ByRef col As Integer) As Boolean
      '** Parses the current cell of the DataGrid, setting these values to the DataGrid cell's
      '   values.
      Dim ret_val As Boolean = False
      dMP = New dispMedProc
      col = 1         '- set it to the first actual column in case on error
      Try
         If sender IsNot Nothing Then
            Dim dg As DataGrid = DirectCast(sender, DataGrid)
            If dg.CurrentCell.IsValid Then
               With dg.CurrentCell
                  If .Column.GetType.ToString.EndsWith("DataGridComboBoxColumn") Then
                     col = .Column.DisplayIndex
                     dMP = DirectCast(.Item, dispMedProc)
                     ret_val = True
                  ElseIf .Column.GetType.ToString.EndsWith("DataGridTextColumn") Then
                     col = .Column.DisplayIndex
                     dMP = DirectCast(.Item, dispMedProc)
                     ret_val = True
                  End If
               End With
            End If
         End If
      Catch ex As Exception
         Put2LogFile("DaysMedsProcs.dg_MedProcs_LocationGet: Error - " & ex.Message)
      End Try
      Return ret_val
   End Function

   ''' <summary>
   ''' Overload picked for CellEditEnding arguments. It reads the row and column of the cell being
   ''' committed, not the current cell.
   ''' </summary>
   Private Function dg_MedProcs_LocationGet(sender As DataGridCellEditEndingEventArgs, ByRef dMP As dispMedProc, ByRef col As Integer) As Boolean
      '** Parses the current cell of the DataGrid, setting these values to the DataGrid cell's
      '   values.
      Dim ret_val As Boolean = False
      dMP = New dispMedProc()
      col = 1               '- actual columns start at 1
      Try
         If sender IsNot Nothing Then
            dMP = DirectCast(sender.Row.Item, dispMedProc)
            col = sender.Column.DisplayIndex
            ret_val = True
         End If
      Catch ex As Exception
         Put2LogFile("DaysMedsProcs.dg_MedProcs_LocationGet: Error - " & ex.Message)
      End Try
      Return ret_val
   End Function

   ''' <summary>
   ''' Moves the grid cursor to row dMP, column col, wrapping at row ends. col above 2, or col 2 on
   ''' a row with no time, goes to column 1 of the next row. col 0 or -1 goes to column 1 of the
   ''' previous row. Past the first or last row, focus leaves the grid. col below -1 returns False
   ''' with no move. dMP is ByRef and comes back as the row actually used.
   ''' </summary>
   Private Function dg_MedProcs_LocationSet(ByRef dMP As dispMedProc, col As Integer) As Boolean
      '** Positions the particular cell, with optional moves with negative numbers of rows and columns
      Dim ret_val As Boolean = True
      Try
         If col < -1 Then                   '- an entire row error
            Return False
         ElseIf col > 2 OrElse (col = 2 AndAlso dMP.AdminTime.Trim.Length = 0) Then
            ' Rows are found by Student_Key, Rec_Key, Rec_No and AdminTime. After a refresh, the
            ' copy passed in must carry the AdminTime the rebuilt row shows.
            Dim Start_Index As Integer = disp_MedProcs.FindIndex(dMP.Student_Key, dMP.Rec_Key, dMP.Rec_No, dMP.AdminTime)
            If Start_Index > -1 Then
               If Start_Index + 1 >= disp_MedProcs.Count Then
                  '** Move to the next control from the datagrid. (actually, for ComboBox disabled
                  '   it goes to the prior control (rtf editor)
                  dg_MedProcs.MoveFocus(New System.Windows.Input.TraversalRequest(System.Windows.Input.FocusNavigationDirection.Next))
                  Return True
               Else
                  '-reset to the front, but on the next record
                  dMP = disp_MedProcs(Start_Index + 1)
                  col = 1
               End If
            Else
               '-assume everything was deleted, so move to the next control
               dg_MedProcs.MoveFocus(New System.Windows.Input.TraversalRequest(System.Windows.Input.FocusNavigationDirection.Next))
               Return True
            End If
         ElseIf col < 1 Then
            Dim Start_Index As Integer = disp_MedProcs.FindIndex(dMP.Student_Key, dMP.Rec_Key, dMP.Rec_No, dMP.AdminTime)
            If Start_Index > 0 Then
               '-reset the entire row to the prior one
               dMP = disp_MedProcs(Start_Index - 1)
               col = 1
            Else
               '-assume everything was deleted, so move to the next control
               dg_MedProcs.MoveFocus(New System.Windows.Input.TraversalRequest(System.Windows.Input.FocusNavigationDirection.Next))
               Return True
            End If
         End If
         dg_SetCellFocus(dg_MedProcs, disp_MedProcs.FindIndex(dMP.Student_Key, dMP.Rec_Key, dMP.Rec_No, dMP.AdminTime), col)
      Catch ex As Exception
         Put2LogFile("DaysMedsProcs.dg_MedProcs_LocationSet: Error - " & ex.Message)
         ret_val = False
      End Try
      dg_MedProcs_LocationSet = ret_val
   End Function

   Private Sub dg_MedProcs_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles dg_MedProcs.MouseDoubleClick
      '** Display the visit record for this row
      Try
         If StartupShutdown Then Exit Sub

         Dim col As Integer, dMP As New dispMedProc
         Dim dg As DataGrid = TryCast(sender, DataGrid)
         If dg Is Nothing Then Exit Sub

         ' Double-clicks that do not land on an element are ignored.
         If GetElementFromPoint(dg, e.GetPosition(dg)) Is Nothing Then
            '-nothing done, so don't select anything
         Else
            If dg_MedProcs_LocationGet(sender, dMP, col) Then
               If isVisitRecOpen(dMP) Then
                  '-message already shown to user.
               Else
                  If col = 1 Then      '* Display the current time
                     ' Double-clicking the time cell fills in the current time as hours * 100 +
                     ' minutes (9:07 gives 907). CommitEdit then sends it through CellEditEnding.
                     Dim givenTime As String = FmtTime(Date.Now.Hour * 100 + Date.Now.Minute)
                     With dg_GetCell(dg_MedProcs, disp_MedProcs.IndexOf(dMP), 1)
                        If .Content Is Nothing Then
                           '-do nothing
                        Else
                           CType(.Content, ComboBox).Text = givenTime
                        End If
                     End With
                  Else
                     Exit Sub
                  End If
                  dg_MedProcs.CommitEdit()
                  e.Handled = True
               End If
            End If
         End If
      Catch ex As Exception
         Put2LogFile("DaysMedsProcs.dg_MedProcs_MouseDoubleClick: Error - " & ex.Message)
      End Try
   End Sub

   ''' <summary>
   ''' Takes over Up/Down, Tab/Enter and Delete in the grid, so each move first applies the cell
   ''' being left. Other keys are only blocked while the row's visit window is open.
   ''' </summary>
   Private Sub dg_MedProcs_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles dg_MedProcs.PreviewKeyDown
      Dim col As Integer, dMP As New dispMedProc
      Dim Start_Index As Integer
      Dim saved_ProgCtrl As Boolean = prog_ctrl
      If Me.StartupShutdown Then Exit Sub
      If dg_MedProcs_LocationGet(sender, dMP, col) = False Then Exit Sub
      Try
         ' Up/Down commit the edit and keep the same column on the neighbouring row. At either end
         ' they beep and do nothing.
         If e.Key = Key.Up OrElse e.Key = Key.Down Then
            Start_Index = disp_MedProcs.IndexOf(dMP)
            If Start_Index >= 0 Then
               Select Case e.Key
                  Case Key.Up
                     If Start_Index = 0 Then           '- at the top, so do nothing else
                        SoundBeep()
                        Exit Sub
                     Else
                        '-go to the previous row
                        Start_Index -= 1
                        dMP = disp_MedProcs(Start_Index)
                     End If
                  Case Key.Down
                     If Start_Index + 1 >= disp_MedProcs.Count Then
                        SoundBeep()
                        Exit Sub
                     Else
                        '-go to the next row
                        Start_Index += 1
                        dMP = disp_MedProcs(Start_Index)
                     End If
                  Case Else
                     SoundBeep()
                     Exit Sub
               End Select
               e.Handled = True
               dg_MedProcs.CommitEdit()
               dg_MedProcs_LocationSet(dMP, col)
            End If

         ElseIf e.Key = Key.Tab OrElse e.Key = Key.Enter Then  '* tab or enter is pressed
            Dim Src_IDX As Integer = dMP.FindSourceIndex(Sched_Meds)
            If Src_IDX > -1 Then
               Dim cur_rec As clsSchedMed = Sched_Meds(Src_IDX)
               ' Text unchanged from the row's value sets col 2. The validation below then finds
               ' no change, and the step that follows moves the cursor on to the next row.
               If col = 1 Then
                  '** Determine whether entry was from the keyboard, or from the comboBox.
                  '   If from the keyboard, leave the cursor in the current column
                  Dim tmpDg As TextBox = TryCast(e.OriginalSource, TextBox)
                  ' A TextBox source is the cell's editing text. Otherwise the display value is
                  ' compared with the stored row.
                  If tmpDg IsNot Nothing Then          '- must be from the DataGrid control
                     If tmpDg.Text.Trim = dMP.AdminTime Then
                        col = 2
                     End If
                  Else     '-the normal TextBox control, so ignore
                     If cur_rec.Admin_Time > 0 AndAlso cur_rec.Admin_Time <= 2400 Then
                        If dMP.AdminTime = FmtTime(cur_rec.Admin_Time) Then
                           col = 2
                        End If
                     ElseIf dMP.AdminTime = cur_rec.ReasonMissed Then   '- not given
                        col = 2
                     End If
                  End If
               ElseIf col = 2 Then
                  Dim tmpDg As TextBox = TryCast(e.OriginalSource, TextBox)
                  If tmpDg IsNot Nothing Then
                     If tmpDg.Text.Trim = dMP.AdminBy Then
                        col = 2
                     ElseIf dMP.AdminTime.Trim.Length = 0 Then
                        '** Since the time was not recorded, do NOT allow recording of the
                        '   administrator until the time is entered.
                        dMP.AdminBy = tmpDg.Text.Trim
                        cur_rec.Admitted_By = dMP.AdminBy
                        ' With no time yet, the typed initials are kept on the row. col 0 makes
                        ' the validation below skip, so the +1 that follows lands on the time
                        ' column of the same row.
                        col = 0
                     End If
                  Else
                     If dMP.AdminBy = cur_rec.Admitted_By Then
                        If dMP.AdminTime.Trim.Length = 0 Then
                           col = 1
                        Else
                           col = 2
                        End If
                     End If
                  End If
               End If
            End If
            ' While the visit window is open, the display item is reset to the stored values and
            ' the key is left to the grid.
            If isVisitRecOpen(dMP) Then
               If Src_IDX > -1 Then
                  Dim cur_rec As clsSchedMed = Sched_Meds(Src_IDX)
                  '** Display the original values.
                  If col = 1 Then
                     If cur_rec.Admin_Time > 0 AndAlso cur_rec.Admin_Time <= 2400 Then
                        dMP.AdminTime = FmtTime(cur_rec.Admin_Time)
                     Else
                        dMP.AdminTime = cur_rec.ReasonMissed
                     End If
                  ElseIf col = 2 Then
                     dMP.AdminBy = cur_rec.Admitted_By
                  End If
               End If
               Exit Sub
            End If
            ' Handled before validating, so the grid's own Tab/Enter move never runs and this code
            ' places the cursor.
            e.Handled = True

            Dim errMsg As String = ""
            If dg_MedProcs_Validate(dMP, col, errMsg) Then
               '** Determine if the particular field is a lookup, and launch the multi-column
               '   form if so.
               Dim showNext As Boolean = True
               Dim frmVisitDtl As New VisitDtl()
               Dim frmUpdated As Boolean = cbo_Input_Update(dMP, showNext, frmVisitDtl)
               If frmVisitDtl.Visibility = System.Windows.Visibility.Visible Then
                  frmVisitDtl.Focus()
               Else
                  frmVisitDtl.Close()
                  frmVisitDtl = Nothing
                  ' Without a refresh the row still shows the new time, so the cursor returns to
                  ' its column 1.
                  dg_MedProcs_LocationSet(dMP, 1)     '- the first col (AdminTime) has changed, but the screen was not refreshed
               End If
               If frmUpdated Then
                  prog_ctrl = True
                  Dim tmp_MedItm As dispMedProc = dMP.Copy
                  Fill_Form(cur_Date, dMP.Student_Key)
                  If showNext Then
                     ' After a save, Shift gives col 0, which LocationSet turns into column 1 of
                     ' the previous row. Otherwise col 3 moves to column 1 of the next row.
                     If e.KeyboardDevice.Modifiers = System.Windows.Input.ModifierKeys.Shift Then
                        col = 0     '- wrong time entered, so do not show the Administrator field
                     Else
                        col = 3         '* Show the NotAdm_Why field unless recording an error
                     End If
                     dg_MedProcs_LocationSet(tmp_MedItm, col)      '* tab to the administrator's location for data entry
                  Else
                     dg_MedProcs_LocationSet(tmp_MedItm, 1)        '* Show the record without moving to the next control
                  End If
               End If
            Else
               '-test if this cycle should just be reprocessed
               If errMsg.Length > 0 Then
                  ShowMsg(errMsg,
                     "Invalid time entry")
                  Exit Sub
               Else
                  '-Allow "re-looping" any records with no entries in this row
                  If e.KeyboardDevice.Modifiers = System.Windows.Input.ModifierKeys.Shift Then
                     ' No change and no error: Shift steps back one column, otherwise forward one,
                     ' wrapping rows through LocationSet.
                     col -= 1
                  Else
                     col += 1
                  End If
                  prog_ctrl = True     '-force getting the next row values
                  dg_MedProcs_LocationSet(dMP, col)
               End If
            End If

         ElseIf e.Key = Key.Delete Then
            If isVisitRecOpen(dMP) Then Exit Sub
            If col = 1 OrElse col = 2 Then   '* allow wiping out of old or bad data
               ' Delete acts only when it leaves the cell empty. The blank value then runs through
               ' cbo_Input_Update as an erase.
               Dim tmp As String = Get_Text_AfterDelete(e)
               If tmp.Trim.Length = 0 Then
                  Dim showNext As Boolean = True
                  Dim frmVisitDtl As New VisitDtl()
                  If col = 1 Then
                     dMP.AdminTime = tmp
                  ElseIf col = 2 Then
                     dMP.AdminBy = tmp
                  End If
                  Dim frmUpdated As Boolean = cbo_Input_Update(dMP, showNext, frmVisitDtl)
                  If frmUpdated Then
                     prog_ctrl = True
                     Dim tmp_MedItm As dispMedProc = dMP.Copy
                     Fill_Form(cur_Date, dMP.Student_Key)
                     '* Show the NotAdm_Why field
                     dg_MedProcs_LocationSet(tmp_MedItm, 3)
                  End If
                  If frmVisitDtl.Visibility = System.Windows.Visibility.Visible Then
                     frmVisitDtl.Focus()
                  Else
                     frmVisitDtl.Close()
                     frmVisitDtl = Nothing
                  End If
               End If
            End If
         Else        ' * Nothing can be entered if the record pertains to a procedure, 
            ' therefore there is no time or administered by field to be changed.
            If isVisitRecOpen(dMP) Then
               e.Handled = True
            End If
         End If
      Catch ex As Exception
         Put2LogFile("DaysMedsProcs.dg_MedProcs_PreviewKeyDown: Error - " & ex.Message)
      Finally
         prog_ctrl = saved_ProgCtrl
      End Try
   End Sub

   Private Sub dg_MedProcs_PreviewTextInput(sender As Object, e As TextCompositionEventArgs) Handles dg_MedProcs.PreviewTextInput
      '** Verify whether the key press is valid before allowing to tunnel through.
      Dim col As Integer, curPos As Integer, dMP As New dispMedProc
      If StartupShutdown Then Exit Sub
      If dg_MedProcs_LocationGet(sender, dMP, col) = False Then Exit Sub

      If isVisitRecOpen(dMP) Then Exit Sub
      If col = 1 Then   '- admin time
         Dim tmp_rec As String = ""
         Dim errMsg As String = ""
         curPos = Chk_KeyPress(e, "Time", tmp_rec)
         ' Only a return of 1 from Chk_KeyPress goes on to the update; other values leave the key
         ' as it is.
         If curPos = -1 OrElse curPos <> 1 Then      '-invalid key for time field
            '-exit
         Else
            Dim bDisplayOK As Boolean
            ' A ":" after more than four characters (for example "10:10:") is committed without
            ' validation. It is added to the drop-down first if missing.
            If e.Text = ":" AndAlso tmp_rec.Length > 4 Then
               '** This allows the "10:10:" entry to have AM/PM added.
               If disp_SL_Reasons.Get_Index(tmp_rec) = -1 Then
                  disp_SL_Reasons.Add(New dispSimpleItem(tmp_rec))
               End If
               dMP.AdminTime = tmp_rec
               dg_MedProcs.CommitEdit()
               bDisplayOK = True
            Else
               '** Make sure the time entry is formatted correctly. If it is OK, then
               '   display it.
               dMP.AdminTime = tmp_rec
               bDisplayOK = dg_MedProcs_Validate(dMP, 1, errMsg)
            End If
            If bDisplayOK Then
               col += 1    '* Advance the column number automatically, re-enable the update
               e.Handled = True
               Dim showNext As Boolean = True
               Dim frmVisitDtl As New VisitDtl()
               Dim frmUpdated As Boolean = cbo_Input_Update(dMP, showNext, frmVisitDtl)
               If frmUpdated Then
                  Dim tmp_MedItm As dispMedProc = dMP.Copy
                  Fill_Form(cur_Date, dMP.Student_Key)
                  If showNext Then
                     ' col 3 is past the last editable column, so the cursor moves to column 1 of
                     ' the next row.
                     dg_MedProcs_LocationSet(tmp_MedItm, 3)     '* tab to the administrator's location for data entry
                  Else
                     dg_MedProcs_LocationSet(tmp_MedItm, 1)
                  End If
               End If
               If frmVisitDtl.Visibility = System.Windows.Visibility.Visible Then
                  frmVisitDtl.Focus()
               Else
                  frmVisitDtl.Close()
                  frmVisitDtl = Nothing
               End If
            End If
         End If
      ElseIf col = 2 Then     '- admin by
         ' Initials keys pass through, and the KeyDown handler processes them on Tab/Enter.
         e.Handled = False     '- use logic on the KeyDown
      Else
         SoundBeep()
         e.Handled = True        '* Only good data can be entered in for columns 1 and 2
      End If
   End Sub

   Private Sub dg_MedProcs_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles dg_MedProcs.SizeChanged
      '** Resets columns widths, forcing a horizontal scroll when needed.
      grd_Resize(sender, e)
   End Sub

   Private Sub dg_MedProcs_Sorting(sender As Object, e As DataGridSortingEventArgs) Handles dg_MedProcs.Sorting
      '** Sort the actual entries rather than allowing the column to sort clicking on the individual columns.
      SortEntries(e.Column.DisplayIndex + 1)    '- displayindex starts at 0, and need to compensate for unavailable HasPic and ReasonMissed fields
      ' Handled, so the grid's own column sort never runs; the list is reordered in Sched_Meds
      ' instead.
      e.Handled = True
   End Sub

   ''' <summary>
   ''' Applies the text of one cell to its row. Returns True when the value was accepted or there is
   ''' no cell to read. Returns False when it is unchanged, blocked or invalid. Messages are shown
   ''' here; errMsg is left as passed in.
   ''' </summary>
   Public Function dg_MedProcs_Validate(ByRef itm As dispMedProc, ByRef col As Integer, ByRef errMsg As String) As Boolean
      '** Validates the cell content when it looses focus (for actions on the other fields).
      Static Inproc As Boolean
      Dim tmp As String
      If Inproc Then Return False
      If StartupShutdown Then Return False
      ' prog_ctrl True means code is moving the cursor, so no value is applied.
      If prog_ctrl Then Return False
      If col = 0 Then Return False     '- ignore this one

      Try
         Inproc = True
         With dg_MedProcs
            Dim cell As DataGridCell = dg_GetCell(dg_MedProcs, disp_MedProcs.IndexOf(itm), col)
            Dim cmb As ComboBox
            ' Editing cells hold a ComboBox, display cells a TextBlock or ContentPresenter. Any
            ' other content returns False.
            If cell Is Nothing OrElse cell.Content Is Nothing Then
               Return True
            Else
               cmb = TryCast(cell.Content, ComboBox)
            End If
            Dim TB As TextBlock
            If cmb Is Nothing Then
               TB = TryCast(cell.Content, TextBlock)
               If TB Is Nothing Then
                  Dim CP As ContentPresenter = TryCast(cell.Content, ContentPresenter)
                  If CP Is Nothing Then
                     Return False
                  Else
                     tmp = CP.Content.ToString.Trim
                  End If
               Else
                  tmp = TB.Text.Trim
               End If
            ElseIf cmb.SelectedIndex = -1 Then
               ' A combo with nothing selected uses its typed text. Empty typed text falls back to
               ' the row's current value, which then reads as unchanged.
               tmp = cmb.Text.Trim
               If tmp.Length = 0 Then
                  If col = 1 Then
                     tmp = itm.AdminTime
                  ElseIf col = 2 Then
                     tmp = itm.AdminBy
                  End If
               End If
            Else
               tmp = CType(cmb.SelectedItem, dispSimpleItem).Text.Trim
            End If

            Dim Src_IDX As Integer
            If col = 1 Then      '* Admin_Time field
               If itm.AdminTime = tmp Then
                  Return False
               End If
               ' The key "<Student_Key>|0" uses the isVisitRecOpen format with visit number 0. It
               ' finds an open visit window for this student with no visit number, and no time can
               ' be entered while it is open.
               Dim SRIDX As Integer = disp_VisitRecs.GetIndex(String.Concat(itm.Student_Key.ToString, "|0"))
               '** Determine if any record is already open, and notify the user not to work on 2
               '   records at the same time.
               If SRIDX > -1 Then
                  tmp = "There is already a clinic visit record open for" & CRLF & CRLF & itm.StudentName & CRLF & CRLF
                  tmp = tmp & "Please complete this record before opening another one."
                  ShowMsg(tmp, "Existing Record Open")
                  disp_VisitRecs.ShowItem(SRIDX)
                  Return False
               End If

               Try
                  ' Accepted time text: blank clears. Text with no leading digits that does not
                  ' start with ":" passes as a reason. Anything else must pass Date_Chk. On
                  ' failure the cell goes back to the stored time, or to blank when the stored
                  ' time is outside 1..2400.
                  If tmp.Length = 0 Then        '-allow for clearing out the value
                     itm.AdminTime = ""
                  ElseIf Share_Rpts.GetLeadingNos(tmp, False).Length = 0 AndAlso Not tmp.StartsWith(":") Then
                     itm.AdminTime = tmp
                  ElseIf Date_Chk(tmp, 2) Then
                     itm.AdminTime = tmp
                  Else
                     dg_MedProcs_LocationSet(itm, 1)     '* set the current editcell to Lookup for validation
                     tmp = "That is not a valid time." & CRLF
                     tmp = tmp & "Please enter a valid admin time (like 9:30)."
                     ShowMsg(tmp, "Invalid Time Entered")
                     '** Revert the control in the grid  (Get the source info from here)
                     Dim cur_rec As New clsSchedMed(NA_Users)
                     Src_IDX = itm.FindSourceIndex(Sched_Meds)
                     If Src_IDX = -1 Then
                        '** Nothing (else) has to be done.
                        Return tmp.Length = 0
                     Else
                        cur_rec = Sched_Meds(Src_IDX)
                        If cur_rec.Admin_Time < 1 OrElse cur_rec.Admin_Time > 2400 Then
                           tmp = ""
                        Else
                           tmp = FmtTime(cur_rec.Admin_Time)
                        End If
                     End If
                     itm.AdminTime = tmp
                     Return False
                  End If         '* tmp.len = 0 OrElse (Share_Rpts.GetLeadingNos(tmp, False).Length = 0 AndAlso Not tmp.StartsWith(":"))
                  dg_MedProcs.CommitEdit()
               Catch ex As Exception
                  rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Abort, 235356,
                                               "Error processing administration time.", ex,
                                                "No remedy is available.", "DaysMedsProcs:dg_MedProcs_Validate")
                  If rethrow = True Then Throw
               End Try
            ElseIf col = 2 Then      '* Admin_By field
               If itm.AdminBy = tmp Then
                  Return False
               ElseIf isVisitRecOpen(itm) Then
                  Return False
               Else
                  Src_IDX = itm.FindSourceIndex(Sched_Meds)
                  If Src_IDX > -1 Then
                     itm.AdminBy = tmp
                     Dim cur_rec As clsSchedMed = Sched_Meds(Src_IDX)
                     ' Initials can change only on a row that already has a visit, and a prior-day
                     ' row also needs CanChange.
                     If cur_rec.Visit_No > 0 Then
                        If Not cur_rec.CanChange Then
                           SoundBeep()
                           tmp = "You may not change the Medication/Procedure " & CRLF
                           tmp = tmp & "administrator from a previous day."
                           ShowMsg(tmp, "Invalid Operation")
                           itm.AdminBy = cur_rec.Admitted_By
                           '** allow the updating of the main visit log and log it.
                        Else
                           ' Only the first word is stored: "AB recorded each day" becomes "AB".
                           Dim nxtSpc As Integer = tmp.IndexOf(" "c)      '* this is to strip out any trailing "...recorded each day"
                           If nxtSpc > 0 Then tmp = tmp.Substring(0, nxtSpc)
                           cur_rec.Admitted_By = tmp
                           ' Only the Revision_No 0 row of the visit is updated, and the change is
                           ' logged in TblsUpdated.
                           Dim SQL_cmd As String = "Update Visit_Log Set " _
                                 & "Admitted_By = " & Prep_Fld(tmp, 3)
                           SQL_cmd = SQL_cmd & " Where Student_Key = " & cur_rec.Student_Key.ToString _
                                 & " And Visit_No = " & cur_rec.Visit_No.ToString _
                                 & " And Revision_No = 0"
                           Try
                              DB_Access.Run_SQL_Cmd(NA_Globals.DBType, SQL_cmd)
                              TblsUpdated.DB_AddRec(TblsUpdated.Cre8Rec(cur_rec.Student_Key, "Visit_Log", "Update Admitted_By in Day's Meds/Procs"))
                              dg_MedProcs_LocationSet(itm, 3)     '* show in the notes to reflect DB update column
                           Catch ex As Exception
                              rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Abort, 235356,
                                                           "Error processing Administered by.", ex,
                                                           "No remedy is available.", "DaysMedsProcs:dg_MedProcs_Validate")
                              If rethrow = True Then Throw
                           End Try
                        End If  '* cur_rec.CanChange
                     Else  '* cur_rec.Visit_No > 0
                        ' With no visit yet, the initials stay on the source row, and
                        ' Update_Visit_Rec writes them once a time is entered.
                        SoundBeep()
                        tmp = "In order to record this Medication/Procedure," &
                                    CRLF
                        tmp = tmp & "you should enter the time that it was administered."
                        ShowMsg(tmp, "Record Not Yet Recorded")
                        '** Should the actual value be used here, or the one in the screen?
                        '   I'll go with the source record for now.
                        cur_rec.Admitted_By = itm.AdminBy
                        dg_MedProcs_LocationSet(itm, 1)     '* set the current editcell to Comment for verification
                        Return False
                     End If   '* cur_rec.Visit_No > 0 ... else ...
                  End If   '* Src_idx > -1
               End If   '* itm.AdminBy = tmp
            End If   '* col = 1
         End With
         Return True
      Catch
         Return False
      Finally
         Inproc = False
      End Try
   End Function

   Private Sub Check_KeyPress_Date(sender As Object, e As TextCompositionEventArgs) Handles txt_Date.PreviewTextInput
      '** Does date validation
      Call FldValidation.KeypressValidate_Date(sender, e)
   End Sub

   Private Sub txt_Date_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles txt_Date.MouseDoubleClick
      '** Default the value to today's date
      Dim DefVal As String
      If txt_Date.IsReadOnly Then Exit Sub
      DefVal = Date.Today.ToString("M/dd/yy")
      txt_Date.Text = DefVal
      If cur_Date = DefVal Then Exit Sub
      dg_MedProcs.IsReadOnly = False
      cur_Date = Date.Today
      isToday = cur_Date = Date.Today
      haveAllRecs = False
      Fill_Form(Date.Today)
   End Sub

   Private Sub txt_Date_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles txt_Date.GotFocus
      FldValidation.GotFocusTasks(txt_Date)
      DisplayInfo.Text = "Enter the date to review, or today's date for data entry."
   End Sub

   Private Sub txt_MouseUp(sender As Object, e As DependencyPropertyChangedEventArgs) Handles txt_Date.IsMouseCaptureWithinChanged
      Dim txt_Ctl As TextBox = sender
      MouseClickInTextbox(txt_Ctl)
   End Sub

   Private Sub txt_Date_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_Date.PreviewLostKeyboardFocus
      '** Ensure that if the date is changed, that the proper data is reloaded for the form
      Static inProc As Boolean
      If inProc = True Then Exit Sub
      Try
         inProc = True
         If txt_Date.IsReadOnly Then Exit Sub     '- invalidates this check

         Dim tmp_date As String = txt_Date.Text.Trim
         Dim new_Date As Date
         If Date_Chk(tmp_date, 3, "M/dd/yyyy") Then
            ' Blank or 1/01/1900 means today.
            If tmp_date.Length = 0 OrElse tmp_date = "1/01/1900" Then
               new_Date = Date.Today
            Else
               new_Date = CDate(tmp_date)
            End If
            txt_Date.Text = new_Date.ToString("M/dd/yy")
            If cur_Date = new_Date Then  '* No change
               Exit Sub
            End If
            ' Read-only is lifted first, so moving from a future date back to today or earlier
            ' allows entry again.
            If dg_MedProcs.IsReadOnly = True Then
               dg_MedProcs.IsReadOnly = False
            End If
            If new_Date > #1/3/1900# Then
               ' A future date is loaded for viewing and printing only.
               If new_Date > Date.Today Then
                  SoundBeep()
                  ShowMsg("You may not enter data for a future date." & CRLF _
                        & "The data will be available to view and print only.",
                           "Future Date Entered")
                  txt_Date.Text = new_Date.ToString("M/dd/yy")
                  dg_MedProcs.IsReadOnly = True
               End If
            Else     '* An unset early date, so use today
               new_Date = Date.Today
               txt_Date.Text = new_Date.ToString("M/dd/yy")
            End If
         Else
            SoundBeep()
            tmp_date = "Please enter a valid Medications / Procedures date."
            ShowMsg(tmp_date, "Invalid Date Entered")
            txt_Date.Text = cur_Date.ToString("M/dd/yy")
            txt_Date.Focus()
            ' Handling PreviewLostKeyboardFocus keeps focus in the date box until a valid date is
            ' entered.
            e.Handled = True
            Exit Sub
         End If
         cur_Date = new_Date
         isToday = cur_Date = Date.Today
         ' haveAllRecs is cleared so the new date gets a full load.
         haveAllRecs = False
         Fill_Form(cur_Date)

      Catch ex As Exception
         rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Abort, 235328,
                                        "Error validating medication date/reason.", ex,
                                        "No remedy is available.", "SchedMeds.txt_Date_Validating")
         If rethrow = True Then Throw
      Finally
         inProc = False
      End Try
   End Sub

   Private Sub cbo_PreviewTextInput(sender As Object, e As TextCompositionEventArgs) Handles cbo_Admin.PreviewTextInput
      Call chk_cbo_Input(sender, e)
   End Sub

   Private Sub cbo_Admin_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles cbo_Admin.GotFocus
      DisplayInfo.Text = "Select who will administer the meds or procedures to be recorded."
   End Sub

   Private Sub cbo_Admin_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cbo_Admin.SelectionChanged
      '** Don't change the displayed data. It only affects the initials used for new entries.
      e.Handled = True
   End Sub

   Private Sub chk_WithPRN_Changed(isChkd As Boolean)
      '** Display all med records.
      If prog_ctrl Then Exit Sub
      If StartupShutdown Then Exit Sub
      My.Settings.ShowPRNs = isChkd
      '-no need to save since it is done by the external general update function
      Fill_Form(cur_Date)

   End Sub

   Private Sub chk_WithPRN_Checked(sender As Object, e As RoutedEventArgs) Handles chk_WithPRN.Checked
      chk_WithPRN_Changed(True)
   End Sub

   Private Sub chk_WithPRN_GotFocus(sender As Object, e As EventArgs) Handles chk_WithPRN.GotFocus
      Me.DisplayInfo.Text = "When this box is checked, all PRN medications are shown in the list displayed."
   End Sub

   Private Sub chk_WithPRN_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_WithPRN.Unchecked
      chk_WithPRN_Changed(False)
   End Sub

   ''' <summary>
   ''' Applies an edited time or reason to the scheduled row behind itm. It checks med counts, asks
   ''' before removals, writes or deletes the visit, updates the display item and may open a visit
   ''' window. Returns True when the caller should reload the student's rows. tabOn comes back False
   ''' when the cursor should stay on the time column. frmVisitDtl may be replaced with a visit
   ''' window brought forward here; callers check its Visibility to decide whether to focus it or
   ''' close it.
   ''' </summary>
   Private Function cbo_Input_Update(ByRef itm As dispMedProc, ByRef tabOn As Boolean,
         ByRef frmVisitDtl As VisitDtl) As Boolean
      Static inProc As Boolean
      Dim ret_val As Boolean = True
      Dim tmp As String
      Dim newVal As String
      Dim err_Msg As String = ""
      Dim Duration As Integer
      Dim newTime As Decimal
      Dim TmpTime As Integer
      Dim bTimeIsValid As Boolean
      Dim sameTime As Boolean = False
      Dim showSlidingScale As Boolean = False
      ' While any of these guards is set, the call does nothing and returns True.
      If StartupShutdown Then Return True
      If in_proc Then Return True
      If prog_ctrl Then Return True
      If inProc Then Return True

      Try
         inProc = True
         tabOn = True
         If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:cbo_Input_Update-Entering validator")
         ' A read-only initials picker means the user lacks edit rights, so no change is applied.
         If cbo_Admin.IsReadOnly Then
            ret_val = False
            ' Every GoTo CheckEarlyExit from inside the Try still runs the Finally, which restores
            ' the cursor and clears inProc.
            GoTo CheckEarlyExit
         End If
         cur_med = itm.FindSourceIndex(Sched_Meds)
         If cur_med >= 0 AndAlso cur_med < Sched_Meds.Count Then
            If uiTrace Then Logit.LogMulti("DaysMedsProcs:cbo_Input_Update-record located")
            Dim tmp_rec As clsSchedMed = Sched_Meds(cur_med)

            If tmp_rec.Med_Key > -1 Then
               '-recalculate the amount remaining on this med
               Dim tmpTake As New MedGenerals()
               ' The remaining count is recalculated from the database and compared with the value
               ' loaded with the grid. Any difference means another change landed since the last
               ' refresh, so the entry is refused and the student's rows are reloaded.
               If tmpTake.Get_Meds(tmp_rec.Student_Key, tmp_rec.Med_Key, tmp_rec.Med_No_Strength,
                                 NA_Globals.DBType) > 0 Then
                  Dim med_lvl As Double = 0
                  Dim tmpAmt = CalcMedsRemainingSub(tmpTake(0), med_lvl)
                  If tmp_rec.Current_Level <> CDec(tmpAmt) Then
                     err_Msg = "That student's remaining meds data has changed since your last data refresh." & CRLF
                     err_Msg = err_Msg & "This Medication administration will not be allowed." & CRLF & CRLF
                     err_Msg = err_Msg & "Please check whether this med has been administered by someone else."
                     ShowMsg(err_Msg, "Number of Remaining Meds Has Changed")
                     itm.AdminTime = ""
                     ret_val = False
                     Fill_Form(cur_Date, tmp_rec.Student_Key)
                     GoTo CheckEarlyExit
                  End If
               End If
            End If   '- tmp_rec.Med_Key > -1
         Else
            '** It's the "New entry" line.
            itm.AdminTime = ""
            ' cur_med outside the list is the blank entry line, and nothing is saved for it.
            ret_val = False
            GoTo CheckEarlyExit
         End If

         Dim old_Time As Integer = Sched_Meds(cur_med).Admin_Time
         newVal = itm.AdminTime.Trim
         ' An emptied cell on a row with no time and no reason is ignored. On a row with either,
         ' it becomes "0", which the branches below treat as an erase.
         If newVal.Length = 0 Then
            If old_Time = 0 AndAlso Sched_Meds(cur_med).ReasonMissed.Length = 0 Then  '- wasn't given and wasn't missed (begin to record)
               '** A stray time was entered, or an update previously occurred when not all of the fields
               '   were filled in correctly. Exit.
               '** Also, if the line is entered to record that it was not given, the AdminTime was removed,
               '   so no changes are necessary to the screen display.
               itm.AdminTime = ""
               ret_val = False
               GoTo CheckEarlyExit
            End If
            '** Allow for changing to "0" being a valid "AdminTime", thereby erasing the NotAdm reason
            newVal = "0"
         End If
         ' Time text forms: "-[Now]" takes the current clock time with a blank reason. Other text
         ' starting with "-" is kept as the reason, with TmpTime 1200, and is not a real time.
         ' Text not starting with a digit is a reason with TmpTime 0. Anything else must pass
         ' ValidateTime. newVal is never empty here, so Substring(0, 1) is safe.
         If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:cbo_Input_Update-checking time")
         '** Manage the time entry.
         If newVal = "-[Now]" Then
            TmpTime = Get_CurTime()
            tmp = ""    '-in case it is blank, being no show or started late
            bTimeIsValid = True
         ElseIf newVal.StartsWith("-") Then
            TmpTime = 1200
            tmp = newVal
            bTimeIsValid = False
         ElseIf "0123456789".Contains(newVal.Substring(0, 1)) = False Then
            TmpTime = 0
            tmp = newVal
            bTimeIsValid = False
         Else  '- valid time format in NoAdmin_NewVal
            bTimeIsValid = True
            ' Times are integers of hours * 100 + minutes, so 2:05 PM is 1405. A real time stores
            ' a fixed bracketed label as its reason, or blank for "0".
            If newVal = "0" Then
               tmp = ""   '- This will reset to blank if it is set back to 0 from a not admin reason.
            ElseIf Sched_Meds(cur_med).Med_Key = -1 Then
               tmp = "[Procedure administration]"
            Else
               tmp = "[Medication administration]"
            End If
            If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:cbo_Input_Update-formatting valid time")

            TmpTime = ValidateTime(newVal, err_Msg)   '-use this to verify the time is OK
            ' ValidateTime reports failure through err_Msg. tabOn False keeps the cursor on the
            ' time cell.
            If err_Msg.Length > 0 Then
               ShowMsg(err_Msg, "Invalid Time Entry")
               itm.AdminTime = ""
               ret_val = False
               tabOn = False
               GoTo CheckEarlyExit
            End If
         End If
         If bTimeIsValid Then    '- only format this if it is a real time
            newVal = FmtTime(TmpTime)
         Else
            newVal = tmp    '- It will be a remark, as newVal is preformatted by this time.
         End If

         '** Determine whether the update should actually occur. If the time has changed, update
         '   the appropriate data
         If bTimeIsValid AndAlso Sched_Meds(cur_med).Admin_Time = TmpTime Then
            '** If the user enters the same time that exists, then there is an update to field values.
            If newVal.Length = 0 AndAlso Sched_Meds(cur_med).ReasonMissed.Length > 0 Then
               ' Re-entering the stored time is a no-op, except when the formatted value is blank
               ' and a reason exists; that clears the reason.
               sameTime = True      '-this allows for erasing the No Admin reason.
            Else
               '** Time did not actually change, so nothing to be done.
               ret_val = False
               GoTo CheckEarlyExit
            End If
         ElseIf Sched_Meds(cur_med).ReasonMissed = newVal AndAlso bTimeIsValid = False Then
            '** Time did not actually change, so nothing to be done.
            ret_val = False
            GoTo CheckEarlyExit
         End If

         '** Determine if there is already a visit record for today.
         If Sched_Meds(cur_med).Visit_No > 0 AndAlso isToday = False Then       '-no valid time entered
            ' On a prior day with a visit already recorded, the change goes through the visit
            ' window instead. The exception is a Visit_Log row already changed today for a visit
            ' dated earlier. datepart(DAYOFYEAR, ...) gives 1 to 366 with no year, so only the day
            ' within the year is compared.
            Dim tmpFlds As String = "Student_Key = " & Sched_Meds(cur_med).Student_Key.ToString _
                  & " And Visit_No = " & CStr(Sched_Meds(cur_med).Visit_No)
            tmpFlds = tmpFlds & " And Revision_No = 0" _
                  & " And datepart(DAYOFYEAR, Last_Changed) = " & Date.Today.DayOfYear.ToString _
                  & " And datepart(DAYOFYEAR, Visit_Date) < datepart(DAYOFYEAR, Last_Changed)"
            If DB_Access.RowsExist(NA_Globals.DBType, "Visit_Log", tmpFlds) = False Then
               Display_VisitRec(Sched_Meds(cur_med), "M")
               Dim dmDx As Integer = My.Application.Windows.Count - 1
               Proc2Front = Nothing
               ' Scans from the newest window backwards, so the most recently opened VisitDtl is
               ' the one brought forward and handed back.
               For dmDx = dmDx To 0 Step -1
                  If -1 < My.Application.Windows(dmDx).GetType.ToString.IndexOf("VisitDtl") Then
                     Proc2Front = My.Application.Windows(dmDx)
                     Form2Front(Proc2Front)
                     frmVisitDtl = My.Application.Windows(dmDx)
                     Exit For
                  End If
               Next
               ret_val = False
               GoTo CheckEarlyExit
            End If
         End If
         ' Real times are added to the drop-down if missing, so the new value appears as a choice.
         If bTimeIsValid = True Then    '- Add the value to the lookup list if it is not there.
            If disp_SL_Reasons.Get_Index(newVal) = -1 Then
               disp_SL_Reasons.Add(New dispSimpleItem(newVal))
            End If
         End If

         itm.AdminTime = newVal        '-save on this form's display
         If itm.AdminTime.Trim.Length > 0 Then
            itm.AdminTimeColor = brush_Window
         End If
         '** Add the user to the list of people that did the admin, or make sure that
         '   they already exist.
         If itm.AdminBy.Trim.Length = 0 Then
            ' Blank initials default to the first word of the cbo_Admin choice, or the signed-in
            ' nurse's initials when nothing is picked there.
            Dim adminInits As String = Get_cbo_SelectedText(cbo_Admin)
            If adminInits.Length = 0 Then
               adminInits = NA_Globals.NursesInitials
            Else
               adminInits = First_Word(adminInits)
            End If
            itm.AdminBy = adminInits
         End If
         '** Update the current nurse (as determined by the current initials).
         Sched_Meds(cur_med).Admitted_By = itm.AdminBy
         Me.Cursor = System.Windows.Input.Cursors.Wait

         ' TmpTime 0 after an earlier time, or while a reason is being erased, is a removal, and
         ' the user must confirm before anything is deleted. Entries starting with "-", and a
         ' reason replacing an existing time, skip the question.
         Dim vis_Created As Boolean = False
         '** Since non-entry is required in this field, 0 is never displayed.
         If TmpTime = 0 Then
            '** Was 0 explicitly entered, or left null?
            If old_Time > 0 OrElse (Sched_Meds(cur_med).ReasonMissed.Length > 0 AndAlso
                  (Sched_Meds(cur_med).ReasonMissed = newVal OrElse newVal.Length = 0)) Then
               '** damn. no chance of data validation, so need to have the user verify.
               '   Exit before going into the sqlCommand generator
               If newVal.StartsWith("-") = False Then
                  If newVal.Length > 0 AndAlso Sched_Meds(cur_med).Admin_Time > 0 Then
                     '** allow clearing out this time
                  Else
                     If old_Time > 0 Then
                        newVal = "Are you sure you want to remove the administration of this medication?"
                     Else
                        newVal = "Are you sure you want to remove the documentation for this medication?"
                     End If
                     If Sched_Meds(cur_med).Med_Key = -1 Then
                        newVal = newVal.Replace("medication", "procedure")
                     End If
                     If MessageBoxResult.Yes = MessageBox.Show(newVal, "Verify Med Removal", MessageBoxButton.YesNo,
                           MessageBoxImage.Question, MessageBoxResult.No) Then
                        ' From here vis_Created True means the removal path ran. It makes the code
                        ' below skip writing a visit.
                        vis_Created = True
                        If Sched_Meds(cur_med).Visit_No > 0 Then
                           '** Remove the data from Visit_Log (which cascades visit deletion to all
                           '   details tables.
                           Dim Vis_DB As New Visit_Logs
                           If uiTrace = True Then Logit.LogMulti("cbo_Input_Update: Deleting visit record.")

                           Try
                              ' If the delete fails, the error handler runs and the function
                              ' returns False before the in-memory row is changed.
                              Vis_DB.DB_Delete(NA_Globals.DBType, Sched_Meds(cur_med).Student_Key, Sched_Meds(cur_med).Visit_No)
                              TblsUpdated.DB_AddRec(TblsUpdated.Cre8Rec(Sched_Meds(cur_med).Student_Key, "Visit_Log", "Delete in Day's Meds/Procs"))
                           Catch ex As Exception
                              ret_val = False
                              tabOn = False
                              rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Abort, 235329,
                                             "Error deleting visit record for this student.", ex,
                                             "No remedy is available.", "DaysMedsProcs:cbo_Input")
                              If rethrow = True Then Throw
                              Return False
                           End Try
                           Sched_Meds(cur_med).Admin_Time = 0
                           Sched_Meds(cur_med).Admitted_By = ""
                           Dim visNum As Short = Sched_Meds(cur_med).Visit_No
                           Sched_Meds(cur_med).Visit_No = 0
                           Sched_Meds(cur_med).ReasonMissed = tmp
                           '** Also update the source and transaction files, with any pending transactions
                           '   for today.
                           For meds_loop As Integer = 0 To Sched_Meds.Count - 1
                              ' Every row of the deleted visit that had a time gets its dose back,
                              ' not only the edited row. Procedures (Med_Key -1) are skipped, and
                              ' nothing is returned unless the edited row had a time.
                              Dim tmp_Meds As clsSchedMed = Sched_Meds(meds_loop)
                              If Sched_Meds(meds_loop).Equals(Sched_Meds(cur_med)) OrElse
                                    (tmp_Meds.Student_Key = Sched_Meds(cur_med).Student_Key AndAlso tmp_Meds.Visit_No = visNum AndAlso
                                    visNum > 0 AndAlso Sched_Meds(meds_loop).Admin_Time > 0) Then
                                 '** update the med count back
                                 If old_Time > 0 AndAlso tmp_Meds.Med_Key > -1 Then
                                    If uiTrace = True Then Logit.LogMulti("cbo_Input_Update: Updating med counts.")
                                    Dim med_amt As Decimal = MedCount_Get(tmp_Meds.Dosage)
                                    ' Med_No \ 10000 drops the last four digits: 30002 gives 3.
                                    ' Mod 10000, used elsewhere, keeps them (2).
                                    If med_amt > 0 Then      '* Only negative values are increasing the med count
                                       '** Update the amount remaining
                                       Dim New_Amt As Decimal = MedCount_Upd(tmp_Meds.Student_Key, tmp_Meds.Med_Key, tmp_Meds.Med_No \ 10000, med_amt,
                                                                        tmp_Meds.Current_Level, cur_Date, "Updated From DaysMedsProcs_1")
                                       If uiTrace = True Then
                                          Logit.LogMulti("cbo_Input_Update: Start count = " & tmp_Meds.Current_Level.ToString &
                                                      "; end count = " & New_Amt.ToString)
                                       End If
                                       tmp_Meds.Current_Level = New_Amt
                                    Else
                                       If uiTrace = True Then Logit.LogMulti("cbo_Input_Update: No med dosage amount for count update.")
                                    End If
                                 End If
                              End If
                              tmp_Meds = Nothing
                           Next
                           '** An update to log file is "cleared up" on the receiving form when it goes
                           '   to the front. So notify the StudAttendance form so that it can requery.
                           '   This could actually not be open, so need to check whether it is.
                           Dim fmDx As Integer
                           ' Only a StudentInfo window whose Remote_Cmd reads back this student's
                           ' key is told to requery, with "UpdV" then "Meds".
                           For fmDx = 0 To My.Application.Windows.Count - 1
                              If My.Application.Windows(fmDx).Name = "StudentInfo" Then
                                 Dim tmpFrm As RenneFen.StudentInfo = My.Application.Windows(fmDx)
                                 If uiTrace = True Then Logit.LogMulti("VisitDtl:VisitDtl_FormClosing-Notify Student Info Form of meds/visit")
                                 If tmpFrm.Remote_Cmd = Sched_Meds(cur_med).Student_Key.ToString Then
                                    tmpFrm.Remote_Cmd = "UpdV"
                                    tmpFrm.Remote_Cmd = "Meds"
                                    Exit For
                                 End If
                                 tmpFrm = Nothing
                              End If
                           Next
                        End If
                        TmpTime = 0

                     Else      '* signal that the change is not allowed.
                        ' Declining puts the old time back on the display item, and nothing is
                        ' written.
                        newVal = FmtTime(old_Time)
                        itm.AdminTime = newVal
                        GoTo CheckEarlyExit
                     End If   '- Question: "Are ... remove this reason?"
                  End If   '- allow clearing out this time, else ask
               End If   '-- newval no "-"
            End If  '** old_time > 0 OrElse can'tstart
         End If   ' TmpTime = 0

         ' From here the source row holds the new time and reason. LastReason keeps the old reason
         ' so the refusal branches below can put it back on screen.
         Sched_Meds(cur_med).Admin_Time = TmpTime        '* save the changed fields.
         '** Remember the last value if it gets erased.
         Dim LastReason As String = Sched_Meds(cur_med).ReasonMissed
         Sched_Meds(cur_med).ReasonMissed = tmp
         Dim saveCnt As Decimal = Sched_Meds(cur_med).Current_Level         '* updated in Update_Visit_Rec if change is valid

         '** Determine if an update was to occur. If yes, then update, but "missed" records always
         '   get the info updated, as the reason could have changed.
         '   Also update records that are set to re-record the field as being given

         '** Update the data file meds totals, and determine whether the screen display needs a reset
         If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:cbo_Input_Update-calling program to update visit record")
         If vis_Created = True Then
            '** The prelim validations have passed, so update the med table accordingly, or create
            '   a row in the detail table.
            If String.Compare(Sched_Meds(cur_med).Dosage, "SLIDING", True) <> 0 Then
               ' For removals, a dose defined as "SLIDING" in the student's med record restores
               ' the "Sliding" dosage text on the row. The dose is matched by Dose_No = Med_No.
               Dim pmg As New MedGenerals()
               If pmg.Get_Meds(Sched_Meds(cur_med).Student_Key, Sched_Meds(cur_med).Med_Key,
                     Sched_Meds(cur_med).Med_No \ 10000) > 0 Then
                  For medNo As Integer = 0 To pmg(0).Doses.Count - 1
                     With pmg(0).Doses(medNo)
                        If .Dose_No = Sched_Meds(cur_med).Med_No AndAlso
                              String.Compare(.Dosage, "SLIDING", True) = 0 Then
                           Sched_Meds(cur_med).Dosage = "Sliding"
                           Exit For
                        End If
                     End With
                  Next
               End If
            End If

            '-then update the med count and log in the current month
            If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:cbo_Input-search for open Visits form to update daily log")
            Dim vID As Integer = Get_Form_Index("Visits")
            '** An update to log file is "cleared up" on the receiving form when it goes
            '   to the front. So notify the StudAttendance form so that it can requery.
            '   This could actually not be open, so need to check whether it is.
            If vID <> -1 Then
               ' The Visits form is signalled through its "Daly" indexer: blank here, the student
               ' key in Update_Visit_Rec.
               CType(My.Application.Windows(vID), Visits)("Daly") = ""
            End If
         Else        '* A visit form is not opened from this form.
            '** the var "tmp" passed back from the Edit screen will actually have the changed time
            '   or the revised reason missed info on SUCCESS

            If Sched_Meds(cur_med).Med_Key > 0 AndAlso
                Sched_Meds(cur_med).Admin_Time > 0 AndAlso
                Sched_Meds(cur_med).Current_Level <= 0 AndAlso      '-instead of decimal.zero
                Sched_Meds(cur_med).Start_Level > 0 Then
               ' Count checks apply only to counted meds (Med_Key > 0 and Start_Level > 0). A
               ' counted med at zero or below cannot be given. Each refusal below restores the
               ' display item and source row to their prior state.
               err_Msg = "That student no longer has any meds to be administered." & CRLF
               err_Msg = err_Msg & "This Medication administration will not be allowed."
               ShowMsg(err_Msg, "No Meds Left")
               itm.AdminTime = LastReason    '-the reason hasn't been changed yet
               If LastReason.Trim.Length > 0 Then
                  itm.AdminBy = Sched_Meds(cur_med).Admitted_By   '- either now, or in prior record
               Else
                  itm.AdminBy = ""
                  Sched_Meds(cur_med).Admitted_By = ""
               End If
               Sched_Meds(cur_med).Admin_Time = 0
               ret_val = False
               tabOn = False
               GoTo CheckEarlyExit
            Else
               '-check if it is PRN, and close to other time outside the timeframe set in
               '   the Global Params table.
               '* Verify the limit on frequency of giving certain PRN meds has not already been reached.
               If PRN_TimeFrame_OK(Sched_Meds(cur_med).Frequency,
                           Sched_Meds(cur_med).Student_Key, cur_Date, Sched_Meds(cur_med).Visit_No,
                           Sched_Meds(cur_med).Med_Key, Sched_Meds(cur_med).Med_No,
                           Sched_Meds(cur_med).Admin_Time, Sched_Meds(cur_med).FullName, True) = False Then
                  '** Return to the prior values.
                  itm.AdminTime = LastReason    '-the reason hasn't been changed yet
                  ' Refused by PRN_TimeFrame_OK: the frequency limit does not allow another dose
                  ' at this time.
                  If LastReason.Trim.Length > 0 Then
                     itm.AdminBy = Sched_Meds(cur_med).Admitted_By   '- either now, or in prior record
                  Else
                     itm.AdminBy = ""
                     Sched_Meds(cur_med).Admitted_By = ""
                  End If
                  Sched_Meds(cur_med).Admin_Time = 0
                  ret_val = False
                  tabOn = False
                  GoTo CheckEarlyExit
               End If   '- Not a PRN_OK
            End If

            '** Updates the data in the visit record.
            Duration = 2      '- 2 minutes default duration
            '* Set the dosage so that the appropriate one is chosen from the Visits form.
            If String.Compare(Sched_Meds(cur_med).Dosage, "SLIDING", True) = 0 Then
               ' A sliding-scale dose runs only for a real time or a "-" entry. MedEntry is shown
               ' modally to confirm the amount.
               If bTimeIsValid OrElse tmp.StartsWith("-") Then
                  '** Update the amount given to the correct amount, then allow the user to revise it if needed
                  Dim amt As Decimal = CalcSlidingScale(Sched_Meds(cur_med).Student_Key, Sched_Meds(cur_med).Med_Key,
                              Sched_Meds(cur_med).Med_No_Strength, Sched_Meds(cur_med).Med_No Mod 10000,
                              Sched_Meds(cur_med).Admin_Time, 0, 0)
                  ' CalcSlidingScale returns -3 on error. Any other negative becomes 0, shown as
                  ' "Sliding" instead of an amount. An amount of 4 gives the dosage "4 Units".
                  If amt = -3 Then    '- An error occurred, so reset the entry.
                     itm.AdminTime = ""
                     GoTo CheckEarlyExit
                  Else
                     If amt < 0 Then       '- Nothing given, so change AdminTime to "Left out (0)"
                        amt = 0
                     End If
                     '**
                     Pass_Data = ""
                     '**
                     Dim edtMed As New MedEntry()       '* builds the sliding scale amount table in the dispDetailMed
                     edtMed.Medication = Sched_Meds(cur_med).Med_Name
                     edtMed.Strength = Sched_Meds(cur_med).Strength
                     If amt > 0 Then
                        edtMed.Dosage = amt.ToString & " Units"      '- a valid dosage amount
                     Else
                        edtMed.Dosage = "Sliding"
                     End If
                     edtMed.Notes = itm.MP_Notes
                     edtMed.MedType = 0         '- to show the sliding scale value
                     edtMed.ParentSig = False
                     edtMed.Stud_Med_Keys = Sched_Meds(cur_med).Student_Key.ToString & "." & Sched_Meds(cur_med).Med_Key.ToString
                     edtMed.ShowDialog()
                     ' Pass_Data was cleared just before the dialog, so an empty value here means
                     ' MedEntry returned nothing and the entry is dropped.
                     If Pass_Data.Length = 0 Then        '- disallow change to slide scale value
                        '* Data is not valid: There are many possibilities:
                        '   The keyed info has changed, current time is not the same as the keyed time, etc.
                        '   Which means the administration is invalid, so have to log that.
                        itm.AdminTime = ""
                        GoTo CheckEarlyExit       '- this doesn't allow the invalid entry to take hold.
                     Else
                        ' Pass_Data is "strength~dosage~duration": "5 mg~4 Units~3" gives Strength
                        ' "5 mg", Dosage "4 Units" and Duration 3. With no third part Duration
                        ' stays 2, and ParseInt also falls back to 2 for a non-number. With no "~"
                        ' at all, the whole text is the strength and the dosage is blank.
                        Dim ptrLoc As Integer = Pass_Data.IndexOf("~"c)
                        If ptrLoc >= 0 Then              '- data was passed
                           Sched_Meds(cur_med).Strength = Pass_Data.Substring(0, ptrLoc).Trim
                           If ptrLoc < Pass_Data.Length - 1 Then
                              tmp = Pass_Data.Substring(ptrLoc + 1).Trim
                              ptrLoc = tmp.IndexOf("~"c)
                              If ptrLoc >= 0 Then
                                 Sched_Meds(cur_med).Dosage = tmp.Substring(0, ptrLoc).Trim
                                 If ptrLoc < tmp.Length - 1 Then      '- dur time was passed (by default)
                                    tmp = tmp.Substring(ptrLoc + 1).Trim
                                    Duration = ParseInt(tmp, 2)
                                 End If
                              Else
                                 Sched_Meds(cur_med).Dosage = tmp
                              End If
                           Else
                              '** dosage was not passed, possibly because data was invalidated
                              '   on the visit screen.
                              Sched_Meds(cur_med).Dosage = ""
                           End If
                        Else
                           '* just returned the strength (from the current dosage)
                           Sched_Meds(cur_med).Strength = Pass_Data
                           Sched_Meds(cur_med).Dosage = ""
                        End If
                        '** Save the information for display.
                        itm.Descrip = Sched_Meds(cur_med).Med_Name & " [" & Sched_Meds(cur_med).Strength & " - " &
                                       Sched_Meds(cur_med).Dosage & "]"
                        Pass_Data = ""
                     End If
                  End If
               End If

            ElseIf Sched_Meds(cur_med).Med_Key = -1 Then
               '** it's a procedure. Need to determine the default duration
               If bTimeIsValid Then
                  showSlidingScale = True
                  ' Duration is 2 for meds, 10 for procedures, or the third field from MedEntry.
                  ' showSlidingScale is set only for procedures with a real time, and it opens the
                  ' visit window after saving.
                  Duration = 10        '- assume that a procedure is 10 minutes
               End If
            End If

            '** Get current med count and mark new count after update to visit record
            Dim med_decrement As Decimal = MedCount_Get(Sched_Meds(cur_med).Dosage)
            ' MedCount_Get turns the dosage text into the amount to take off. A counted med with
            ' less left than that amount is refused.
            If Sched_Meds(cur_med).Med_Key > 0 AndAlso Sched_Meds(cur_med).Admin_Time > 0 AndAlso
                  Sched_Meds(cur_med).Start_Level > 0 AndAlso
                  Sched_Meds(cur_med).Current_Level < med_decrement Then
               err_Msg = "The amount to be administered is greater than the amount left." & CRLF
               err_Msg = err_Msg & "This Medication administration will not be allowed."
               ShowMsg(err_Msg, "Insufficient Meds Left")
               itm.AdminTime = LastReason    '-the reason hasn't been changed yet
               If LastReason.Trim.Length > 0 Then
                  itm.AdminBy = Sched_Meds(cur_med).Admitted_By   '- either now, or in prior record
               Else
                  itm.AdminBy = ""
                  Sched_Meds(cur_med).Admitted_By = ""
               End If
               Sched_Meds(cur_med).Admin_Time = 0
               ret_val = False
               tabOn = False
               GoTo CheckEarlyExit
            End If

            ' newTime is preset to 0 and receives the remaining count from Update_Visit_Rec.
            newTime = 0       '-to set the new values in the function
            If Update_Visit_Rec(Sched_Meds(cur_med), newTime, CInt(old_Time), Duration) = True Then
               Sched_Meds(cur_med).Current_Level = newTime      '* save the new count for display
            Else
               Sched_Meds(cur_med).Admin_Time = 0
               ret_val = False
               tabOn = False
               GoTo CheckEarlyExit
            End If
         End If      '* vis_created (false)
         If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:cbo_Input_Update-Med count set to " & newTime.ToString)

         '** Update the amount of meds left, with success/failure color.
         If Sched_Meds(cur_med).Med_Key > -1 Then
            ' Ten percent or less remaining is shown in the error colour.
            If Sched_Meds(cur_med).Percent_Remaining > 10 Then
               itm.AmtLeftColor = brush_Window
            Else
               itm.AmtLeftColor = brush_Error
            End If
         End If

         '** Determine whether a PRN med record should be added, meaning that the row was the
         '   last one in the displayed group for some reason.
         Dim Ndx As Integer = Sched_Meds.NeedsBlankPRN(cur_med)
         ' NeedsBlankPRN returns -1 to leave the list alone, or -2 to ask for a blank PRN row
         ' after cur_med. Any other value is the index of a row to remove.
         If Ndx <> -1 Then
            If Ndx = -2 Then  '- add a blank PRN line
               ' The row AddBlankRec leaves last is moved to cur_med + 1. With 5 rows and cur_med
               ' 2, the blank lands at 5 and is inserted at 3 (count 7). The copy left at 6 is
               ' then removed.
               Sched_Meds.AddBlankRec(cur_med, NA_Users)
               Sched_Meds.Insert(cur_med + 1, Sched_Meds(Sched_Meds.Count - 1))
               Sched_Meds.RemoveAt(Sched_Meds.Count - 1)
            Else
               '** remove the extra row
               Sched_Meds.RemoveAt(Ndx)
            End If
         End If

         '** Determine whether the new entry should be sent to the visit record detail form (only for procs)
         If showSlidingScale Then
            ' Med_No picks the first tab code passed to Send2Detail. Other procedures use "M".
            If Sched_Meds(cur_med).Med_No = 10 Then
               newVal = "AG"
            ElseIf Sched_Meds(cur_med).Med_No = 11 Then
               newVal = "AV"
            ElseIf Sched_Meds(cur_med).Med_No = 20 Then
               newVal = "AF"
            Else
               newVal = "M"
            End If
            Display_VisitRec(Sched_Meds(cur_med), newVal)    '** Process for any Time/Med_Time change
            Proc2Front = Nothing
            Dim dmDx As Integer = My.Application.Windows.Count - 1
            For dmDx = dmDx To 0 Step -1
               If -1 < My.Application.Windows(dmDx).GetType.ToString.IndexOf("VisitDtl") Then
                  '** Store this form's reference until it is needed.
                  Proc2Front = My.Application.Windows(dmDx)
                  Form2Front(Proc2Front)
                  frmVisitDtl = My.Application.Windows(dmDx)
                  Exit For
               End If
            Next
         End If

         If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:cbo_Input_Update-Exiting validator")
         GoTo CheckEarlyExit

      Catch ex As Exception
         rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Abort, 235330,
                                      "Error validating medication reason.", ex,
                                      "No remedy is available.", "DaysMedsProcs.cbo_Input_Update")
         If rethrow = True Then Throw
      Finally
         '** Setup to leave properly.
         Me.Cursor = System.Windows.Input.Cursors.Arrow
         inProc = False
      End Try
' Also the normal exit, so ret_val is the one result of the function.
CheckEarlyExit:
      Return ret_val
   End Function

   Private Sub Display_VisitRec(ByRef tmp_rec As clsSchedMed, frstTab As String)
      '** Send the currently selected fields to the detail array, then open the detail form on top
      '   so that the information can be input.
      Generic.Send2Detail(tmp_rec.Student_Key, tmp_rec.Visit_No, False, frstTab)
   End Sub

   ''' <summary>
   ''' Reloads the grid for curDat. StudKey above 0 refreshes only that student's rows and leaves
   ''' the read-only settings alone; otherwise every row is reloaded. Ends by reapplying the current
   ''' sort.
   ''' </summary>
   Private Sub Fill_Form(ByRef curDat As Date, Optional StudKey As Integer = -1)
      Dim Curr_School As String = ""
      Dim dmDx As Integer      '- general do loop variable

      txt_Date.Text = curDat.ToString("M/dd/yy")
      If uiTrace = True Then Logit.LogMulti("SchedMeds.Fill_Form: Date=" & curDat.ToString("M/d/yy") &
                                             "; Student=" & StudKey.ToString)

      Dim same_Stud As Boolean = StudKey > 0
      ' Admin_Can_Edit True makes the entry controls read-only. It is True for administrators and
      ' for users without edit access.
      Dim Admin_Can_Edit As Boolean = NA_Globals.IsAdministrator OrElse canEdit = False
      If same_Stud = False Then        '- not processing get only one student, so do the entire form.
         cbo_IsReadOnly(cbo_Admin, Admin_Can_Edit)
         dg_cbo_AdminTime.IsReadOnly = Admin_Can_Edit
         dg_cbo_AdminBy.IsReadOnly = Admin_Can_Edit
      End If
      Dim showPRN As Boolean = chk_WithPRN.IsChecked
      ' haveAllRecs stays True once PRN rows are loaded, until a date change clears it. Unchecking
      ' the box then only hides them through showPRN.
      If haveAllRecs = True Then
         '-do nothing
      Else
         haveAllRecs = showPRN
      End If
      '** Display the schools included in the display (Get from the AdminCP selected list).
      If NA_Globals.IsAdministrator Then
         dmDx = Get_Form_Index("AdminCP")
         If dmDx >= 0 Then
            '* find the schools selected for viewing on the AdminCP form.
            Curr_School = CType(My.Application.Windows(dmDx), AdminCP).SelectedSchools
            If Curr_School.Length = 0 Then
               Curr_School = allSchls.ListofActiveSchools
            End If
         Else
            '-no form open, so use all
            Curr_School = allSchls.ListofActiveSchools
         End If
      Else
         Curr_School = allSchls.ListofActiveSchools
      End If
      ' With no school list, the local school number is used.
      If Curr_School.Length = 0 Then Curr_School = Lcl_School.School_No.ToString
      '** Get the datafiles
      Try
         If same_Stud = True Then   '- single student record.
            Sched_Meds.UpdateRec(StudKey, curDat, Curr_School, NA_Users)
         Else
            Sched_Meds = New clsSchedMeds
            Sched_Meds.LoadData(curDat, haveAllRecs, Curr_School, "", NA_Users)
         End If

         '** Add in the drop down selections and the "Now" time selection option.
         Call sl_Load_from_INI(INILists.GetSource("SchedMedMissed"), disp_SL_Reasons, "SchedMedMissed", True)
         ' "-[Now]" goes second in the reasons list, or last when the list has fewer than two
         ' entries.
         If disp_SL_Reasons.Count > 1 Then
            disp_SL_Reasons.Insert(1, New dispSimpleItem("-[Now]"))
         Else
            disp_SL_Reasons.Add(New dispSimpleItem("-[Now]"))
         End If

         disp_MedProcs = Nothing
         disp_MedProcs = New dispMedProcs(Sched_Meds, isToday, alertInterv, showPRN)
         SafeNativeMethods.Do_Events()

         '** Add in the administration times to the lookup list.
         For dmDx = 0 To disp_MedProcs.Count - 1
            ' Curr_School is reused here to hold each row's AdminTime.
            Curr_School = disp_MedProcs(dmDx).AdminTime
            If Curr_School.Length > 0 Then
               If disp_SL_Reasons.Get_Index(Curr_School) = -1 Then
                  disp_SL_Reasons.Add(New dispSimpleItem(Curr_School))
               End If
            End If
         Next

         '** Update column inputs
         dg_cbo_AdminTime.ItemsSource = Nothing       '- needed to change anything in the columns
         dg_cbo_AdminTime.ItemsSource = disp_SL_Reasons
      Catch ex As Exception
         rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Abort, 235332,
                                      "Error retrieving Daily Meds data.", ex,
                                      "No remedy is available.", "DaysMedsProcs:Fill_Form")
         If rethrow = True Then Throw
      End Try

      cur_med = 1
      '** Set default sort to the newest found med first
      If Sched_Meds.Count < 2 Then
         ' With fewer than two rows, sorting is skipped and the list is bound directly.
         dg_MedProcs.ItemsSource = disp_MedProcs
      Else
         SortEntries(-1)
      End If
      If uiTrace = True Then Logit.LogMulti("SchedMeds.Fill_Form: Exiting")
   End Sub

   Private Sub InitForm()
      Dim chk As String
      Dim chkVal As Integer
      If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:InitForm-Entering form initiation")

      '** Verify if the user can record a visit.
      chkVal = UserAccess.GetAccess("tCV_Record")           '-Record Visit
      ' Record-visit access level 2 shows the visit button. Student Info access above 0 shows the
      ' student button.
      canRecVisit = chkVal = 2
      If canRecVisit Then
         cmd_Visit.Visibility = System.Windows.Visibility.Visible
      Else
         cmd_Visit.Visibility = System.Windows.Visibility.Collapsed
      End If
      chkVal = UserAccess.GetAccess("tSI")    '** Verify that the user has access to the Student Info Tab
      If chkVal > 0 Then
         cmd_StudRec.Visibility = System.Windows.Visibility.Visible
      Else
         cmd_StudRec.Visibility = System.Windows.Visibility.Collapsed
      End If
      '** Get the alert interval
      chk = clsListParams.Value("Global", "AlertInterval").Trim
      If chk.Length > 0 Then
         ' AlertInterval keeps its last three digits: "45" gives 45 and "1045" gives 45. Zero or
         ' less keeps 30.
         chkVal = ParseDbl(chk, 0) Mod 1000
         If chkVal > 0 Then
            alertInterv = chkVal
         End If
      End If
      disp_SL_Reasons = New dispSimpleList
      disp_SL_Inits = New dispSimpleList

      '** prepare the Initials list for the Admin Meds/procs input combobox
      Call Load_NurseInits(cbo_Admin, NA_Users, True, False)
      '** Set the default value for the Initials from the current particular user.
      If NA_Globals.IsAdministrator = False Then
         cbo_Admin.SelectedIndex = Get_cbo_index(cbo_Admin, NA_Globals.NursesInitials, False, "", False)
      End If

      Call Load_NurseInits(disp_SL_Inits, NA_Users, True, False)
      dg_cbo_AdminBy.ItemsSource = disp_SL_Inits
      If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:InitForm-Initials combobox loaded")
      If canEdit = True Then      '- can enter time
         dg_cbo_AdminTime.IsReadOnly = False
         cbo_IsReadOnly(cbo_Admin, False)
      Else
         dg_cbo_AdminTime.IsReadOnly = True
         cbo_IsReadOnly(cbo_Admin, True)
      End If
      ' Set while prog_ctrl is True, so chk_WithPRN_Changed does not reload here; Fill_Form below
      ' does the load.
      chk_WithPRN.IsChecked = My.Settings.ShowPRNs
      ' Restores the layout saved under the same key in DaysMedsProcs_Closing.
      dg_Config_Set(dg_MedProcs, "DaysMedsProcs_dg_MedProcs")
      isToday = True
      cur_Date = Date.Today
      haveAllRecs = False
      If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:InitForm-Begin data load")
      Fill_Form(cur_Date)
      '** Add in timer to check the data every 2 minutes
      tmr_NoShow = New System.Windows.Threading.DispatcherTimer
      AddHandler tmr_NoShow.Tick, AddressOf tmr_NoShow_Tick
      tmr_NoShow.Interval = New System.TimeSpan(0, 2, 0)
      tmr_NoShow.IsEnabled = True
      If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:InitForm-Ending form initiation")
   End Sub

   ''' <summary>
   ''' True when the row's visit is open in a visit window, keyed
   ''' "&lt;Student_Key&gt;|&lt;Visit_No&gt;" such as "1234|57". That window is brought forward and
   ''' the user is told to finish there. Rows without a visit number never count as open.
   ''' </summary>
   Private Function isVisitRecOpen(itm As dispMedProc) As Boolean
      '** Notify the user that the record cannot be changed externally until the visit log
      '   is either cleared or closed. And put the record on top.
      Dim Src_IDX As Integer = itm.FindSourceIndex(Sched_Meds)
      If Src_IDX > -1 Then
         If Sched_Meds(Src_IDX).Visit_No > 0 Then
            Dim SR_IDX As Integer = disp_VisitRecs.GetIndex(String.Concat(itm.Student_Key.ToString, "|", Sched_Meds(Src_IDX).Visit_No.ToString))
            '** Determine if any record is already open, and notify the user not to work on 2
            '   records at the same time.
            If SR_IDX > -1 Then
               Dim msg As String
               msg = "This clinic visit record for" & CRLF & CRLF & itm.StudentName & CRLF & CRLF _
                     & "is open, so any changes should be made there." & CRLF
               ShowMsg(msg & "Please close this record before changing this entry.",
                       "Existing Record Open")
               disp_VisitRecs.ShowItem(SR_IDX)
               Return True
            End If
         End If
      End If
      Return False
   End Function

   Private Sub SortByGiven()
      '** Sort the administrations by the time they were given or reason not given it.
      Dim sortVals() As String
      Dim sortArr() As Integer
      Dim ndx As Integer
      Dim tmps As String
      Dim last_item As Integer = Sched_Meds.Count - 1

      ReDim sortVals(last_item)
      ReDim sortArr(last_item)
      For ndx = 0 To last_item
         With Sched_Meds(ndx)
            ' Times 1..2359 sort as four-digit text (905 becomes "0905"), so text order matches
            ' clock order. Rows without a time sort by reason, and rows with neither use "zzzz" to
            ' go last.
            If .Admin_Time > 0 AndAlso .Admin_Time < 2360 Then
               tmps = .Admin_Time.ToString("0000")
            Else
               tmps = .ReasonMissed
               If tmps.Trim.Length = 0 Then
                  tmps = "zzzz"
               End If
            End If
         End With
         sortVals(ndx) = tmps
      Next
      ' Sort_strs fills sortArr with the original positions in sorted order. The list is rebuilt
      ' from them and replaces Sched_Meds.
      Sort_strs(sortVals, sortArr)
      '** Rebuild the Visit table to the proper sort order.
      Dim tmpList As New clsSchedMeds
      For ndx = 0 To last_item
         tmpList.Add(Sched_Meds(sortArr(ndx)))
      Next
      Sched_Meds = tmpList
   End Sub

   Private Sub SortByMedProc()
      '** Sort all records by what type of medication or procedure is given.
      Dim sortVals() As String
      Dim sortArr() As Integer
      Dim ndx As Integer
      Dim tmps As String
      Dim last_item As Integer = Sched_Meds.Count - 1

      ReDim sortVals(last_item)
      ReDim sortArr(last_item)
      For ndx = 0 To last_item
         With Sched_Meds(ndx)
            If .Med_Key = -1 Then     '- procedure
               tmps = Get_Proc_Name(.Med_No)
            Else
               tmps = .Med_Name
            End If
         End With
         sortVals(ndx) = tmps
      Next
      Sort_strs(sortVals, sortArr)
      '** Rebuild the Visit table to the proper sort order.
      Dim tmpList As New clsSchedMeds
      For ndx = 0 To last_item
         tmpList.Add(Sched_Meds(sortArr(ndx)))
      Next
      Sched_Meds = tmpList

   End Sub

   ''' <summary>
   ''' Sorts Sched_Meds by grid heading, then rebuilds the display. Index is the heading position +
   ''' 1, and -1 reapplies the last sort. The same heading twice reverses the order. last_Index and
   ''' last_Index2 hold the current and previous sort keys, and isReverse the direction. cmd_Print
   ''' sends all three to the report, so the print follows the screen order.
   ''' </summary>
   Private Sub SortEntries(Index As Integer)
      Static inProc As Boolean
      Dim moveRec As Boolean = False
      If inProc Then Exit Sub
      Try
         inProc = True
         If Sched_Meds.Count < 2 Then
            '** No need to sort. This circumvents the exception when the list has been scrolled
            '   to a blank row, then a grid header is clicked
         Else
            ' Row positions change with the sort, so the selected index is cleared.
            cur_med = -1
            ' The first sort sets both keys to 3 and turns a -1 request into heading 1.
            If last_Index = 0 Then
               last_Index = 3
               last_Index2 = 3
               If Index = -1 Then Index = 1
            End If
            Select Case Index      '- adjust the heading index to match with the Dataset's column index
               Case 1         '-Visit Date
                  Index = 1
               Case 2         '- Student ID
                  Index = 2
               Case 3         '- Student Name
                  Index = 9
               Case 4         '- No Medication Data
                  Index = 3
               Case 5         '- No Homeroom
                  Index = 4
               Case 6         '- No Reason
                  Index = 6
               Case 7         '- postponed
                  Index = 7
               Case 8         '- sch_time
                  Index = 10
            End Select

            If Index = last_Index Then
               Sched_Meds.Reverse()
               isReverse = Not isReverse
            Else
               ' -1 restores the last pair of keys. After sorting it reverses again if the list
               ' was reversed, so a refresh keeps the user's order.
               If Index = -1 Then
                  Index = last_Index
                  last_Index = last_Index2
                  moveRec = True
               Else
                  isReverse = False
               End If
               If Index = 0 Then
                  Index = 1
                  If last_Index = 1 Then last_Index = 3
               End If
               If Index = 2 Then          '- given time not missed reason
                  SortByGiven()
               ElseIf Index = 4 Then         '- Name of med/proc
                  SortByMedProc()
               Else
                  ' SortMe receives the previous key as well as the new one.
                  Sched_Meds.SortMe(Index, last_Index)
               End If
               '** Once sorted, if started reversed, put it back the other way for display
               If moveRec AndAlso isReverse Then
                  Sched_Meds.Reverse()
               End If
               last_Index2 = last_Index
               last_Index = Index
            End If
         End If

         disp_MedProcs = Nothing
         disp_MedProcs = New dispMedProcs(Sched_Meds, isToday, alertInterv, chk_WithPRN.IsChecked)
         dg_MedProcs.ItemsSource = disp_MedProcs
      Catch ex As Exception
         rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Abort, 235325,
                                                "Error sorting displayed data.", ex,
                                                 "No remedy is available.", "SchedMeds.cmd_Hdrs_Click")
         If rethrow = True Then Throw
      Finally
         inProc = False
      End Try
   End Sub

   ''' <summary>
   ''' Rebuilds only the display from the rows in memory; nothing is reread from the database.
   ''' </summary>
   Private Sub tmr_NoShow_Tick(sender As Object, e As EventArgs) Handles tmr_NoShow.Tick
      '** Rebuild the list display to refresh its status during the day
      disp_MedProcs = Nothing
      disp_MedProcs = New dispMedProcs(Sched_Meds, isToday, alertInterv, chk_WithPRN.IsChecked)
      dg_MedProcs.ItemsSource = disp_MedProcs
   End Sub

   ''' <summary>
   ''' Writes today's visit for one scheduled row. It reuses or creates a Visit_Log row with its
   ''' Visit_Meds or Visit_Procs detail, or updates both when the visit exists. It then moves the
   ''' med count when the given status changed and tells open Visits and StudentInfo windows.
   ''' Returns False when nothing is written: no time and no reason, a second dose declined, or a
   ''' prior-day row that cannot change. sched.Visit_No comes back set to the new or reused visit.
   ''' </summary>
   Private Function Update_Visit_Rec(ByRef sched As clsSchedMed,
         ByRef out_CurLvl As Decimal, ByRef last_time As Integer, duration As Integer) As Boolean
      '**Records information for this student / med / med or prob / change in time
      '  duration is only needed for the ADMINISTRATION of a PRN med.
      '  out_CurLvl is both a pass and return variable
      Dim tmp As String
      Dim newVal As String = ""
      Dim Vis_DB As Visit_Logs = Nothing
      Dim ndb As Integer
      Dim pntr As Integer = 0

      ' A row needs a time in 1..2400 or a reason; otherwise nothing is written.
      If sched.Admin_Time < 1 OrElse sched.Admin_Time > 2400 Then
         If sched.ReasonMissed.Length = 0 Then
            Return False
         End If
      End If

      If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:Update_Visit_Rec-Entering procedure")

      Dim curtLevel As Decimal
      Dim result_crnt As Decimal
      Dim Past_Visit_Log As Visit_Logs
      Dim tmp_Vis_Rec As Visit_Log
      ' PRN marks an entry whose reason starts with "-", as cbo_Input_Update stores for "-"
      ' entries. isPRNFreq separately marks a schedule whose Frequency contains "PRN".
      ' PRN_Proc_Name becomes one of "PRN med", "Daily med", "PRN procedure" or "Daily procedure".
      Dim PRN As Boolean = sched.ReasonMissed.StartsWith("-")
      Dim isPRNFreq As Boolean
      Dim PRN_Proc_Name As String
      If sched.Frequency.ToUpper.Contains("PRN") Then
         isPRNFreq = True
         PRN_Proc_Name = "PRN med"
      Else
         isPRNFreq = False
         PRN_Proc_Name = "Daily med"
      End If
      If sched.Med_Key = -1 Then
         PRN_Proc_Name = PRN_Proc_Name.Replace("med", "procedure")
      End If

      ' pntr records the last step reached, so the logged and shown error says where it stopped.
      pntr = 1
      Try
         '-check for a PRN entry.
         If sched.Visit_No > 0 OrElse isPRNFreq Then  '* verify if a visit row already exists
         Else
            ' Only rows without a visit and without a PRN frequency look for a visit already made
            ' today for the same med or procedure and Seq_No. PRN-frequency rows never look, so
            ' each can start a new visit.
            pntr = 2
            If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:Update_Visit_Rec-Verifying there is not already a visit")
            Past_Visit_Log = Get_Visit_Info(sched.Student_Key, sched.Med_Key,
                  sched.Med_No, cur_Date, sched.Seq_No)
            If Past_Visit_Log.Count > 0 Then   '* Use it from now on.
               tmp_Vis_Rec = Past_Visit_Log(0)
               pntr = 3
               ' A found visit whose explanation contains "WASTE" is ignored and a new visit is
               ' made. Otherwise the user must confirm, and the found visit number and explanation
               ' are reused.
               If tmp_Vis_Rec.Student_Explanation.ToUpper.Contains("WASTE") = False Then
                  newVal = "This " & PRN_Proc_Name & " has already been administered today:" & CRLF
                  newVal = newVal & "    Time IN: " & FmtTime(tmp_Vis_Rec.Time_In) & CRLF
                  newVal = newVal & "    Time Out: " & FmtTime(tmp_Vis_Rec.Time_Out) & CRLF
                  newVal = newVal & "    Recorded by: " & tmp_Vis_Rec.Recorded_By & CRLF
                  newVal = newVal & "    Description: " & tmp_Vis_Rec.ShortDescrip & CRLF & CRLF
                  newVal = newVal & "Do you want to proceed with administering this " & PRN_Proc_Name & "?"
                  If MessageBoxResult.No = MessageBox.Show(newVal, "Verify Continue Processing",
                        MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) Then
                     '** Abort the update
                     Return False
                  End If
                  '** Allow continuation to record the "No Meds" as a Time_In or Time_Out of 0 which gives
                  '   it the icon that it was not given.
                  sched.Visit_No = tmp_Vis_Rec.Visit_No
                  sched.ReasonMissed = tmp_Vis_Rec.Student_Explanation   '* allow for altering of the Visit final explanation
               End If
            End If
         End If

         pntr = 4
         Try
            If sched.Visit_No <= 0 Then   '- no visit record yet
               pntr = 5
               If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:Update_Visit_Rec-Creating a new visit record")
               '* Need to create a Visit_Log record because this is the first time this
               '   student/med/procedure combo was given today.
               Vis_DB = New Visit_Logs
               tmp_Vis_Rec = New Visit_Log
               With tmp_Vis_Rec
                  .Student_Key = sched.Student_Key
                  .Visit_No = Vis_DB.Get_Next_Key(sched.Student_Key)
                  .Revision_No = 0
                  .Visit_Type = "Daily"
                  .On_Going = 0
                  .Visit_Date = cur_Date
                  .ReleaseTo = "Class"
                  .SentFrom = ""
                  '* Verify whether the teacher should be added to the releaseto field
                  newVal = clsListParams.Value("Global", "Set_Refer_Tchr").Trim
                  ' Set_Refer_Tchr defaults to "Yes" when blank. A value starting with Y or T, in
                  ' any case, puts the student's teacher's full name in SentFrom.
                  If newVal.Length = 0 Then newVal = "Yes"
                  If "YT".Contains(newVal.Substring(0, 1).ToUpper) Then
                     ndb = studlst_All.Find_Index(.Student_Key)
                     If ndb > -1 Then
                        ndb = Teacherlst_All.Get_Index(studlst_All(ndb).Teacher_Key)
                        If ndb > -1 Then
                           .SentFrom = Teacherlst_All(ndb).FullName
                        End If
                     End If
                  End If      '* If allowing full name to be set instead of just the classification
                  If PRN Then
                     pntr = 6
                     ' PRN visits are timed around Sched_Time, not around a given time.
                     .Time_In = Add_Time(sched.Sched_Time, -1)
                     .Time_Out = Add_Time(sched.Sched_Time, CShort(duration - 1))
                     .Notes = "Recorded on Day's Meds/Procedures form."
                     .ShortDescrip = sched.ReasonMissed & " (" & PRN_Proc_Name & ": "
                     If sched.Med_Key = -1 Then
                        .ShortDescrip = .ShortDescrip & Get_Proc_Name(sched.Med_No) & " @ " & FmtTime(sched.Sched_Time) & ")"
                     Else
                        .ShortDescrip = .ShortDescrip & sched.Med_Name & ", " & sched.Strength & " [" & sched.Dosage & " @ " & FmtTime(sched.Sched_Time) & "])"
                     End If
                  ElseIf sched.Admin_Time > 0 Then      '- daily med or procedure given
                     pntr = 7
                     ' Procedures start at the given time and run duration forward. Meds start one
                     ' before the given time and end duration - 1 after it, so the given time
                     ' stays inside the span.
                     If sched.Med_Key = -1 Then    '- procedure
                        '* admin_Time = start of the procedure
                        .Time_In = sched.Admin_Time   '* Administered
                        .Time_Out = Add_Time(sched.Admin_Time, CShort(duration))
                        .ShortDescrip = PRN_Proc_Name & " (" & Get_Proc_Name(sched.Med_No) & ")"
                        .Notes = ""
                     Else  '-Med_Key <> -1
                        .Time_In = Add_Time(sched.Admin_Time, CShort(-1))
                        .Time_Out = Add_Time(sched.Admin_Time, CShort(duration - 1))
                        If sched.Med_Name.Trim.Length > 0 Then
                           .ShortDescrip = PRN_Proc_Name & " (" & sched.Med_Name
                        Else
                           .ShortDescrip = PRN_Proc_Name & " (" & MedsLst_All.Get_Code(sched.Med_Key)      '- med name
                        End If
                        .ShortDescrip = .ShortDescrip & ", " & sched.Strength & " [" & sched.Dosage & " @ " & FmtTime(sched.Admin_Time) & "])"
                        .Notes = "Recorded on Day's Meds/Procedures form."
                     End If     '- procedure/med indicator for time in/out update.
                  Else        '- a day's med or procedure not given
                     ' Missed entries carry the reason in Notes and ShortDescrip, and clear
                     ' ReleaseTo and SentFrom.
                     pntr = 8
                     If sched.Med_Key = -1 Then
                        .Notes = "Missed Procedure: " & sched.ReasonMissed & " ("
                        .Notes = .Notes & Get_Proc_Name(sched.Med_No) & " @ " & FmtTime(sched.Sched_Time) & ")"
                     Else        '- daily med
                        .Notes = "Missed Med: " & sched.ReasonMissed & " ("
                        .Notes = .Notes & sched.Med_Name & ", " & sched.Strength & " [" & sched.Dosage & " @ " &
                                 FmtTime(sched.Sched_Time) & "])"
                     End If
                     .ShortDescrip = .Notes     '- same phrase for PRN or Daily Jobs
                     .ReleaseTo = ""
                     .SentFrom = ""
                  End If      '- Prn, given, or not given
                  pntr = 9
                  newVal = sched.Admitted_By
                  ' Falls back to the signed-in nurse's initials.
                  If newVal.Length = 0 Then newVal = NA_Globals.NursesInitials
                  .Admitted_By = newVal
                  .Pain_Level_In = 0
                  .Pain_Level_Out = 0
                  .Temperature = 0
                  .School_No = Get_Stud_School_No(.Student_Key)
                  .Last_Changed = Date.Now
               End With

               pntr = 10
               Dim tmpMed_Log As New Visit_Meds
               Dim tmpMed_Rec As New Visit_Med
               Dim tmpProc_Log As New Visit_Procs
               Dim tmpProc_Rec As New Visit_Proc
               If sched.Med_Key = -1 Then
                  With tmpProc_Rec
                     .Student_Key = sched.Student_Key
                     .Visit_No = tmp_Vis_Rec.Visit_No
                     .Revision_No = 0
                     .Proc_No = CType(sched.Med_No, Short)
                     .Seq_No = sched.Seq_No
                     .Proc_Start = tmp_Vis_Rec.Time_In
                     .Proc_End = tmp_Vis_Rec.Time_Out
                     '** Allow inclusion of the day's meds/procs administrator to be noted.
                     If sched.ProcPerformer.Trim.Length = 0 Then
                        .Administer_By = NA_Globals.NursesInitials
                     Else
                        .Administer_By = sched.ProcPerformer
                     End If
                     If PRN Then
                        .Notes = sched.ReasonMissed & " ("
                        .Notes = .Notes & Get_Proc_Name(sched.Med_No) & " @ " & FmtTime(sched.Sched_Time) & ")"
                     ElseIf sched.Admin_Time > 0 Then
                        .Notes = "("
                        .Notes = .Notes & Get_Proc_Name(sched.Med_No) & " @ " & FmtTime(sched.Admin_Time) & ")"
                     Else
                        .Notes = "Missed Procedure: " & sched.ReasonMissed & " ("
                        .Notes = .Notes & Get_Proc_Name(sched.Med_No) & " @ " & FmtTime(sched.Sched_Time) & ")"
                     End If
                  End With
               Else
                  With tmpMed_Rec
                     .Student_Key = sched.Student_Key
                     .Visit_No = tmp_Vis_Rec.Visit_No
                     .Revision_No = 0
                     .Med_Key = sched.Med_Key
                     .Med_No = sched.Med_No
                     ' PRN med details record the scheduled time; given meds record the actual
                     ' time.
                     If PRN Then
                        .Med_Time = sched.Sched_Time
                     Else
                        .Med_Time = sched.Admin_Time
                     End If
                     .Strength = sched.Strength
                     .Dosage = sched.Dosage
                     .Administer_By = NA_Globals.NursesInitials
                     .Spec_Code = " "
                     If PRN Then
                        .Interventions = sched.ReasonMissed & " (" & sched.Med_Name & ", " & sched.Strength
                        .Interventions = .Interventions & " [" & sched.Dosage & " @ " & FmtTime(sched.Sched_Time) & "])"
                     ElseIf sched.Admin_Time > 0 Then
                        .Interventions = "(" & sched.Med_Name & ", " & sched.Strength
                        .Interventions = .Interventions & " [" & sched.Dosage & " @ " & FmtTime(sched.Admin_Time) & "])"
                     Else
                        .Interventions = "Missed Med: " & sched.ReasonMissed & " (" & sched.Med_Name & ", " & sched.Strength
                        .Interventions = .Interventions & " [" & sched.Dosage & " @ " & FmtTime(sched.Sched_Time) & "])"
                     End If
                  End With
               End If

               pntr = 11
               If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:Update_Visit_Rec-Begin an addition transaction")
               ' The Visit_Log row goes in before its detail row, in one transaction committed
               ' after the branch. Any error rolls it back and is rethrown to the outer handler.
               DB_Access.Transaction("Begin")
               pntr = 12
               If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:Update_Visit_Rec-Add in visit record")
               Vis_DB.DB_AddRec(tmp_Vis_Rec)
               TblsUpdated.DB_AddRec(TblsUpdated.Cre8Rec(tmp_Vis_Rec.Student_Key, "Visit_Log", "Added in Day's Meds/Procs"))
               pntr = 13
               If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:Update_Visit_Rec-Add in medication record")
               If sched.Med_Key = -1 Then
                  tmpProc_Log.DB_AddRec(tmpProc_Rec)
                  ' sched.Visit_No takes the new visit number only after both inserts ran.
                  sched.Visit_No = tmpProc_Rec.Visit_No
                  TblsUpdated.DB_AddRec(TblsUpdated.Cre8Rec(tmp_Vis_Rec.Student_Key, "Visit_Procs", "Added in Day's Meds/Procs"))
               Else
                  tmpMed_Log.DB_AddRec(tmpMed_Rec)
                  sched.Visit_No = tmpMed_Rec.Visit_No
                  TblsUpdated.DB_AddRec(TblsUpdated.Cre8Rec(tmp_Vis_Rec.Student_Key, "Visit_Meds", "Added in Day's Meds/Procs"))
               End If
               If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:Update_Visit_Rec-Successfully added in medication record")
               '** Allow the visit record button on this form to be enabled again.
               If canRecVisit Then
                  cmd_Visit.Visibility = System.Windows.Visibility.Visible
               End If

            ElseIf isToday OrElse sched.CanChange Then    '- has not been given today, or has not been fully recorded
               ' An existing visit is updated only for today or when CanChange allows. Prior-day
               ' rows otherwise return False before any transaction begins. Detail rows are
               ' matched on Student_Key, Visit_No and Revision_No 0, plus Proc_No and Seq_No, or
               ' Med_Key and Med_No.
               pntr = 14
               '* Both this med/proc detail log and visit log exist, so update both
               If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:Update_Visit_Rec-Updating an existing record")
               With sched
                  If .Med_Key = -1 Then  '- procedure
                     tmp = "Update Visit_Procs"
                     tmp = tmp & " Set Proc_Start = " & Prep_Fld(.Admin_Time)
                     tmp = tmp & ", Proc_End = " & Prep_Fld(Add_Time(.Admin_Time, CShort(duration)))
                     If PRN OrElse .Admin_Time > 0 Then
                        newVal = .ReasonMissed
                        newVal = newVal & " (" & Get_Proc_Name(.Med_No) & " @ " & FmtTime(.Admin_Time) & ")"
                     Else
                        newVal = "Missed Procedure: " & .ReasonMissed
                        newVal = newVal & " (" & Get_Proc_Name(.Med_No) & " @ " & FmtTime(.Sched_Time) & ")"
                     End If
                     tmp = tmp & ", Notes = " & Prep_Fld(newVal, 255S)
                     tmp = tmp & " Where Student_Key = " & .Student_Key.ToString
                     tmp = tmp & " And Visit_No = " & .Visit_No.ToString
                     tmp = tmp & " And Revision_No = 0" _
                                 & " And Proc_No = " & .Med_No.ToString _
                                 & " And Seq_No = " & .Seq_No.ToString
                  Else
                     tmp = "Update Visit_Meds"
                     tmp = tmp & " Set Med_Time = " & Prep_Fld(.Admin_Time)
                     If PRN OrElse .Admin_Time > 0 Then
                        newVal = .ReasonMissed & " (" & .Med_Name & ", " & .Strength
                        newVal = newVal & " [" & .Dosage & " @ " & FmtTime(.Admin_Time) & "])"
                     Else
                        newVal = "Missed Med: " & .ReasonMissed & " (" & .Med_Name & ", " & .Strength
                        newVal = newVal & " [" & .Dosage & " @ " & FmtTime(.Sched_Time) & "])"
                     End If
                     tmp = tmp & ", Interventions = " & Prep_Fld(newVal, 255S)
                     tmp = tmp & " Where Student_Key = " & .Student_Key.ToString
                     tmp = tmp & " And Visit_No = " & .Visit_No.ToString
                     tmp = tmp & " And Revision_No = 0" _
                        & " And Med_Key = " & .Med_Key.ToString _
                        & " And Med_No = " & .Med_No.ToString
                  End If
               End With

               pntr = 15
               If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:Update_Visit_Rec-Run SQL update command on Visit_Meds")
               DB_Access.Transaction("Begin")
               pntr = 16
               DB_Access.Run_SQL_Cmd(NA_Globals.DBType, tmp)
               If sched.Med_Key = -1 Then
                  TblsUpdated.DB_AddRec(TblsUpdated.Cre8Rec(sched.Student_Key, "Visit_Procs", "Updated in Day's Meds/Procs"))
               Else
                  TblsUpdated.DB_AddRec(TblsUpdated.Cre8Rec(sched.Student_Key, "Visit_Meds", "Updated in Day's Meds/Procs"))
               End If

               '-***Update the actual med administration time and note in the visit record
               tmp = "Update Visit_Log"
               If PRN Then
                  pntr = 17
                  tmp = tmp & " Set Time_In = " & Prep_Fld(1200)    '* Allow PRN meds to be moved
                  '-later, in the event of a visit "split", the med record should be "adjusted"
                  tmp = tmp & ", Time_Out = " & Prep_Fld(1200)
                  tmp = tmp & ", Notes = " & Prep_Fld("Recorded on Day's Meds form.", 255S)
                  tmp = tmp & ", ShortDescrip = " & Prep_Fld(sched.ReasonMissed & " (" & PRN_Proc_Name & ")", 255S)
               ElseIf sched.Admin_Time > 0 Then
                  pntr = 18
                  If sched.Med_Key = -1 Then     '- procedures record different information
                     tmp = tmp & " Set Time_In = " & Prep_Fld(sched.Admin_Time)
                     tmp = tmp & ", Time_Out = " & Prep_Fld(Add_Time(sched.Admin_Time, CShort(duration)))
                     tmp = tmp & ", Notes = " & Prep_Fld("Recorded on Day's Procedures form.", 255S)
                     tmp = tmp & ", ShortDescrip = " _
                        & Prep_Fld(PRN_Proc_Name & " (" & Get_Proc_Name(sched.Med_No) & " @ " & FmtTime(sched.Sched_Time) & ")", 255S)
                  Else     '- daily medications have time in/prep/time out, then the administered time
                     tmp = tmp & " Set Time_In = " & Prep_Fld(Add_Time(sched.Admin_Time, CShort(-1)))
                     tmp = tmp & ", Time_Out = " & Prep_Fld(Add_Time(sched.Admin_Time, CShort(duration - 1)))
                     tmp = tmp & ", Notes = " & Prep_Fld("Recorded on Day's Meds form.", 255S)
                     tmp = tmp & ", ShortDescrip = " _
                        & Prep_Fld(PRN_Proc_Name & " (" & MedsLst_All.Get_Code(sched.Med_Key) & ", " & sched.Strength _
                              & " [" & sched.Dosage & " @ " & FmtTime(sched.Admin_Time) & "])", 255S)
                  End If
               Else
                  pntr = 19
                  tmp = tmp & " Set Time_In = 0"
                  tmp = tmp & ", Time_Out = 0"
                  newVal = "Missed Med: " & sched.ReasonMissed & " (" & sched.Med_Name & ", " & sched.Strength
                  newVal = newVal & " [" & sched.Dosage & " @ " & FmtTime(sched.Sched_Time) & "])"
                  tmp = tmp & ", Notes = " & Prep_Fld(newVal, 255S)
                  tmp = tmp & ", ShortDescrip = " & Prep_Fld(newVal, 255S)
               End If
               tmp = tmp & " Where Student_Key = " & sched.Student_Key.ToString _
                  & " And Visit_No = " & sched.Visit_No.ToString
               tmp = tmp & " And Revision_No = 0"
               pntr = 20
               If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:Update_Visit_Rec-Run SQL update command on Visit_Log")
               DB_Access.Run_SQL_Cmd(NA_Globals.DBType, tmp)
               TblsUpdated.DB_AddRec(TblsUpdated.Cre8Rec(sched.Student_Key, "Visit_Log", "Updated in Day's Meds/Procs"))
            Else     '- a prior day, so don't update anything.
               pntr = 21
               Return False
            End If

            pntr = 22
            ' One commit covers whichever branch ran above.
            DB_Access.Transaction("Commit")

         Catch ex As Exception
            If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:Update_Visit_Rec-Error updating visit record (location=" _
                     & pntr.ToString & ") - " & ex.Message)
            DB_Access.Transaction("Rollback")
            Throw
         End Try

         If sched.Med_Key > -1 Then
            ' Counts move only when the given status flips: given now but not before takes the
            ' dose off, and removed after being given puts it back. With MedCount_Get returning 2,
            ' a new dose passes -2 and a removal +2. PRN entries count as given.
            If ((PRN OrElse sched.Admin_Time > 0) AndAlso last_time = 0) OrElse
                  (sched.Admin_Time = 0 AndAlso last_time > 0) Then      '- given status of the med changed
               pntr = 23
               result_crnt = MedCount_Get(sched.Dosage)
               If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:Update_Visit_Rec-Get current med count from " & result_crnt.ToString)
               ' A dosage with no countable amount leaves the count alone.
               If result_crnt > 0 Then
                  pntr = 24
                  If sched.Admin_Time = 0 AndAlso last_time > 0 Then
                     result_crnt = -result_crnt
                  End If

                  '** Update the amount remaining
                  Dim med_No As Integer = sched.Med_No \ 10000
                  pntr = 25
                  Dim tmpTake As New MedGenerals()
                  If CShort(tmpTake.Get_Meds(sched.Student_Key, sched.Med_Key, med_No)) > 0 Then
                     pntr = 26
                     curtLevel = MedCount_Upd(sched.Student_Key, tmpTake(0).Med_Key, tmpTake(0).Med_No, -result_crnt,
                                           sched.Current_Level, cur_Date, "Updated From DaysMedsProcs_2")
                     If uiTrace = True Then
                        Logit.LogMulti("DaysMedsProcs:Update_Visit_Rec: Start count = " & sched.Current_Level.ToString &
                             "; end count = " & curtLevel.ToString)
                     End If
                     ' out_CurLvl is set only when the count changed. Procedures get 0.
                     out_CurLvl = curtLevel     '- set the reference variable
                  Else
                     Logit.LogMulti("DaysMedsProcs:Update_Visit_Rec: No meds found to update counts.")
                  End If   '- Found in Medications table
               End If   '- Decimal Zero
            End If   '- given status changed
         ElseIf sched.Med_Key = -1 Then
            '** real procedure, not a med ... no counts to change.
            out_CurLvl = 0
         End If
         pntr = 27
         If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:Update_Visit_Rec-search for open Visits form to update daily log")
         Try
            Dim vID As Integer = Get_Form_Index("Visits")
            '** An update to log file is "cleared up" on the receiving form when it goes
            '   to the front. So notify the StudAttendance form so that it can requery.
            If vID <> -1 Then
               pntr = 28
               CType(My.Application.Windows(vID), Visits)("Daly") = sched.Student_Key.ToString
            End If
         Catch ex As Exception
            ' Failures while telling other windows are only logged; the visit is already
            ' committed.
            If uiTrace = True Then
               Logit.LogMulti("DaysMedsProcs:Update_Visit_Rec-Error updating Visits form (location=" & pntr.ToString &
                  "): " & ex.Message)
            End If
         End Try
         Try
            pntr = 29
            Dim mDx As Integer
            For mDx = 0 To My.Application.Windows.Count - 1
               If My.Application.Windows(mDx).Name = "StudentInfo" Then
                  Dim tmpFrm As RenneFen.StudentInfo = My.Application.Windows(mDx)
                  If uiTrace = True Then Logit.LogMulti("VisitDtl:VisitDtl_FormClosing-Notify Student Info Form of meds/visit")
                  If tmpFrm.Remote_Cmd = sched.Student_Key.ToString Then
                     tmpFrm.Remote_Cmd = "UpdV"
                     tmpFrm.Remote_Cmd = "Meds"
                     Exit For
                  End If
                  tmpFrm = Nothing
               End If
            Next
         Catch ex As Exception
            If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:Update_Visit_Rec-Error updating StudentInfo form (location=" & pntr.ToString &
               "): " & ex.Message)
         End Try
         pntr = 30
         If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:Update_Visit_Rec-Exiting procedure")
      Catch ex As Exception
         If uiTrace = True Then Logit.LogMulti("DaysMedsProcs:Update_Visit_Rec-Failed to add in visit/medication record")
         rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Abort, 235334,
                                       "Error updating data to database (location=" & pntr.ToString & ").", ex,
                                       "No remedy is available.", "DaysMedsProcs.Update_Visit_Rec")
         If rethrow = True Then Throw
         Return False
      End Try

      Return True
   End Function
End Class
