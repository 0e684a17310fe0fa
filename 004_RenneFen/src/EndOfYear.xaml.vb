' A WPF window that runs a fixed set of end-of-school-year jobs, each chosen with a checkbox. The
' jobs are: archiving students of one grade to a text file, clearing teacher keys and two custom
' dates, closing out open medication doses and procedures, backing up the stand-alone database,
' and saving the next school year's start date. Loaded sets the default checks, hides rows for
' unnamed custom dates, builds the backup file name and proposes a start date one year after the
' recent one. cmd_Doit_Click then walks the tasks in order 0 to 6 and marks each one Success,
' Failure or Skipped. The location and size handlers record the window's geometry so that Closing
' can save it. Option Compare Text makes the string comparisons here ignore case.
Option Compare Text
Imports NAV4_DBAcc
Imports DorvaLor
Imports ProjStuf
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Public Class EndOfYear
  ''' <summary>
  ''' The four geometry fields are written only by Form_LocationChanged and Form_SizeChanged, and
  ''' EndOfYear_Closing saves them; any field whose event never fired is saved as 0.
  ''' </summary>
  Dim lastTop As Integer = 0
  Dim lastLeft As Integer = 0
  Dim lastHt As Integer = 0
  Dim lastWid As Integer = 0
  ''' <summary>
  ''' Set only in Loaded and only for the stand-alone user; otherwise it stays empty, and task 5 is
  ''' disabled so the backup step never reads it.
  ''' </summary>
  Dim BU_File As String = ""
  ''' <summary>
  ''' Re-entry guard so that a second Closing event raised while the values are being saved returns
  ''' at once.
  ''' </summary>
  Private closingBusy As Boolean

  Public Sub New()
    MyBase.New()

    InitializeComponent()

    ' Uses the same "EndOfYear" key that EndOfYear_Closing passes to SetWindowValues.
    Call SetWindow("EndOfYear", Me)

    BU_File = ""

    ' Display what is desired in this window.
    DisplayInfo.Text = "Select the options you want done."

    ' Make all grade levels available to be selected.
    Call cbo_Load_from_INI(NA_Globals.DBType, cbo_Grade, "Grade_Level")

  End Sub

#Region "Form Controls"
  Private Sub EndOfYear_Closing(sender As Object, e As CancelEventArgs) Handles MyClass.Closing
    If closingBusy Then Return
    Try
      closingBusy = True
      Call SetWindowValues("EndOfYear", lastHt, lastWid, lastTop, lastLeft)
    Catch ex As Exception
      If uiTrace Then Logit.LogMulti("EndOfYear.FormClosing: Error - " & ex.Message)
    Finally
      closingBusy = False
    End Try
  End Sub

  Private Sub EndOfYear_Loaded(sender As Object, e As RoutedEventArgs) Handles MyClass.Loaded
    Dim btnName As String
    '---------------------------------------------------------------------------------------------------
    ' Set the checkbox items
    chk_Task_0.IsChecked = True
    ' Tasks 0, 1, 4 and 6 start checked. Setting IsChecked raises chk_Task_Checked when the value
    ' changes, so the grade box and the start date box are unlocked to match.
    chk_Task_1.IsChecked = True
    chk_Task_6.IsChecked = True
    chk_Task_4.IsChecked = True

    ' Set the grade value to the last grade. This should be 12.
    If cbo_Grade.Items.Count > 0 Then cbo_Grade.SelectedIndex = cbo_Grade.Items.Count - 1

    ' If these dates are blank, then do not display them.
    btnName = NA_Globals.Custom_Date_Name
    If btnName.Length = 0 Then
      ' A star height of 0 collapses grid row 4 and hides the custom date task, but its checkbox
      ' still takes part in the Doit loop through its IsChecked state.
      grd_Tasks.RowDefinitions(4).Height = New GridLength(0, GridUnitType.Star)
    Else
      chk_Task_2.Content = "Reset '" & btnName & "' for all students -- to be blank"
    End If
    ' The name is trimmed, so a name of only spaces counts as blank and hides row 5.
    btnName = clsListParams.Value("Global", "Custom_Date2").Trim
    If btnName.Length = 0 Then
      grd_Tasks.RowDefinitions(5).Height = New GridLength(0, GridUnitType.Star)
    Else
      chk_Task_3.Content = "Reset '" & btnName & "' for all students -- to be blank"
    End If

    ' If this is the stand alone program, then include the backup of the database
    If CurrentUser = UserType.StandAlone Then
      ' Specific to the stand alone database backup file.
      btnName = Get_ParmVal(ProjStuf.NA_Globals.ConnectionStringMain, "Initial Catalog", ";")
      ' dbSaveLocation's result is joined directly to "EndOfYear" plus the two-digit year, with no
      ' separator or extension added; a year ending in 25 gives a name ending in "EndOfYear25".
      btnName = dbSaveLocation(btnName)
      BU_File = btnName & "EndOfYear" & (Date.Today.Year Mod 100).ToString("00")
      btnName = "Back up database (to " & BU_File & ")"
      chk_Task_5.Content = btnName
    Else
      ' Use the default database backup file.
      btnName = "Back up database"
      chk_Task_5.Content = btnName
      ' Outside stand-alone mode the backup task is disabled and unchecked, so in the Doit loop it
      ' always ends as Skipped.
      chk_Task_5.IsEnabled = False
      chk_Task_5.IsChecked = False
    End If

    ' Set the next school year
    txt_StartDate.Text = Get_RecentStartDate().AddYears(1).ToString("M/dd/yy")

    ' Initialize the labels
    lbl_Outcome_0.Content = ""
    lbl_Outcome_1.Content = ""
    lbl_Outcome_2.Content = ""
    lbl_Outcome_3.Content = ""
    lbl_Outcome_4.Content = ""
    lbl_Outcome_5.Content = ""
    lbl_Outcome_6.Content = ""
  End Sub

  Private Sub Form_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
    ' Top is a Double, so Mod gives a Double that is rounded on conversion to Integer. A Top of
    ' 12345.6 becomes 2345.6 and then 2346; a negative Top such as -20 stays -20.
    lastTop = Me.Top Mod 10000
    lastLeft = Me.Left Mod 10000
  End Sub

  Private Sub Form_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles Me.SizeChanged
    ' Same reduction and rounding as for the location, applied to the rendered height and width.
    lastHt = Me.ActualHeight Mod 10000
    lastWid = Me.ActualWidth Mod 10000
  End Sub

  Private Sub Form_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles MyClass.PreviewKeyDown
    Try
      ' The Modifiers test is an equality, so only Ctrl+Enter with no other modifier is swallowed
      ' with a beep; Ctrl+Shift+Enter passes through.
      If e.KeyboardDevice.Modifiers = ModifierKeys.Control AndAlso e.Key = Key.Enter Then
        SoundBeep()
        e.Handled = True
      End If
    Catch ex As Exception
      Call Put2LogFile("EndOfYear_PreviewKeyDown: Error - " & ex.Message)
    End Try
  End Sub

  ''' <summary>
  ''' rslt uses 0 for success and -1 for failure, and -999 only in task 0 when the grade is out of
  ''' range. Each task sets its label to "Processing" first; if HandleError asks for a rethrow, the
  ''' outer Catch stops the remaining tasks and that label stays at "Processing".
  ''' </summary>
  Private Sub cmd_Doit_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Doit.Click
    Dim idx As Integer, rslt As Integer
    ' doneCnt counts the checked tasks; when it stays 0 the prompt after the loop is shown
    ' instead of any work.
    Dim GradeTrans As Short, doneCnt As Integer = 0
    Dim MsgText As String
    Dim AryList As String
    Dim strSQL As String, whereSchool As String
    ' This is the value written into both custom date columns, after formatting by Prep_Fld; the
    ' checkbox text calls the result blank.
    Const dtpErr As Date = #1/1/1900#

    Me.Cursor = Cursors.Wait
    Try
      For idx = 0 To 6
        Select Case idx
          Case 0 ' Archive students
            If chk_Task_0.IsChecked Then
              doneCnt += 1
              lbl_Outcome_0.Content = "Processing"
              GradeTrans = Convert_Grade(cbo_Grade.Text)
              ' Only converted grades from -3 to 12 inclusive are archived; a value such as -4 or
              ' 13 gives -999 and the label reads Skipped, not Failure.
              If GradeTrans > -4 AndAlso GradeTrans < 13 Then
                ' Get the list of students to archive
                AryList = Student_List_in_Grade(GradeTrans, False)
                If AryList.Length > 0 Then
                  ' The file name depends only on the two-digit year, so running again in the same
                  ' year targets the same archive file.
                  MsgText = uiAppPath_data & "Backup\Archive_EndOfYear" & (Date.Today.Year Mod 100).ToString("00") & ".txt"
                  If Export_Students(AryList, MsgText, "Yes") Then
                    rslt = 0 ' Success
                  Else
                    rslt = -1 ' Error was encountered in the archive.
                  End If
                Else
                  MsgText = "Program could not find any students to archive."
                  Call ShowMsg(MsgText, "No Students Archived")
                  ' An empty student list counts as Failure after the message, not as Skipped.
                  rslt = -1  ' No students were selected for archiving.
                End If
              Else
                rslt = -999 ' A grade was not selected to be archived.
              End If
              If rslt = 0 Then
                lbl_Outcome_0.Content = "Success"
                lbl_Outcome_0.Foreground = brush_Top
              ElseIf rslt = -999 Then
                lbl_Outcome_0.Content = "Skipped"
                lbl_Outcome_0.Foreground = brush_Border
              Else
                lbl_Outcome_0.Content = "Failure"
                lbl_Outcome_0.Foreground = brush_Error
              End If
            Else
              lbl_Outcome_0.Content = "Skipped"
              lbl_Outcome_0.Foreground = brush_Border
            End If
          Case 1 ' Reset the teacher keys
            If chk_Task_1.IsChecked Then
              doneCnt += 1
              lbl_Outcome_1.Content = "Processing"
              strSQL = "Update Students Set Teacher_Key = -1"
              whereSchool = allSchls.SQL_WhichSchool
              ' When SQL_WhichSchool returns an empty string, the Update has no Where clause and
              ' changes every Students row.
              If whereSchool.Length > 0 Then
                strSQL = strSQL & " Where " & whereSchool
              End If
              Try
                DB_Access.Run_SQL_Cmd(NA_Globals.DBType, strSQL)
                rslt = 0
              Catch ex As Exception
                rslt = -1
                ' HandleError decides whether the exception goes on; if it is rethrown, the outer
                ' Catch reports it and the remaining tasks do not run.
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Retry, 235280, "Error updating Teacher information.", ex, "No remedy is available.", "EndOfYear.cmd_Doit_Click")
                If rethrow Then Throw
              End Try
              If rslt = 0 Then
                lbl_Outcome_1.Content = "Success"
                lbl_Outcome_1.Foreground = brush_Top
              Else
                lbl_Outcome_1.Content = "Failure"
                lbl_Outcome_1.Foreground = brush_Error
              End If
            Else
              lbl_Outcome_1.Content = "Skipped"
              lbl_Outcome_1.Foreground = brush_Border
            End If
          Case 2 ' Student Custom Date
            If chk_Task_2.IsChecked Then
              doneCnt += 1
              lbl_Outcome_2.Content = "Processing"
              strSQL = "Update Students Set Custom_Date = "
              ' Prep_Fld turns the 1/1/1900 constant into the SQL literal for the new value.
              strSQL &= Prep_Fld(dtpErr)
              whereSchool = allSchls.SQL_WhichSchool
              If whereSchool.Length > 0 Then
                strSQL = strSQL & " Where " & whereSchool
              End If
              Try
                DB_Access.Run_SQL_Cmd(NA_Globals.DBType, strSQL)
                rslt = 0
              Catch ex As Exception
                rslt = -1
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Retry, 235281, "Error updating Custom date information.", ex, "No remedy is available.", "EndOfYear.cmd_Doit_Click")
                If rethrow Then Throw
              End Try
              If rslt = 0 Then
                lbl_Outcome_2.Content = "Success"
                lbl_Outcome_2.Foreground = brush_Top
              Else
                lbl_Outcome_2.Content = "Failure"
                lbl_Outcome_2.Foreground = brush_Error
              End If
            Else
              lbl_Outcome_2.Content = "Skipped"
              lbl_Outcome_2.Foreground = brush_Border
            End If
          Case 3 ' Student Custom Date2
            If chk_Task_3.IsChecked Then
              doneCnt += 1
              lbl_Outcome_3.Content = "Processing"
              strSQL = "Update Students Set Custom_Date2 = "
              strSQL &= Prep_Fld(dtpErr)
              whereSchool = allSchls.SQL_WhichSchool
              If whereSchool.Length > 0 Then
                strSQL = strSQL & " Where " & whereSchool
              End If
              Try
                DB_Access.Run_SQL_Cmd(NA_Globals.DBType, strSQL)
                rslt = 0
              Catch ex As Exception
                rslt = -1
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Retry, 235281, "Error updating Custom date2 information.", ex, "No remedy is available.", "EndOfYear.cmd_Doit_Click")
                If rethrow Then Throw
              End Try
              If rslt = 0 Then
                lbl_Outcome_3.Content = "Success"
                lbl_Outcome_3.Foreground = brush_Top
              Else
                lbl_Outcome_3.Content = "Failure"
                lbl_Outcome_3.Foreground = brush_Error
              End If
            Else
              lbl_Outcome_3.Content = "Skipped"
              lbl_Outcome_3.Foreground = brush_Border
            End If
          Case 4 ' Archive Medication information
            If chk_Task_4.IsChecked Then
              doneCnt += 1
              lbl_Outcome_4.Content = "Processing"
              strSQL = "Update MedDoses"
              ' whereSchool is reused here to hold yesterday's date as a SQL literal, not a school
              ' filter, and this Update has no school restriction. Any EndDate after yesterday,
              ' and any EndDate before 1/3/1900, is set to yesterday.
              whereSchool = Prep_Fld(Date.Today.AddDays(-1))
              strSQL = strSQL & " Set EndDate = " & whereSchool
              strSQL = strSQL & " Where EndDate > " & whereSchool
              strSQL = strSQL & " Or EndDate < " & Prep_Fld(#1/3/1900#)
              Try
                DB_Access.Run_SQL_Cmd(NA_Globals.DBType, strSQL)
                rslt = 0
              Catch ex As Exception
                rslt = -1
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Retry, 235282, "Error archiving medication information.", ex, "No remedy is available.", "EndOfYear.cmd_Doit_Click")
                If rethrow Then Throw
              End Try
              ' The Procedures update runs only if the MedDoses update succeeded, and its own
              ' result decides the task's label.
              If rslt = 0 Then
                strSQL = "Update Procedures"
                strSQL = strSQL & " Set ToDate = " & whereSchool
                ' Single quotes in the initials are doubled so they stay inside the SQL string
                ' literal; ChangeDate is written as text in yyyy/MM/dd HH:mm:ss form.
                strSQL = strSQL & ", Changed_By = '" & NA_Users(curUser).Initials.Replace("'", "''") & "'"
                strSQL = strSQL & ", ChangeDate = '" & Date.Now.ToString("yyyy/MM/dd HH:mm:ss") & "'"
                strSQL = strSQL & " Where ToDate > " & whereSchool
                strSQL = strSQL & " Or ToDate < " & Prep_Fld(#1/3/1900#)
                Try
                  DB_Access.Run_SQL_Cmd(NA_Globals.DBType, strSQL)
                  rslt = 0
                Catch ex As Exception
                  rslt = -1
                  rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Retry, 235282, "Error archiving procedure information.", ex, "No remedy is available.", "EndOfYear.cmd_Doit_Click")
                  If rethrow Then Throw
                End Try
              End If
              If rslt = 0 Then
                lbl_Outcome_4.Content = "Success"
                lbl_Outcome_4.Foreground = brush_Top
              Else
                lbl_Outcome_4.Content = "Failure"
                lbl_Outcome_4.Foreground = brush_Error
              End If
            Else
              lbl_Outcome_4.Content = "Skipped"
              lbl_Outcome_4.Foreground = brush_Border
            End If
          Case 5 ' Backup Database
            If chk_Task_5.IsChecked Then
              doneCnt += 1
              lbl_Outcome_5.Content = "Processing"
              rslt = 0
              ' An existing file of the same name is removed first. A nonzero result from Kill_Rpt
              ' marks the task as Failure, and no backup is attempted.
              If IO.File.Exists(BU_File) Then rslt = Kill_Rpt(BU_File)
              If rslt = 0 Then
                ' Only perform this function on the stand alone program.
                strSQL = Get_ParmVal(NA_Globals.ConnectionStringMain, "Initial Catalog", ";")
                If SQLBackup(strSQL, BU_File) Then
                  lbl_Outcome_5.Content = "Success"
                  lbl_Outcome_5.Foreground = brush_Top
                Else
                  lbl_Outcome_5.Content = "Failure"
                  lbl_Outcome_5.Foreground = brush_Error
                End If
              Else
                lbl_Outcome_5.Content = "Failure"
                lbl_Outcome_5.Foreground = brush_Error
              End If
            Else
              lbl_Outcome_5.Content = "Skipped"
              lbl_Outcome_5.Foreground = brush_Border
            End If
          Case 6 ' Setup next School year
            If chk_Task_6.IsChecked Then
              doneCnt += 1
              lbl_Outcome_6.Content = "Processing"
              strSQL = txt_StartDate.Text
              If strSQL.Length > 0 Then
                If Date_Chk(strSQL, 3, "M/dd/yyyy") Then
                  ' The date must pass Date_Chk and must not be earlier than one year before
                  ' today; a date 13 months in the past fails.
                  If CDate(strSQL) < Date.Today.AddYears(-1) Then
                    rslt = -1
                  Else
                    ' The value is saved only for administrators, or when the StartDate source is
                    ' 1. Otherwise nothing is written, yet rslt is still 0 and the label shows
                    ' Success.
                    If NA_Globals.IsAdministrator OrElse INILists.GetSource("Global:StartDate") = 1 Then
                      DB_Access.Put_to_Lists(INILists.GetSource("Global:StartDate"), "Global", "StartDate", strSQL)
                      NA_Globals.StartDate = CDate(strSQL)
                    End If
                    rslt = 0 ' Successful
                  End If
                Else
                  rslt = -1 ' failure
                End If
              Else
                rslt = -1 ' failure
              End If
              If rslt = 0 Then
                lbl_Outcome_6.Content = "Success"
                lbl_Outcome_6.Foreground = brush_Top
              Else
                lbl_Outcome_6.Content = "Failure"
                lbl_Outcome_6.Foreground = brush_Error
              End If
            Else
              lbl_Outcome_6.Content = "Skipped"
              lbl_Outcome_6.Foreground = brush_Border
            End If
        End Select
      Next idx
      ' This check runs after the loop, so when nothing is checked every label already reads
      ' Skipped before the prompt appears.
      If doneCnt = 0 Then
        MsgText = "Please place a check mark next to all the tasks you want to perform."
        Call ShowMsg(MsgText, "No Tasks Selected")
        Return
      End If
    Catch ex As Exception
      If uiTrace Then Logit.LogMulti("EndOfYear.cmd_DoIt_Click: Error - " & ex.Message)
      MsgText = "An error stopped the remaining tasks: " & ex.Message
      Call ShowMsg(MsgText, "End of Year Tasks Stopped")
    Finally
      ' Runs on every exit path, including the Return above, so the wait cursor is always
      ' restored.
      Me.Cursor = Cursors.Arrow
    End Try
  End Sub

  Private Sub cmd_Exit_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Exit.Click
    Call Me.Close()
  End Sub

  Private Sub Check_KeyPress_Date(sender As Object, e As TextCompositionEventArgs) Handles txt_StartDate.PreviewTextInput
    ' Filters the characters typed into the start date box before they reach the text.
    Call KeypressValidate_Date(sender, e)
  End Sub

  Private Sub txt_Date_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles txt_StartDate.MouseDoubleClick
    ' I suppose the user wants the today's date in the field.
    If txt_StartDate.IsReadOnly Then Return
    ' The read-only test above means this works only while task 6 is checked.
    txt_StartDate.Text = Date.Today.ToString("M/dd/yy")
  End Sub

  Private Sub txt_MouseUp(sender As Object, e As DependencyPropertyChangedEventArgs) Handles txt_StartDate.IsMouseCaptureWithinChanged
    ' Despite the handler's name, it runs whenever mouse capture inside the start date box
    ' changes.
    Call MouseClickInTextbox(CType(sender, TextBox))
  End Sub

  Private Sub txt_StartDate_GotFocus(sender As Object, e As RoutedEventArgs) Handles txt_StartDate.GotFocus
    ' Display what is expected in this field.
    DisplayInfo.Text = "Enter the beginning date for the upcoming school year."
  End Sub

  Private Sub txt_StartDate_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_StartDate.PreviewLostKeyboardFocus
    ' A read-only box means task 6 is unchecked, so its text is left unvalidated.
    If txt_StartDate.IsReadOnly Then Return
    ' Determine the start date for the upcoming school year.
    Dim dtp As String
    Dim dt As Date
    dtp = txt_StartDate.Text
    If dtp.Length = 0 Then
      ' Display the program start date
      txt_StartDate.Text = NA_Globals.StartDate.ToString("M/dd/yy")
    Else
      ' Validate the date
      If Date_Chk(dtp, 3, "M/dd/yyyy") Then
        ' The literal text "1/01/1900", like empty text, falls back to the program's current start
        ' date.
        If dtp.Length = 0 OrElse dtp = "1/01/1900" Then
          ' Display the program start date
          txt_StartDate.Text = NA_Globals.StartDate.ToString("M/dd/yy")
        Else
          dt = CDate(dtp)
          ' Dates before 1/3/2000 also fall back. Later dates are rewritten in M/dd/yy form, so a
          ' one-digit day is zero-padded and the year is cut to two digits.
          If dt >= #1/3/2000# Then
            ' Display the date
            txt_StartDate.Text = CDate(dtp).ToString("M/dd/yy")
          Else
            ' Display the program start date
            txt_StartDate.Text = NA_Globals.StartDate.ToString("M/dd/yy")
          End If
        End If
      Else
        ' Display the program start date
        txt_StartDate.Text = NA_Globals.StartDate.ToString("M/dd/yy")
        ' Invalid text is replaced and focus is pulled back to the box, so the user sees the
        ' correction at once.
        txt_StartDate.Focus()
      End If
    End If
  End Sub

  Private Sub cbo_PreviewTextInput(sender As Object, e As TextCompositionEventArgs) Handles cbo_Grade.PreviewTextInput
    ' chk_cbo_Input screens the characters typed into the grade combo box.
    Call chk_cbo_Input(sender, e)
  End Sub

  Private Sub cbo_Grade_GotFocus(sender As Object, e As RoutedEventArgs) Handles cbo_Grade.GotFocus
    ' Display what is expected in this field.
    DisplayInfo.Text = "This is the grade that you want to archive."
  End Sub

  Private Sub chk_Task_Checked(sender As Object, e As RoutedEventArgs) Handles chk_Task_0.Checked, chk_Task_1.Checked, chk_Task_2.Checked, chk_Task_3.Checked, chk_Task_4.Checked, chk_Task_5.Checked, chk_Task_6.Checked
    Dim idx As Integer
    Dim obj As CheckBox = Nothing

    ' ResolveControlIndex gives the checkbox's task index, or -1 for a sender it cannot match,
    ' which is ignored.
    idx = ResolveControlIndex(sender, obj)
    If idx = -1 Then Return
    Select Case idx
      Case 0 ' Grade to archive
        ' Only tasks 0 and 6 have inputs of their own; checking one unlocks its grade box or start
        ' date box.
        cbo_IsReadOnly(cbo_Grade, False)
      Case 6 ' Student start date
        txt_StartDate.IsReadOnly = False
    End Select
  End Sub

  Private Sub chk_Task_GotFocus(sender As Object, e As RoutedEventArgs) Handles chk_Task_0.GotFocus, chk_Task_1.GotFocus, chk_Task_2.GotFocus, chk_Task_3.GotFocus, chk_Task_4.GotFocus, chk_Task_5.GotFocus, chk_Task_6.GotFocus
    ' Display what is expected in this field.
    DisplayInfo.Text = "Put a check in this box if you want this task performed."
  End Sub

  Private Sub chk_Task_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_Task_0.Unchecked, chk_Task_1.Unchecked, chk_Task_2.Unchecked, chk_Task_3.Unchecked, chk_Task_4.Unchecked, chk_Task_5.Unchecked, chk_Task_6.Unchecked
    Dim idx As Integer
    Dim obj As CheckBox = Nothing

    ' Mirror of chk_Task_Checked: unchecking task 0 or task 6 locks its input again, which also
    ' stops the start date validation and double-click fill.
    idx = ResolveControlIndex(sender, obj)
    If idx = -1 Then Return
    Select Case idx
      Case 0 ' Grade to archive
        cbo_IsReadOnly(cbo_Grade, True)
      Case 6 ' Student start date
        txt_StartDate.IsReadOnly = True
    End Select
  End Sub
#End Region

End Class
