' Records the choices made in the screening drop-downs of the student window into the working
' screening, and opens IHP visits and care plans from their lists. The selection handlers share
' one path: they return while StartUp_Shutdown or prog_ctrl is set, fetch the working screening
' with Get_CurrentScreening, check its Screening_Type, and copy the combo text into a field when
' it differs. They then call Add_Scrn_If_New, set StudRecModified("Screenz") and, in most
' handlers, refresh the history grid. The focus handlers only put help text in DisplayInfo. Option
' Compare Text makes = and <> on strings ignore case, so a check against "Vision" also matches
' "VISION".
Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports NAV4_DBAcc
Imports NAV4_DBAcc.VitalSigns
Imports NAV4_DBAcc.CntrlHelpers
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.Data
Imports NAV4_DBAcc.Validations
Imports ProjStuf

Partial Public Class StudentInfo
    Inherits System.Windows.Window












    ''' <summary>
    ''' Stores the picked device and clears ExtraInfo. The acuity value is reset to the configured
    ''' default only while it still equals the all-default acuity string, so a result the user has
    ''' already entered survives a device change.
    ''' </summary>
    Private Sub cbo_AutoScrnDev_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_AutoScrnDev.SelectionChanged
        ' Static, so the default is kept across calls on this window; an empty value means it has
        ' not been loaded yet.
        Static DefaultPass As String = ""
        e.Handled = True
        Dim res As String
        If StartUp_Shutdown Then
            Return
        End If
        If prog_ctrl Then
            Return
        End If
        Dim wrk_scrn As Screening = Get_CurrentScreening()
        If wrk_scrn.Screening_Type <> "Vision" Then
            e.Handled = True
            Return
        End If
        res = cbo_AutoScrnDev.Get_cbo_SelectedText()
        If wrk_scrn.Device = res Then
            '\\ no need to update anything
            Return
        End If
        wrk_scrn.Device = res
        wrk_scrn.ExtraInfo = ""
        ' AndAlso binds tighter than OrElse, so the two-part form matches whether ShowVisBothEyes
        ' is on or off. As an example, if dflt_acuity were "20/40", the strings compared would be
        ' "40:40:40" and "40:40".
        If NA_Globals.ShowVisBothEyes AndAlso wrk_scrn.Screening_Value = String.Concat(dflt_acuity, ":", dflt_acuity, ":", dflt_acuity).Replace("20/", "") OrElse wrk_scrn.Screening_Value = String.Concat(dflt_acuity, ":", dflt_acuity).Replace("20/", "") Then   '\\ added v3.4.4b
            '\\ decided to default it to requested state in NAV Global opt_pass_or_fail screening result instead of pass each time device changed
            If DefaultPass.Length = 0 Then  '\\ only need to look once per run
                ' A blank Vision_AutoScrnDflt setting falls back to "Pass". Otherwise "20/" is
                ' stripped so the value matches the short form stored in Screening_Value.
                DefaultPass = clsListParams.Value("Global", "Vision_AutoScrnDflt").Trim()
                If DefaultPass.Length = 0 Then
                    DefaultPass = "Pass"
                Else
                    DefaultPass = DefaultPass.Replace("20/", "")
                End If
            End If
            If NA_Globals.ShowVisBothEyes Then
                wrk_scrn.Screening_Value = String.Concat(DefaultPass, ":", DefaultPass, ":", DefaultPass)
            Else
                wrk_scrn.Screening_Value = String.Concat(DefaultPass, ":", DefaultPass)
            End If
        End If
        ' Only a screening with a Student_Key above zero is added and flagged for saving;
        ' otherwise the change is just shown.
        If wrk_scrn.Student_Key > 0 Then
            Add_Scrn_If_New()
            StudRecModified("Screenz") = True
            Update_ScreeningHistoryGrid()
        End If
        ' Redraws the screening controls from the updated object so the new device and any reset
        ' acuity values appear.
        Fill_Screening(wrk_scrn)
    End Sub

    Private Sub cbo_Chart_GotKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles cbo_Chart.GotKeyboardFocus
        DisplayInfo.Text = "Indicate the type of vision chart used."
        e.Handled = True
    End Sub
    ''' <summary>
    ''' A read-only combo or a screening whose Student_Key is below 1 records nothing. Choosing
    ''' "Other" shows the free-text box, and its trimmed text becomes the stored chart.
    ''' </summary>
    Private Sub cbo_Chart_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_Chart.SelectionChanged
        Dim res As String
        e.Handled = True
        If StartUp_Shutdown Then
            Return
        End If
        If prog_ctrl Then
            Return
        End If
        If cbo_Chart.IsReadOnly Then
            Return
        End If
        Dim wrk_scrn As Screening = Get_CurrentScreening()
        If wrk_scrn.Screening_Type <> "Vision" Then
            e.Handled = True
            Return
        End If
        If wrk_scrn.Student_Key < 1 Then
            Return '\\ v3.8.6 added need for screening date for this drop down selection
        End If
        res = cbo_Chart.Get_cbo_SelectedText()
        If res = "Other" Then
            txt_Chart.Visibility = Windows.Visibility.Visible
            txt_Chart.IsReadOnly = cbo_Chart.IsReadOnly
            res = txt_Chart.Text.Trim()
            ' An empty free-text box stores "Other" and writes it back into the box, so the field
            ' is never blank while "Other" is chosen.
            If Len(res) = 0 Then
                res = "Other"
                txt_Chart.Text = res
            End If
        Else
            ' Any listed chart hides and clears the free-text box so stale text is not saved
            ' later.
            txt_Chart.Visibility = Windows.Visibility.Collapsed
            txt_Chart.Text = ""
        End If

        If StudentSelected() Then
            If wrk_scrn.ExtraInfo <> res Then
                wrk_scrn.ExtraInfo = res
                Add_Scrn_If_New()
                StudRecModified("Screenz") = True
            End If
        End If

    End Sub

    Private Sub cbo_dbs_GotKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles cbo_dbs.GotKeyboardFocus
        DisplayInfo.Text = "Select the decibel level at which the screening was conducted."
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Stores the decibel level in Screening_Measure and warns before a second hearing screening
    ''' with the same level is created on one date.
    ''' </summary>
    Private Sub cbo_dbs_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_dbs.SelectionChanged
        ' Re-entrancy guard: setting cbo_dbs.SelectedIndex below raises this event again, and the
        ' flag makes that nested call return at once.
        Static in_procs As Boolean
        Dim res As String
        e.Handled = True
        If StartUp_Shutdown Then
            Return
        End If
        If prog_ctrl Then
            Return
        End If
        If StudentSelected() = False Then
            Return
        End If
        If in_procs Then
            Return
        End If
        in_procs = True
        Try
            res = cbo_dbs.Get_cbo_SelectedText()
            ' An empty selection is treated as level "0" so it can be compared and counted.
            If res.Length = 0 Then res = "0"
            Dim wrk_scrn As Screening = Get_CurrentScreening()  '\\ gets current working screening if set, or empty screening if not
            If wrk_scrn.Screening_Type <> "Hearing" Then
                e.Handled = True
                Return
            End If
            If wrk_scrn.Screening_Measure = res Then
                ' Exit Try still runs Finally, which clears in_procs; the Return statements inside
                ' the Try do the same.
                Exit Try
            End If
            '\\ here it is a change
            '\\ do we already have a screen with this result on this day? If so, then politely ask if generating a second one on same date is right
            Dim cnt As Integer = NumScreensOnDay(cur_stud.Screenz, wrk_scrn.Screening_Type, res, wrk_scrn.Screening_Date) 'v3.7.11 added test
            If cnt > 0 Then
                Dim tmp_str As String
                NAV4_DBAcc.SharedFns.SoundBeep()
                tmp_str = "There already is a Hearing screening on that date." & CRLF
                tmp_str += "If you want to create a " & numberth(cnt + 1).ToLower & " screening for this date, press 'Yes'." & CRLF
                tmp_str += "If you do not want to create another record on this date, press 'No'." & CRLF
                tmp_str += "If you want to select an existing screening on this date and modify it, press 'Cancel'."
                Dim ans As MessageBoxResult
                ans = MessageBox.Show(tmp_str, "Screening already entered", MessageBoxButton.YesNoCancel, MessageBoxImage.Question, MessageBoxResult.Cancel)
                ' No and Cancel both put the combo back on the current level. The "+" markers are
                ' stripped first so the plain list item can be found; the re-raised event is
                ' absorbed by in_procs.
                If ans <> MessageBoxResult.Yes Then
                    res = wrk_scrn.Screening_Measure.Replace("+", "")
                    cbo_dbs.SelectedIndex = cbo_dbs.Get_cbo_index(res, True)
                    Return
                Else
                    ' A "+" is appended for each existing screening so duplicates stay distinct.
                    ' For example, with cnt = 2, level "25" is stored as "25++".
                    res = res.Replace("+", "")
                    For i As Integer = 1 To cnt
                        res += "+"
                    Next

                End If
            End If
            wrk_scrn.Screening_Measure = res
            Add_Scrn_If_New()
            Update_ScreeningHistoryGrid()
            StudRecModified("Screenz") = True

        Catch exS As System.Exception
            ' HandleError reports the failure and returns whether the exception should propagate.
            rethrow = errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.Msg_BadData, 235355, "Error validating hearing decibel level field.", exS, "No remedy is available.", "StudentInfo:cbo_dbs_SelectedIndexChanged")
            If rethrow Then Throw
        Finally
            ' Runs on every exit path, so the cursor and the guard are always reset.
            Me.Cursor = System.Windows.Input.Cursors.Arrow

            in_procs = False
        End Try
    End Sub

    Private Sub cbo_DrugReason_GotKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles cbo_DrugReason.GotKeyboardFocus
        DisplayInfo.Text = "Indicate the reason for the drug screening."
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Stores the drug screening reason in ExtraInfo. Read-only combos, an unselected student,
    ''' other screening types or a Student_Key below 1 leave the screening unchanged.
    ''' </summary>
    Private Sub cbo_DrugReason_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_DrugReason.SelectionChanged
        Dim res As String
        e.Handled = True
        If StartUp_Shutdown Then
            Return
        End If
        If prog_ctrl Then
            Return
        End If

        If cbo_DrugReason.IsReadOnly Then
            Return
        End If

        If Not StudentSelected() Then
            Return
        End If
        Dim wrk_scrn As Screening = Get_CurrentScreening()
        If wrk_scrn.Screening_Type <> "Drug" Then
            e.Handled = True
            Return
        End If
        If wrk_scrn.Student_Key < 1 Then
            Return
        End If
        res = cbo_DrugReason.Get_cbo_SelectedText()
        If wrk_scrn.ExtraInfo <> res Then
            wrk_scrn.ExtraInfo = res
            Add_Scrn_If_New()
            StudRecModified("Screenz") = True
            Update_ScreeningHistoryGrid()
        End If
    End Sub

    Private Sub cbo_DrugResult_GotKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles cbo_DrugResult.GotKeyboardFocus
        DisplayInfo.Text = "Indicate the result of the drug screening."
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Stores the drug screening result in Screening_Value, with the same guards as the reason
    ''' handler.
    ''' </summary>
    Private Sub cbo_DrugResult_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_DrugResult.SelectionChanged
        Dim res As String
        e.Handled = True
        If StartUp_Shutdown Then
            Return
        End If
        If prog_ctrl Then
            Return
        End If

        If cbo_DrugResult.IsReadOnly Then
            Return
        End If

        If Not StudentSelected() Then
            Return
        End If
        Dim wrk_scrn As Screening = Get_CurrentScreening()
        If wrk_scrn.Screening_Type <> "Drug" Then
            e.Handled = True
            Return
        End If
        If wrk_scrn.Student_Key < 1 Then
            Return
        End If
        res = cbo_DrugResult.Get_cbo_SelectedText()
        If wrk_scrn.Screening_Value <> res Then
            wrk_scrn.Screening_Value = res
            Add_Scrn_If_New()
            StudRecModified("Screenz") = True
            Update_ScreeningHistoryGrid()
        End If
    End Sub

    Private Sub cbo_Scoliometer_GotKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles cbo_Scoliometer.GotKeyboardFocus
        DisplayInfo.Text = "Select the scoliometer degree reading you want to record."
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Stores the scoliometer reading. Its colour class drives the Pass/Fail and Complete
    ''' checkboxes unless the result is already Fail or N/A.
    ''' </summary>
    Private Sub cbo_Scoliometer_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_Scoliometer.SelectionChanged
        Dim res As String
        Dim inx As Integer
        e.Handled = True
        If StartUp_Shutdown Then
            Return
        End If
        If prog_ctrl Then
            Return
        End If

        If Not StudentSelected() Then
            Return
        End If
        res = cbo_Scoliometer.Get_cbo_SelectedText()
        ' A blank selection is stored as "N/A" so Screening_Value is never empty.
        If res.Length = 0 Then res = "N/A"
        Dim wrk_scrn As Screening = Get_CurrentScreening()
        If wrk_scrn.Screening_Type <> "Spinal" Then
            e.Handled = True
            Return
        End If
        If wrk_scrn.Screening_Value <> res Then

            ' The index is read before the checkbox changes so the same item can be reselected
            ' afterwards.
            inx = cbo_Scoliometer.Get_cbo_index(res)
            wrk_scrn.Screening_Value = res
            SetScoliometerText(res)
            ' Case-insensitive compare. The reading is classed by the brush Set_Spinal_Clr
            ' returns, compared as hex: the error colour switches the result to Fail, the required
            ' colour unticks Complete, and any other colour switches the result to Pass.
            If String.Compare(wrk_scrn.Result, "Fail", True) <> 0 AndAlso String.Compare(wrk_scrn.Result, "N/A", True) <> 0 Then

                If res.Length = 0 Then
                    wrk_scrn.Screening_Value = "N/A"
                    chk_ScrnRes_Fail.IsChecked = False
                    chk_ScrnRes_Pass.IsChecked = True
                ElseIf clsRGB.ConvertBrush2Hex(Set_Spinal_Clr(res)) = clsRGB.ConvertBrush2Hex(brush_Error) Then
                    '\\ visit may need to go to fail if there was an auto fail
                    chk_ScrnRes_Pass.IsChecked = False
                    chk_ScrnRes_Fail.IsChecked = True
                ElseIf clsRGB.ConvertBrush2Hex(Set_Spinal_Clr(res)) = clsRGB.ConvertBrush2Hex(brush_Required) Then
                    If chk_Disposition_0.IsChecked = True Then  '\\ the Complete chkbox
                        wrk_scrn.Completed = False
                        chk_Disposition_0.IsChecked = False
                    End If
                Else
                    chk_ScrnRes_Fail.IsChecked = False
                    chk_ScrnRes_Pass.IsChecked = True
                End If
            End If
            ' The value, selected index and caption are applied again after the checkbox updates,
            ' so the combo ends on the reading just picked.
            wrk_scrn.Screening_Value = res
            cbo_Scoliometer.SelectedIndex = inx
            SetScoliometerText(res)
            Add_Scrn_If_New()
            Update_ScreeningHistoryGrid()
            StudRecModified("Screenz") = True
        End If
    End Sub

    Private Sub cbo_Screen_by_GotKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles cbo_Screen_by.GotKeyboardFocus
        DisplayInfo.Text = "Select who performed the screening."
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Sets who gave the screening and the school number recorded with it.
    ''' </summary>
    Private Sub cbo_Screen_by_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_Screen_by.SelectionChanged
        Dim inx As Integer
        Dim test As String
        e.Handled = True
        If StartUp_Shutdown Then
            Return
        End If
        If prog_ctrl Then
            Return
        End If

        test = cbo_Screen_by.Get_cbo_SelectedText()
        If test.Length = 0 Then
            ' An empty selection defaults to the nurse's own initials, and Set_NurseInitials
            ' returns the matching combo index.
            test = NA_Globals.NursesInitials
            inx = Set_NurseInitials(cbo_Screen_by, NA_Users, cur_stud.School_No, test)
        Else
            ' "???" is ignored and nothing is changed.
            If test = "???" Then
                Return
            Else
                ' Only the text before the first space is kept as initials; for example, "AB
                ' Smith" gives "AB".
                inx = test.IndexOf(" "c)
                If inx > -1 Then
                    test = test.Substring(0, inx)
                End If
                inx = cbo_Screen_by.SelectedIndex
            End If
        End If

        Dim grab_school_no As Integer

        ' The school comes from the student first, then from Lcl_School, and only then from the
        ' selected item's Tag; a Tag that does not parse gives -1.
        If cur_stud.School_No > 0 Then
            grab_school_no = cur_stud.School_No
        ElseIf Lcl_School.School_No > 0 Then
            grab_school_no = Lcl_School.School_No
        ElseIf inx > -1 Then
            grab_school_no = ParseInt(DirectCast(cbo_Screen_by.Items(inx), ComboBoxItem).Tag.ToString.Trim(), -1)
        End If

        ' With no item resolved, the initials are cleared rather than left as typed.
        If inx = -1 Then
            test = ""
        End If
        Dim wrk_scrn As Screening = Get_CurrentScreening()
        ' A change to either the initials or the school marks the screening list as modified.
        If wrk_scrn.Administered_By <> test OrElse wrk_scrn.School_No <> grab_school_no Then
            wrk_scrn.Administered_By = test
            wrk_scrn.School_No = CShort(grab_school_no)
            ' Clears only the local reference; the screening object itself is already updated.
            wrk_scrn = Nothing

            StudRecModified("Screenz") = True
        End If

    End Sub

    Private Sub cbo_SpinalCare_GotKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles cbo_SpinalCare.GotKeyboardFocus
        DisplayInfo.Text = "Select the treatment plan you want to record."
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Copies the selected treatment plan into Condition, for spinal screenings only.
    ''' </summary>
    Private Sub cbo_SpinalCare_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_SpinalCare.SelectionChanged
        Dim res As String
        e.Handled = True
        If StartUp_Shutdown Then
            Return
        End If
        If prog_ctrl Then
            Return
        End If

        If Not StudentSelected() Then
            Return
        End If
        res = cbo_SpinalCare.Get_cbo_SelectedText()
        Dim wrk_scrn As Screening = Get_CurrentScreening()
        If wrk_scrn.Screening_Type <> "Spinal" Then
            Return
        End If
        If wrk_scrn.Condition <> res Then
            '\\ not inputting any data, just making selection
            wrk_scrn.Condition = res
            wrk_scrn = Nothing
            Add_Scrn_If_New()
            StudRecModified("Screenz") = True
        End If
    End Sub

    Private Sub cbo_Under_Care_GotKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles cbo_Under_Care.GotKeyboardFocus
        ' Screen type number 2 gets spinal wording; every other type gets the general referral
        ' help text.
        If Get_ScreenTypeNum() = 2 Then
            DisplayInfo.Text = "Select the physician's diagnosis for this Spinal referral."
        Else
            DisplayInfo.Text = "Select the option that describes the result of the referral. Information included in state summary report."
        End If
        e.Handled = True
    End Sub
    ''' <summary>
    ''' Records the outcome of a referral in Under_Care, for any screening type.
    ''' </summary>
    Private Sub cbo_Under_Care_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_Under_Care.SelectionChanged
        Dim res As String
        e.Handled = True
        If StartUp_Shutdown Then
            Return
        End If
        If prog_ctrl Then
            Return
        End If

        If Not StudentSelected() Then
            Return
        End If
        res = cbo_Under_Care.Get_cbo_SelectedText()
        Dim wrk_scrn As Screening = Get_CurrentScreening()
        If wrk_scrn.Under_Care <> res Then
            wrk_scrn.Under_Care = res
            ' A non-blank outcome also marks the screening as referred. A blank selection leaves
            ' Referred unchanged.
            If res.Length > 0 Then
                chk_Disposition_1.IsChecked = True
                wrk_scrn.Referred = True
            End If
            wrk_scrn = Nothing
            Add_Scrn_If_New()
            StudRecModified("Screenz") = True
        End If
    End Sub

    Private Sub cbo_Vision_GotKeyboardFocus(ByVal sender As System.Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles cbo_Vision_1.GotKeyboardFocus, cbo_Vision_0.GotKeyboardFocus, cbo_Vision_2.GotKeyboardFocus
        Dim tmp_cbo As System.Windows.Controls.ComboBox = Nothing
        ' ResolveControlIndex maps the sender to its control index: 0 is the left eye, 1 the right
        ' eye and 2 both eyes. The event is marked handled only when the sender resolves.
        Dim inx As Integer = DorvaLor.Share_Rpts.ResolveControlIndex(sender, tmp_cbo)
        If inx <> -1 Then
            If inx = 0 Then
                DisplayInfo.Text = "Select the tested result for the left eye."
            ElseIf inx = 1 Then
                DisplayInfo.Text = "Select the tested result for the right eye."
            ElseIf inx = 2 Then
                DisplayInfo.Text = "Select the tested result for both eyes."
            End If
            e.Handled = True
        End If

    End Sub

    '' private sub for any one of the 3 vision comboboxes
    Private Sub cbo_Vision_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_Vision_1.SelectionChanged, cbo_Vision_0.SelectionChanged, cbo_Vision_2.SelectionChanged
        ' Rebuilds the acuity string from all three eye combos and moves the Pass/Fail state to
        ' match it.
        Dim VisR As String
        Dim leftEye As String
        Dim rightEye As String
        Dim bothEyes As String
        Dim age As Integer
        Dim isRefrscreenVal As Boolean
        e.Handled = True
        If StartUp_Shutdown Then
            Return
        End If
        If prog_ctrl Then
            Return
        End If

        If Not StudentSelected() Then
            Return
        End If
        Dim wrk_scrn As Screening = Get_CurrentScreening()
        If wrk_scrn.Screening_Type <> "Vision" Then
            e.Handled = True
            Return
        End If
        leftEye = cbo_Vision_0.Get_cbo_SelectedText()

        rightEye = cbo_Vision_1.Get_cbo_SelectedText()
        bothEyes = cbo_Vision_2.Get_cbo_SelectedText()
        ' Stored as "left:right:both"; an unset eye leaves an empty slot, as in "20/20::".
        VisR = leftEye & ":" & rightEye & ":" & bothEyes
        ' Any non-blank entry that is neither PASS (any case) nor a "20/x" style value counts as a
        ' refer-style result. For example, "Refer" sets the flag, while "20/40" and "pass" do not.
        If (leftEye.Trim.Length > 0 AndAlso leftEye.ToUpper <> "PASS" AndAlso Not leftEye.Contains("/")) OrElse (rightEye.Trim.Length > 0 AndAlso rightEye.ToUpper <> "PASS" AndAlso Not rightEye.Contains("/")) OrElse (bothEyes.Trim.Length > 0 AndAlso bothEyes.ToUpper <> "PASS" AndAlso Not bothEyes.Contains("/")) Then
            isRefrscreenVal = True
        Else
            isRefrscreenVal = False
        End If
        ' The check is made before the distance step, so an unchanged value leaves
        ' Screening_Measure as it was.
        If wrk_scrn.Screening_Value = VisR Then
            Exit Sub
        End If

        wrk_scrn.Screening_Value = VisR

        If Opt_Distance_0.IsChecked.GetValueOrDefault() Then
            ' The Near/Far measure is overwritten only when it does not already start with that
            ' word, so longer text such as "Near ..." is kept.
            If wrk_scrn.Screening_Measure.StartsWith("Near") = False Then
                wrk_scrn.Screening_Measure = "Near"
            End If
            leftEye = "Near - " & leftEye
            rightEye = "Near - " & rightEye
        Else
            If wrk_scrn.Screening_Measure.StartsWith("Far") = False Then
                wrk_scrn.Screening_Measure = "Far"
            End If
            leftEye = "Far - " & leftEye
            rightEye = "Far - " & rightEye
        End If
        '\\ the student may have a different age when screened than age today
        age = Calc_Age(cur_stud.Date_of_Birth, wrk_scrn.Screening_Date) \ 12
        ' An abnormal reading or a refer-style entry forces Fail, unless the result is N/A, which
        ' is kept.
        If wrk_scrn.Is_Abnormal("", age) > 0 OrElse isRefrscreenVal Then
            If wrk_scrn.Result <> "N/A" Then
                '\\ visit may need to go to fail if there was a change in the primary screen result
                wrk_scrn.Result = "Fail"
                chk_ScrnRes_Fail.IsChecked = True
            End If
        Else
            ' Under age 5, a normal reading clears an earlier Fail: the result becomes Pass and
            ' the screening is marked complete. Condition and ExtraInfo are read before
            ' Screening_Value is set again and written back afterwards, so they keep their values.
            If age < 5 AndAlso wrk_scrn.Result = "Fail" Then
                wrk_scrn.Result = "Pass"
                leftEye = wrk_scrn.Condition
                rightEye = wrk_scrn.ExtraInfo
                chk_ScrnRes_Fail.IsChecked = False
                wrk_scrn.Screening_Value = VisR
                wrk_scrn.Condition = leftEye
                wrk_scrn.ExtraInfo = rightEye
                chk_ScrnRes_Pass.IsChecked = True
                wrk_scrn.Completed = True
                chk_Disposition_0.IsChecked = True
            End If
        End If

        Add_Scrn_If_New()
        Update_ScreeningHistoryGrid()
        StudRecModified("Screenz") = True
    End Sub

    Private Sub cbo_IHPNames_GotFocus(ByVal eventSender As Object, ByVal eventArgs As RoutedEventArgs) Handles cbo_IHPNames.GotFocus
        DisplayInfo.Text = "Select from this student's IHPs. Press 'Show Visit Details' to see the visit with the IHP."

    End Sub

    ''' <summary>
    ''' Refreshes the visit list for the chosen IHP, then moves focus to the Show Visit Details
    ''' button.
    ''' </summary>
    Private Sub cbo_IHPNames_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_IHPNames.SelectionChanged
        e.Handled = True
        If StartUp_Shutdown Then
            Return
        End If
        DisplayVisits()
        cmd_Visit_Detail.Focus()
    End Sub

    Private Sub cbo_CarePlans_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cbo_CarePlans.GotFocus
        DisplayInfo.Text = "Select the Care Plan that you want to view or print."
    End Sub

    ''' <summary>
    ''' Opens the chosen care plan document. The item text is either "schoolNo-name" or a plain
    ''' name, which uses the local school.
    ''' </summary>
    Private Sub cbo_CarePlans_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_CarePlans.SelectionChanged
        Dim res As String
        Dim inx As Integer
        Dim loc_sch_no As Integer
        e.Handled = True
        If StartUp_Shutdown Then
            Return
        End If
        If prog_ctrl Then
            Return
        End If
        Try
            res = cbo_CarePlans.Get_cbo_SelectedText()
            If Len(res.Trim) = 0 Then
                Return
            End If
            inx = res.IndexOf("-"c)
            If inx = -1 Then
                loc_sch_no = Lcl_School.School_No
            Else
                ' For example, "12 - Asthma" gives school 12 and name "Asthma".
                loc_sch_no = ParseInt(res.Substring(0, inx))
                res = res.Substring(inx + 1).Trim
            End If
            ' School numbers below 1 or above 999 both become 999; for example, "0-Plan" is looked
            ' up under 999.
            If loc_sch_no < 1 Then
                loc_sch_no = 999
            ElseIf loc_sch_no > 999 Then
                loc_sch_no = 999
            End If
            Dim edoc As ExtDocument = Generic.GetCarePlanEDoc(loc_sch_no, res)  '\\ edit 3.0.65
            ' If the school has no such plan (blank Document_Type), the lookup is repeated with
            ' school -1.
            If edoc.Document_Type.Trim.Length = 0 Then
                edoc = Generic.GetCarePlanEDoc(-1, res)  '\\ edit 3.0.65
            End If
            res = PrepareDoc(edoc, True)
            ' Clearing the selection lets the same plan be chosen again. The event this raises
            ' returns early because the text is then empty.
            cbo_CarePlans.SelectedIndex = -1
        Catch ex As Exception
            ' Errors here are shown to the user and only logged when uiTrace is on.
            If uiTrace Then
                Logit.LogMulti("StudentInfo.cbo_CarePlans_SelectionChanged: Error - " & ex.Message)
            End If
            MessageBox.Show("Unable to open the selected care plan." & CRLF & ex.Message, "Care Plan", MessageBoxButton.OK, MessageBoxImage.Warning)
            cbo_CarePlans.SelectedIndex = -1
        End Try

    End Sub

    ''' <summary>
    ''' Only sets the help text for the EAP selector.
    ''' </summary>
    Private Sub cbo_EAP_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles cbo_EAP.GotFocus
        DisplayInfo.Text = "Select the type of free form EAP that you want to enter or view."
    End Sub

End Class
