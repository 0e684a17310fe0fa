Option Compare Text

Imports System.Windows
Imports System.Windows.Controls

Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.CntrlHelpers
Imports sRpt = DorvaLor.Share_Rpts

Partial Public Class StudentInfo
  Inherits Window


#Region "Screening Value Validation Code"

  Private Sub txt_ImmNotes_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_ImmNotes.PreviewLostKeyboardFocus
    If (cur_stud Is Nothing) OrElse (cur_stud.Student_Key < 1) Then Return                            'No Student selected
    If (Me.txt_ImmNotes.Tag Is Nothing) Then Return                                                   'No response list index stored in tag
    If (Me.txt_ImmNotes.IsReadOnly = True) Then Return                                                'No data entry allowed
    Dim si As String = txt_ImmNotes.Tag.ToString.Trim                                                 'Fetch the response list index from the tag
    If (si.Length = 0) Then Return
    ' ParseInt falls back to -1, so a non-numeric tag is rejected by the next check along with
    ' zero and negatives.
    Dim ri As Short = ParseInt(si, -1)
    If (ri < 1) Then Return
    Dim val As String

    Try
      val = txt_ImmNotes.Text.Trim
      Update_ImmNotes(ri, val)
    Catch ex As Exception
      ' The failure goes to the shared handler with ErrActions.Record, and its return value
      ' decides whether the exception is rethrown.
      rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.Record,
                                235536, "Error saving student immunization notes to database.",
                                ex, "No remedy is available.", "StudentInfo:txt_ImmNotes_Validating")
      If rethrow Then Throw
    End Try
  End Sub

#Region "txt_BloodPress_0/1 - Acanthosis Blood Pressure Action Handlers"

  Private Sub txt_BloodPress_GotKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) _
      Handles txt_BloodPress_0.GotKeyboardFocus, txt_BloodPress_1.GotKeyboardFocus
    Dim t_box As TextBox = Nothing
    ' ResolveControlIndex returns the box's index and fills t_box. Any index outside 0 and 1
    ' leaves the event untouched.
    Dim ctrl_indx As Integer = sRpt.ResolveControlIndex(sender, t_box)
    Select Case ctrl_indx
      Case 0, 1
      Case Else
        Return
    End Select
    GotFocusTasks(t_box)
    e.Handled = True
    If (ctrl_indx = 0) Then
      DisplayInfo.Text = "Enter the student's systolic blood pressure reading."
    Else
      DisplayInfo.Text = "Enter the student's diastolic blood pressure reading."
    End If
  End Sub

  Private Sub txt_BloodPress_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) _
       Handles txt_BloodPress_0.PreviewLostKeyboardFocus, txt_BloodPress_1.PreviewLostKeyboardFocus
    If (StartUp_Shutdown) Then Return
    If (prog_ctrl) Then Return
    If (StudentSelected() = False) Then Return
    ' Static keeps one flag for both boxes across calls. It blocks a nested pass while one is
    ' running, and the Finally clears it even when an exception ends the pass.
    Static busy As Boolean

    If (busy) Then Return
    Dim t_box As TextBox = Nothing
    Dim ctrl_indx As Integer = sRpt.ResolveControlIndex(sender, t_box)
    Select Case ctrl_indx
      Case 0, 1
      Case Else
        Return
    End Select
    If (t_box.IsReadOnly = True) Then Return

    Dim sys_val As String                                             'Text value for systolic reading
    Dim dias_val As String                                            'Text value for diastolic reading
    Dim hlight_indx As Integer                                        'Index value for "highlighted" item (i.e. closest date)
    Dim who_pos As Integer                                            'String position of "the - who" token within the notes
    Dim active_scrn As NAV4_DBAcc.Screening                             'The active screening object
    Dim sys_num As Integer                                            'The numeric systolic reading
    Dim dias_num As Integer                                           'The numeric diastolic reading
    Dim related_bp As String


    Try
      busy = True
      sys_val = SharedFns.BTZ(t_box.Text.Trim)
      If (ctrl_indx = 0) Then
        'Dbl-check the value entered - it must be between 40 and 230...
        If (Chk_Integer_Range(t_box, 40, 230, True) = False) Then     'Invalid value
          t_box.Text = ""
          ' Marking PreviewLostKeyboardFocus handled cancels the focus change, so focus stays in
          ' the cleared box until a valid value is entered.
          e.Handled = True
          Return
        End If
      Else                                                            'Diastolic reading
        'Dbl-check the value entered - it must be between 30 and 130...
        If (Chk_Integer_Range(t_box, 30, 130, True) = False) Then     'Invalid value
          t_box.Text = ""
          e.Handled = True
          Return
        End If
      End If

      'Combine the two values into a single string
      If (sys_val.Length = 0) Then sys_val = "0"                      'Set to zero to simplify value combination processing
      ' dias_num first holds the value of whichever box lost focus. On the systolic path it is
      ' moved to sys_num and then refilled from the diastolic box.
      dias_num = ParseInt(sys_val)                                    'Convert to numeric value
      If (ctrl_indx = 0) Then                                         'Systolic processing
        If (dias_num = 0) Then t_box.Text = ""                        'Clean up any non-numeric field value
        dias_val = txt_BloodPress_1.Text.Trim                         'Fetch the diastolic reading for reference
        sys_num = dias_num
        dias_num = ParseInt(dias_val, 0)                              'Convert the diastolic reading to a number for comparison
      Else                                                            'Diastolic processing
        If (dias_num = 0) Then t_box.Text = ""                        'Clean up any non-numeric field value
        ' "###0" turns zero into "0", so on this path dias_val is never empty.
        dias_val = dias_num.ToString("###0")                          'Normalize the value
        sys_val = txt_BloodPress_0.Text.Trim                          'Fetch the systolic reading for reference
        sys_num = ParseInt(sys_val, 0)                                'Convert the systolic reading to a number for comparison
      End If

      If (sys_val.Length = 0) AndAlso (dias_val.Length = 0) Then      'No reading entered
        sys_val = "0/0"
      Else
        ' The order check only runs when both halves are above zero, so a half-entered reading is
        ' accepted.
        If (sys_num > 0) AndAlso (dias_num > 0) AndAlso (dias_num > sys_num) Then 'Invalid entry situation - diastolic reading exceeds systolic reading
          sys_val = String.Concat("The diastolic value must be smaller than the systolic value.", CRLF)
          sys_val &= "Please correct."
          ShowMsg(sys_val, "Invalid Blood Pressure entry")
          t_box.Text = ""
          e.Handled = True
          Return
        End If
        sys_val = String.Concat(sys_val, "/", dias_val)               'Assemble the new value for "the record"
      End If

      active_scrn = Get_CurrentScreening()                            'Create a screening object for current data
      If (Not (active_scrn.Screening_Type = "Blood Press")) Then
        ' Handled here also keeps focus in the box when the current screening is not a
        ' blood-pressure one, and nothing is saved.
        e.Handled = True
        Return
      End If

      ' An unchanged value returns before the record is marked dirty or the grid refreshed.
      If (active_scrn.Screening_Value = sys_val) Then Return

      active_scrn.Screening_Value = sys_val
      ' A return above 1 forces Result to "Fail" and Completed to False, and the two checkboxes
      ' are set to match the record.
      If (Update_BP_Stats(active_scrn, True) > 1) Then                'By creating this record, a pattern of blood pressure readings has been identified
        If (active_scrn.Result <> "Fail") Then
          active_scrn.Result = "Fail"
          chk_ScrnRes_Fail.IsChecked = True
        End If
        If (active_scrn.Completed = True) Then
          active_scrn.Completed = False
          chk_Disposition_0.IsChecked = False
        End If
      End If
      ' The measure is made to start with "Manual" while keeping any suffix from the first "+",
      ' e.g. "X+Y" becomes "Manual+Y". This decides which acanthosis link runs below.
      If (active_scrn.Screening_Measure.StartsWith("Manual") = False) Then
        If (active_scrn.Screening_Measure.Contains("+")) Then
          active_scrn.Screening_Measure = String.Concat("Manual", active_scrn.Screening_Measure.Substring(active_scrn.Screening_Measure.IndexOf("+"c)))
        Else
          active_scrn.Screening_Measure = "Manual"
        End If
      End If
      Add_Scrn_If_New(active_scrn)

      StudRecModified("Screenz") = True
      Update_ScreeningHistoryGrid()

      ' A measure with exactly one "+" rewrites the leading part of the linked acanthosis
      ' ExtraInfo, while a plain "Manual" measure writes the linked Condition instead. A measure
      ' with more "+" signs links nothing. A Visual acanthosis record is preferred over a Prior
      ' Treatment one.
      If (1 = sRpt.Count_Chars(active_scrn.Screening_Measure, "+")) Then
        hlight_indx = cur_stud.Screenz.GetClosestScreening(active_scrn.Screening_Date, 0, "Acanthosis", "Visual")
        If (hlight_indx < 0) Then
          hlight_indx = cur_stud.Screenz.GetClosestScreening(active_scrn.Screening_Date, 0, "Acanthosis", "Prior Treatment")
        End If
        If (hlight_indx > -1) Then                                    'A Visual or Prior Treatment acanthosis match was found
          related_bp = cur_stud.Screenz(hlight_indx).ExtraInfo        'Test for time reference in "the notes"
          ' Everything from the first "|" onward is kept, e.g. ExtraInfo "118/76|late" with
          ' sys_val "120/80" becomes "120/80|late". Without a "|" the whole ExtraInfo is replaced.
          who_pos = related_bp.IndexOf("|"c)
          If (who_pos = -1) Then
            related_bp = sys_val
          Else
            related_bp = String.Concat(sys_val, related_bp.Substring(who_pos))
          End If
          cur_stud.Screenz(hlight_indx).ExtraInfo = related_bp
          Update_ScreeningNotes(cur_stud.Screenz(hlight_indx), "Blood Pressure")
        End If
      ElseIf (active_scrn.Screening_Measure = "Manual") Then
        hlight_indx = cur_stud.Screenz.GetClosestScreening(active_scrn.Screening_Date, 0, "Acanthosis", "Visual")
        If (hlight_indx < 0) Then
          hlight_indx = cur_stud.Screenz.GetClosestScreening(active_scrn.Screening_Date, 0, "Acanthosis", "Prior Treatment")
        End If
        If (hlight_indx > -1) Then                                    'A Visual or Prior Treatment acanthosis match was found
          cur_stud.Screenz(hlight_indx).Condition = sys_val
          Update_ScreeningNotes(cur_stud.Screenz(hlight_indx), "Blood Pressure")
        End If
      End If
    Catch ex As Exception
    Finally
      busy = False
    End Try
  End Sub

#End Region

#Region "txt_BloodPressure_0/1_2,3 - Scoliosis Blood Pressure Action Handlers"

  Private Sub txt_BloodPressure_GotKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_BloodPressure_0.GotKeyboardFocus, txt_BloodPressure_1.GotKeyboardFocus, txt_BloodPressure_2.GotKeyboardFocus, txt_BloodPressure_3.GotKeyboardFocus
    Dim t_box As TextBox = Nothing
    Dim ctrl_indx As Integer = sRpt.ResolveControlIndex(sender, t_box)
    Select Case ctrl_indx
      Case 0, 1, 2, 3
      Case Else
        Return
    End Select
    GotFocusTasks(t_box)
    e.Handled = True

    Select Case ctrl_indx
      Case 0
        DisplayInfo.Text = "Enter the student's first systolic blood pressure reading."
      Case 1
        DisplayInfo.Text = "Enter the student's first diastolic blood pressure reading."
      Case 2
        DisplayInfo.Text = "Enter the student's second systolic blood pressure reading."
      Case 3
        DisplayInfo.Text = "Enter the student's second diastolic blood pressure reading."
    End Select
  End Sub

  Private Sub txt_BloodPressure_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) _
       Handles txt_BloodPressure_0.PreviewLostKeyboardFocus, txt_BloodPressure_1.PreviewLostKeyboardFocus,
               txt_BloodPressure_2.PreviewLostKeyboardFocus, txt_BloodPressure_3.PreviewLostKeyboardFocus
    If (StartUp_Shutdown) Then Return
    If (prog_ctrl) Then Return
    If (StudentSelected() = False) Then Return
    Static busy As Boolean

    If (busy) Then Return
    Dim t_box As TextBox = Nothing
    ' Boxes 0 and 2 hold systolic readings, boxes 1 and 3 diastolic ones, each checked against its
    ' own range.
    Dim ctrl_indx As Integer = sRpt.ResolveControlIndex(sender, t_box)
    Select Case ctrl_indx
      Case 0, 1, 2, 3
      Case Else
        Return
    End Select
    If (t_box.IsReadOnly = True) Then Return

    Dim sys_val As String                                             'Text value for systolic reading
    Dim dias_val As String                                            'Text value for diastolic reading
    Dim combined_val As String
    Dim extra_val As String                                           'New value for the extra info column
    Dim hlight_indx As Integer                                        'Index value for "highlighted" item (i.e. closest date)
    Dim active_scrn As NAV4_DBAcc.Screening                             'The active screening object
    Dim sys_num As Integer                                            'The numeric systolic reading
    Dim dias_num As Integer                                           'The numeric diastolic reading

    Try
      busy = True
      '+++++Validate the "new" field entry before attempting to process it
      If (ctrl_indx = 0) OrElse (ctrl_indx = 2) Then
        '+++++First half of a systolic/diastolic pairing
        'Dbl-check the value entered - it must be between 40 and 230...
        If (Chk_Integer_Range(t_box, 40, 230, True) = False) Then     'Invalid value
          t_box.Text = ""
          e.Handled = True
          Return
        End If
      Else
        '+++++Second half of a systolic/diastolic pairing
        'Dbl-check the value entered - it must be between 30 and 130...
        If (Chk_Integer_Range(t_box, 30, 130, True) = False) Then     'Invalid value
          t_box.Text = ""
          e.Handled = True
          Return
        End If
      End If

      'Combine the two values into a single string
      sys_val = t_box.Text.Trim
      If (sys_val.Length = 0) Then sys_val = "0"                      'Set to zero to simplify value combination processing
      dias_num = ParseInt(sys_val)                                    'Convert to numeric value
      If (ctrl_indx = 0) OrElse (ctrl_indx = 2) Then                  'First reading of the pairing
        If (dias_num = 0) Then t_box.Text = ""                        'Clean up any non-numeric field value
        ' The partner box is at ctrl_indx + 1 for a first reading (0 to 1, 2 to 3) and at
        ' ctrl_indx - 1 for a second one.
        dias_val = GetControl(Me.txt_BloodPressure_0, ctrl_indx + 1).Text.Trim 'Fetch the "paired reading" for reference
        sys_num = dias_num
        dias_num = ParseInt(dias_val, 0)                              'Convert the "paired reading" to a number for comparison
      Else                                                            'Second reading of the pairing
        If (dias_num = 0) Then t_box.Text = ""                        'Clean up any non-numeric field value
        dias_val = dias_num.ToString("###0")                          'Normalize the value
        sys_val = GetControl(Me.txt_BloodPressure_0, ctrl_indx - 1).Text.Trim  'Fetch the "paired reading" for reference
        sys_num = ParseInt(sys_val, 0)                                'Convert the "paired reading" to a number for comparison
      End If

      ' A zero or empty half becomes "", so a half-filled pair combines as "120/" or "/80" and a
      ' fully empty pair gives "".
      If (sys_val = "0") Then sys_val = ""                            'Reset to an empty string to facilitate boolean tests
      If (dias_val = "0") Then dias_val = ""

      If (sys_val.Length = 0) AndAlso (dias_val.Length = 0) Then      'No reading entered
        combined_val = ""
      Else
        If (sys_num > 0) AndAlso (dias_num > 0) AndAlso (sys_num < dias_num) Then 'Invalid entry situation - diastolic reading exceeds systolic reading
          sys_val = String.Concat("The diastolic value must be smaller than the systolic value.", CRLF)
          sys_val &= "Please correct."
          ShowMsg(sys_val, "Invalid Blood Pressure entry")
          t_box.Text = ""
          e.Handled = True
          Return
        End If
        combined_val = String.Concat(sys_val, "/", dias_val)          'Assemble the new value for "the record"
      End If

      active_scrn = Get_CurrentScreening()                            'Create a screening object for current data
      If (Not (active_scrn.Screening_Type = "Acanthosis")) Then
        e.Handled = True
        Return
      End If

      ' Boxes 0 and 1 store their pair in Condition, boxes 2 and 3 in ExtraInfo. Each pair also
      ' looks up a different BP record below.
      If (ctrl_indx < 2) Then                                         'Workbench screening blood pressure
        If (active_scrn.Condition = combined_val) Then Return 'No processing required - just exit
        active_scrn.Condition = combined_val
      Else                                                            'Report retrieval blood pressure
        If (combined_val.Length > 0) Then
          ' The match test is skipped for an empty value. Only the part of ExtraInfo before the
          ' first "|" is compared, so a half-cleared reading is still saved.
          If (active_scrn.ExtraInfo.Split("|"c)(0).Trim = combined_val) Then Return 'No processing required - just exit
        End If

        Dim vert_bar_pos As Integer = active_scrn.ExtraInfo.IndexOf("|"c)
        If (vert_bar_pos > -1) Then
          ' Only the part before the first "|" is replaced and the rest is trimmed, e.g. ExtraInfo
          ' "110/70| late" with combined_val "120/80" becomes "120/80|late". An empty combined_val
          ' leaves "|late".
          extra_val = String.Concat(combined_val, "|", String.Concat(active_scrn.ExtraInfo, " ").Substring(vert_bar_pos + 1).Trim)
        Else
          extra_val = combined_val
        End If

        active_scrn.ExtraInfo = extra_val
      End If

      ' Unless the measure already starts with "Visual" or "Prior", it becomes "Visual" plus any
      ' suffix from the first "+", e.g. "X+Y" becomes "Visual+Y".
      If (Not active_scrn.Screening_Measure.StartsWith("Visual")) AndAlso (active_scrn.Screening_Measure.StartsWith("Prior") = False) Then
        Dim plus_pos = active_scrn.Screening_Measure.IndexOf("+"c)
        If (plus_pos = -1) Then
          active_scrn.Screening_Measure = "Visual"
        Else
          active_scrn.Screening_Measure = String.Concat("Visual", active_scrn.Screening_Measure.Substring(plus_pos))
        End If
      End If

      Add_Scrn_If_New(active_scrn)
      StudRecModified("Screenz") = True

      ' Pair 0/1 links to a "Manual" BP record, pair 2/3 to a "Manual+" one. A found record gets
      ' combined_val even when it is "", so clearing the pair clears the linked reading.
      If (ctrl_indx < 2) Then
        'Try to find an existing blood pressure screening match to add to
        hlight_indx = cur_stud.Screenz.GetClosestScreening(active_scrn.Screening_Date, 0, "Blood Press", "Manual")

      Else
        'Try to find an existing blood pressure screening match to add to
        hlight_indx = cur_stud.Screenz.GetClosestScreening(active_scrn.Screening_Date, 0, "Blood Press", "Manual+")
      End If
      If (hlight_indx > -1) Then                                      'A Manual BP reading match was found
        cur_stud.Screenz(hlight_indx).Screening_Value = combined_val
        Update_ScreeningNotes(cur_stud.Screenz(hlight_indx), "Acanthosis")
      Else                                                            'No matching record - create a new screening record
        ' A new BP record is only created for a non-empty reading and goes in at index 0 of
        ' Screenz. Its Fail/Completed change does not touch the on-screen checkboxes.
        If (combined_val.Length > 0) Then
          Dim new_scrn = GetDfltScreening(7, active_scrn.Screening_Date)      'Screening type is blood pressure="7"
          With new_scrn
            .Screening_Date = active_scrn.Screening_Date
            If (ctrl_indx >= 2) Then .Screening_Measure = "Manual+"
            .Screening_Value = combined_val
            .Administered_By = active_scrn.Administered_By
            If (Update_BP_Stats(new_scrn, False) > 1) Then
              If (.Result <> "Fail") Then
                .Result = "Fail"
              End If
              If (.Completed = True) Then
                .Completed = False
              End If
            End If
            Update_ScreeningNotes(new_scrn, "Acanthosis")
          End With
          cur_stud.Screenz.Insert(0, new_scrn)
        End If
      End If
    Catch ex As Exception
    Finally
      busy = False
    End Try
  End Sub

#End Region

#Region "txt_BP_Pulse - BP Pulse Reading Action Handlers"

  Private Sub txt_BP_Pulse_GotKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_BP_Pulse.GotKeyboardFocus
    GotFocusTasks(txt_BP_Pulse)
    e.Handled = True
    DisplayInfo.Text = "Enter the student's pulse reading."
  End Sub

  Private Sub txt_BP_Pulse_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_BP_Pulse.PreviewLostKeyboardFocus
    Static busy As Boolean

    If (busy) Then Return
    Try
      busy = True
      ' busy is already set here, and the Finally clears it on this early return too.
      If (txt_BP_Pulse.IsReadOnly) Then Return

      Dim reading_val As String
      ' The text is read before the range check and is not trimmed.
      reading_val = txt_BP_Pulse.Text
      If (Not Chk_Integer_Range(txt_BP_Pulse, 30, 250, True)) Then
        txt_BP_Pulse.Text = ""
        e.Handled = True
        Return
      End If

      'Get the reading value
      If (reading_val.Length = 0) Then reading_val = "0"              'Set to zero to simplify value combination processing
      Dim reading_num As Integer = ParseInt(reading_val)              'Convert to numeric value
      ' A zero or unparsable reading is stored as "", otherwise the bare number, e.g. "072"
      ' becomes "72".
      If (reading_num = 0) Then reading_val = "" Else reading_val = reading_num.ToString("##0")
      txt_BP_Pulse.Text = reading_val

      Dim active_scrn As NAV4_DBAcc.Screening = Get_CurrentScreening()  'Create a screening object for current data
      If (Not (active_scrn.Screening_Type = "Blood Press")) Then
        e.Handled = True
        Return
      End If

      Dim extra_val As String = active_scrn.ExtraInfo.Trim            'Extra info may hold info about the screening time
      Dim vert_bar_pos As Integer = extra_val.IndexOf("|"c)
      Dim cur_pulse As String                                         'Text value for heart beat
      Dim notes_val As String                                         'Text value for notes portion of extra info column
      If (vert_bar_pos > -1) Then
        cur_pulse = extra_val.Substring(0, vert_bar_pos)
        ' notes_val keeps the "|" itself, so ExtraInfo "72|note" with a new reading of 80 becomes
        ' "80|note". A zero reading leaves "|note".
        notes_val = extra_val.Substring(vert_bar_pos)
      Else
        cur_pulse = extra_val
        notes_val = ""
      End If
      If (cur_pulse = reading_val) Then Return 'No processing required - just exit

      active_scrn.ExtraInfo = String.Concat(reading_val, notes_val)
      Add_Scrn_If_New(active_scrn)
      StudRecModified("Screenz") = True
      Update_ScreeningHistoryGrid()
    Catch ex As Exception
    Finally
      busy = False
    End Try
  End Sub

#End Region

#Region "txt_Chart - Vision ""Special Chart"" Action Handlers"

  Private Sub txt_Chart_GotKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_Chart.GotKeyboardFocus
    GotFocusTasks(txt_Chart)
    e.Handled = True
    DisplayInfo.Text = "Indicate the name of the special vision chart used."
  End Sub

  Private Sub txt_Chart_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_Chart.PreviewLostKeyboardFocus
    Dim special_chart As String = txt_Chart.Text                      'Get the special chart name

    If (StartUp_Shutdown) Then Return                                 'Program control detected - no processing required
    If (txt_Chart.IsReadOnly = True) Then Return                      'No screening data can be modified

    Dim active_scrn As NAV4_DBAcc.Screening = Get_CurrentScreening()
    If (active_scrn.Screening_Type <> "Vision") Then                  'You somehow got here from an unexpected screening page
      e.Handled = True
      Return
    End If

    If (active_scrn.ExtraInfo = special_chart) Then Return            'No processing required - just exit
    ' The chart name is stored as typed, untrimmed, and replaces the whole ExtraInfo.
    active_scrn.ExtraInfo = special_chart                             'Assign the chart name to the screening record
    Add_Scrn_If_New(active_scrn)
    StudRecModified("Screenz") = True
  End Sub

#End Region

#Region "txt_DrugTime - Drug Screening Time Action Handlers"

  Private Sub txt_DrugTime_GotKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_DrugTime.GotKeyboardFocus
    GotFocusTasks(txt_DrugTime)
    e.Handled = True
    DisplayInfo.Text = "Indicate the time that the screening took place."
  End Sub

  Private Sub txt_DrugTime_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_DrugTime.PreviewLostKeyboardFocus
    Static busy As Boolean
    Dim db_val As String
    Dim temp_val As Integer

    db_val = txt_DrugTime.Text
    If (busy) Then Return
    If (StartUp_Shutdown) Then Return 'No processing required - just exit
    If (txt_DrugTime.IsReadOnly = True) Then Return

    Try
      busy = True
      If (db_val.Length = 0) Then
        temp_val = 0
      Else
        If (sRpt.Date_Chk(db_val, 2)) Then
          temp_val = FmtTime(db_val)
        Else
          db_val = "Please enter a valid screening time (for example 9:30 or 1:15)."
          ShowMsg(db_val, "Invalid Time Entered")
          ' Focus() together with Handled keeps the user in the box after the message.
          txt_DrugTime.Focus()
          e.Handled = True
          Return
        End If
      End If
      ' An empty box gives temp_val 0, which is formatted like any other time, so clearing the box
      ' still stores the formatted result for 0 rather than "".
      db_val = FmtTime(temp_val)
      txt_DrugTime.Text = db_val
      ' The stored Condition is the displayed text passed through FmtTime again, and the unchanged
      ' check below compares against that form, not the box text.
      db_val = FmtTime(db_val)

      Dim active_scrn As NAV4_DBAcc.Screening = Get_CurrentScreening()
      If active_scrn.Screening_Type <> "Drug" Then                  'You somehow got here from an unexpected screening page
        e.Handled = True
        Return
      End If
      If (active_scrn.Condition = db_val) Then Return            'No processing required - just exit

      active_scrn.Condition = db_val
      Add_Scrn_If_New(active_scrn)
      StudRecModified("Screenz") = True
    Catch ex As Exception
    Finally
      busy = False
    End Try
  End Sub

#End Region

#Region "txt_HtWt_0/1/2 - Height/Weight/BMI Textfield Action Handlers"

  Private Sub txt_HtWt_GotKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_HtWt_0.GotKeyboardFocus, txt_HtWt_1.GotKeyboardFocus, txt_HtWt_2.GotKeyboardFocus, txt_HtWt_10.GotKeyboardFocus, txt_HtWt_11.GotKeyboardFocus, txt_HtWt_20.GotKeyboardFocus, txt_HtWt_21.GotKeyboardFocus
    Dim t_box As TextBox = Nothing
    Dim ctrl_indx As Integer = sRpt.ResolveControlIndex(sender, t_box)
    Select Case ctrl_indx
      Case 0, 1, 2, 10, 11, 20, 21
      Case Else
        Exit Sub
    End Select
    GotFocusTasks(t_box)
    e.Handled = True
    ' Indexes 0, 10 and 20 are height boxes, 1, 11 and 21 weight boxes, and 2 is the BMI box. Any
    ' other index leaves the event unhandled.
    Select Case ctrl_indx
      Case 0, 10, 20
        DisplayInfo.Text = "Enter the student's height, in inches (e.g. 52.25)."
      Case 1, 11, 21
        DisplayInfo.Text = "Enter the student's weight, in pounds (e.g. 103.5)."
      Case 2
        DisplayInfo.Text = "Displays the student's Body Mass Index (BMI) based off the height and weight."
    End Select
  End Sub

#End Region

#End Region

End Class
