' Handles the StudentInfo window's report, group-screening, screening-notice, visit and IHP
' buttons. Each of the six handlers has its own _InUse_ flag that it sets on entry and clears in
' Finally, so a second click while the handler is running is ignored, and an early Exit Sub inside
' Try still clears the flag. The chart report and the screening notice first save the current
' record through Update_Student_Rec(cur_stud) and go on only when that returns True. Every handler
' sends exceptions to errhdlr.HandleError and rethrows with a bare Throw, which keeps the original
' stack, when that call returns True. Option Compare Text makes = string tests here, such as
' result = "???", ignore case, while String.Contains stays case-sensitive.
Option Compare Text

#Region " Imports "
Imports System.Windows
Imports System.Windows.Input
Imports NAV4_DBAcc
Imports NAV4_DBAcc.CntrlHelpers
Imports DorvaLor
Imports DorvaLor.sqlHelpers
#End Region

Partial Public Class StudentInfo
    Inherits Window

#Region " Class Level Dimensions "
#End Region

#Region " Menu Event Procs "

#Region " Reports Menu "

    ''' <summary>
    ''' Builds a one-item criteria list that filters the "ChartHtWt_BMI" report to the current
    ''' student, lets Generic.PrepareReport fill the report object, saves the student record,
    ''' records the report as the only open report and submits it by key name and student key.
    ''' </summary>
    Private Sub cmd_Graph_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_Graph.Click
        ' Print Height and Weight Charts 
        '   and BMI_Age charts for the selected student.
        Static r As RptCriteria = Nothing
        Dim itm As sqlItem
        Dim gr As GenericReport = Nothing

        ' A click that arrives while this handler is still running returns here, so only one copy
        ' of the report is submitted.
        If _InUse_Graph Then Exit Sub

        Try
            _InUse_Graph = True

            ' r is Static, so one RptCriteria object lives across calls; it is created on the
            ' first click only and cleared on each click so no criteria from an earlier run
            ' remain.
            If r Is Nothing Then r = New RptCriteria

            r.Clear()
            gr = clsRptList.Get_RptByName("ChartHtWt_BMI")

            '----------------------------------------------------------
            ' This report needs only one criteria value.
            '   It is passed to the batch report as                   
            '   follows:                                              
            '----------------------------------------------------------
            itm = New sqlItem(r.Count)
            ' The item's index comes from r.Count, which is 0 right after Clear, so this single
            ' criterion is item 0, a level-1 integer field item.
            itm.Type = sqlItem.sqlItemType.SqlFieldItem
            itm.Level = 1
            itm.DataType = sqlItem.sqlItemDataType.DB_Int

            itm.DataLength = 1
            itm.DisplayText = "Student Key"
            itm.TableName = "Students"
            itm.ColumnName = "Student_Key"
            ' Only DataSelected and the "=" comparison matter for this call; the comparator string
            ' is the set offered for the field, and Translate is off so the key text is used as it
            ' stands.
            itm.Comparators = "=<>-^&|~"
            itm.Translate = False
            ' The student key is stored as text, for example key 57 becomes "57".
            itm.DataSelected = cur_stud.Student_Key.ToString

            r.Add(itm)

            ' When PrepareReport returns False, nothing is saved or submitted and the handler just
            ' goes to Finally.
            If Generic.PrepareReport(gr, r) Then

                If uiTrace Then Logit.LogMulti("StudentInfo.cmd_Graph_Click: calling Update_Student_Rec function")
                ' Most reports use data from the current record. Save all
                '   data entry in StudentInfo before running a report.
                If Update_Student_Rec(cur_stud) Then
                    ' Do_Events is called after a successful save and before the report is
                    ' registered and submitted.
                    SafeNativeMethods.Do_Events()

                    '--------------------------------------------------------------                    
                    ' Generic.PrepareReport fills in the gr object, so
                    '   just save it to the open reports collection.
                    Open_IRpts.Clear()
                    ' Open_IRpts is cleared before the add, so after this click it holds exactly
                    ' this report.
                    Open_IRpts.Add(gr)
                    '--------------------------------------------------------------

                    clsRptList.Submit(gr.KeyName, cur_stud.Student_Key)
                End If

            End If

        Catch ex As Exception
            ' The HandleError call logs and displays the error; its Boolean result decides whether
            ' the exception goes on to the caller.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Logit_n_Dsply,
                235346, "Error printing Ht/Wt and BMI graphs.", ex,
                "No remedy is available.",
                "StudentInfo:cmd_Graph_Click")

            If rethrow Then Throw
        Finally
            ' Setting gr to Nothing clears only this local reference; the same object is still
            ' held in Open_IRpts.
            gr = Nothing

            _InUse_Graph = False
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Checks the screening date, screener and group, joins the chosen students into a
    ''' tab-separated list, turns the screening-type controls into a Screening template plus
    ''' readable confirmation text, and hands all of it with a delete statement to a modal GrpScreen
    ''' dialog. The handler itself runs no SQL.
    ''' </summary>
    Private Sub cmd_GrpInsert_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles cmd_GrpInsert.Click
        ' Create a group of screening records based on the choices made by the
        '   user in Screening section of this form. Do not create any screening
        '   records for the school nurse.
        Dim st As String
        Dim crit As String = ""
        Dim res As String = ""
        Dim s_key As String = ""
        Dim vis_r As String
        Dim test_1 As String
        Dim test_2 As String
        Dim test_3 As String
        Dim t As String
        Dim scr_str As String
        Dim pass_fail As String
        Dim result As String
        Dim msg As String
        Dim itm As String
        Dim date_itm As DateTime
        Dim scr As Screening
        Dim scr_type As String
        Dim alert As GrpScreen
        Dim i As Integer
        Dim k As Integer
        Dim stud As StudItem

        If _InUse_GrpScr Then Exit Sub

        ' The flag is set before Try, but every Exit Sub below is inside Try, so Finally resets it
        ' on each validation failure as well.
        _InUse_GrpScr = True

        Try

            '---------------------------------------------------------
            ' Make sure the screening date field contains a valid date.
            st = txt_ScrnDate.Text
            '---------------------------------------------------
            ' Revise screening information.
            If cmd_GrpInsert.Content.ToString.Contains("Allow") Then
                ' While the button caption contains "Allow", a click only checks that the entered
                ' screening may be edited, switches the screening type to Allow mode, shows the
                ' Screenings tab and focuses the date box; no group records are prepared on that
                ' click.
                If Not Chk_Screening_Editable(st) Then
                    Exit Sub
                Else
                    Set_ScreeningType("Allow")
                    tab_SI.SelectedItem = tab_SI_Screenings
                    txt_ScrnDate.Focus()

                    Exit Sub
                End If
            End If
            '---------------------------------------------------

            If st.Length = 0 Then
                st = "You must enter a date in the 'Screening Date' field."
                SharedFns.ShowMsg(st, "Screening Date is Missing")

                Exit Sub
            ElseIf Not IsDate(st) Then
                st = "You must enter a valid date in the 'Screening Date' field."
                SharedFns.ShowMsg(st, "Screening Date is Invalid")

                Exit Sub
            End If

            ' The conversion runs only after the empty check and the IsDate check, so text that is
            ' not a date never reaches it.
            date_itm = CType(st, DateTime)

            '---------------------------------------------------------
            ' Make sure that the Screening_By field has a value.
            st = cbo_Screen_by.Text.Trim
            ' Blank or all-space initials stop the handler because every screening record built
            ' below needs Administered_By.
            If st.Length = 0 Then
                '---------------------------------------------------------
                msg = "No 'Administered By' initials have been selected." & CRLF
                msg &= "This is required for all screening records." & CRLF & CRLF
                msg &= "Please select the screener's initials before proceeding."

                SharedFns.ShowMsg(msg, "Initials Required")
                Exit Sub

            End If
            '---------------------------------------------------------


            alert = New GrpScreen
            ' Remove_UnknownScreener runs here, before any "???" initials are dealt with further
            ' down.
            Remove_UnknownScreener()

            '---------------------------------------------------------
            ' Build a list of students that have been selected for this
            '   group screening activity.
            scr_str = ""
            res = ""
            ' The loop starts at index 1, so item 0 of cbo_Students is never added to the group.
            For i = 1 To cbo_Students.Items.Count - 1
                stud = CType(cbo_Students.Items(i), StudItem)
                itm = stud.Student_Name

                scr_str += itm & "|"
                ' Each student adds "name|key" followed by a tab; two students named A (key 12)
                ' and B (key 40) give "A|12<tab>B|40<tab>", with a trailing tab.
                scr_str &= stud.Student_Key.ToString & vbTab
                stud = Nothing  ' To allow a breakpoint to be set for debugging purposes.
            Next i

            ' StudentList is the only place where the real student keys travel; the template
            ' record below uses -1 as its key.
            alert.StudentList = scr_str
            '---------------------------------------------------------

            '---------------------------------------------------------
            ' Check that at least one student is in the group.
            msg = "You have requested that screening " & CRLF
            msg &= "records be created for:" & CRLF & CRLF
            msg &= "      # of Students: ###" & CRLF
            ' Teacher index 0 does not count as a selection, so the grade is tried next; with
            ' neither, the handler stops. This block checks only for a grade or teacher and never
            ' counts the students.
            If cbo_Teacher_0.SelectedIndex > 0 Then
                msg &= "      Class of: " & cbo_Teacher_0.Text & CRLF
            ElseIf cbo_Grade_0.Text.Trim.Length > 0 Then
                msg &= "      Grade: " & cbo_Grade_0.Text & CRLF
            Else
                msg = "Please select a Grade or Teacher for this screening."
                SharedFns.ShowMsg(msg, "Group not Specified.")
                Exit Sub
            End If
            '---------------------------------------------------------

            scr = New Screening

            '---------------------------------------------------------
            ' The msg vrb contains confirmation ui text for the user.
            ' The crit vrb contains data/criteria on the screening
            '   that can be used later to answer a query on the exact
            '   data that was used when this screening record was created.                 
            '---------------------------------------------------------
            s_key = ""
            test_1 = ""
            test_2 = ""
            '---------------------------------------------------------
            If chk_ScrnRes_Fail.IsChecked Then
                ' When both boxes are checked, Fail wins; when neither is checked, the result is
                ' "N/A".
                pass_fail = "Fail"
            ElseIf chk_ScrnRes_Pass.IsChecked Then
                pass_fail = "Pass"
            Else
                pass_fail = "N/A"
            End If
            '---------------------------------------------------------
            k = Get_ScreenTypeNum()
            ' k picks the screening type: 0 vision, 1 hearing, 2 spinal, 3 signs/symptoms
            ' (rejected), 4 acanthosis, 5 dental, 6 head lice, 7 blood pressure (rejected), 8
            ' drug; any other value exits without a message.
            If k = 0 Then                  ' Vision: primary criteria = Distance.                       '
                '---------------------------------------------------------------------------
                scr_type = "Vision"
                If Opt_Distance_0.IsChecked Then
                    ' When no distance option is checked, crit stays "" and the Screening line of
                    ' the confirmation shows nothing.
                    crit = scr_type & " (Near)"
                ElseIf Opt_Distance_1.IsChecked Then
                    crit = scr_type & " (Far)"
                ElseIf Opt_Distance_2.IsChecked Then
                    crit = scr_type & " (Color)"
                End If

                '---------------------------------------------------
                If Opt_Distance_2.IsChecked Then
                    '---------------------------------------------------
                    ' Color blindness was tested.
                    res = pass_fail
                    '---------------------------------------------------
                Else
                    '---------------------------------------------------
                    ' Setup the criteria for a vision screening.
                    res = cbo_Vision_1.Text & ", both eyes"
                    ' Right eye comes from cbo_Vision_1, left eye from cbo_Vision_0 and both eyes
                    ' from cbo_Vision_2; each of the branches below replaces res entirely.
                    vis_r = cbo_Vision_1.Text.Trim
                    test_2 = cbo_Vision_0.Text.Trim
                    test_3 = cbo_Vision_2.Text.Trim
                    ' Two-value coding is used when no both-eyes value is entered or
                    ' ShowVisBothEyes is off; otherwise a third value is added.
                    If test_3.Length = 0 OrElse Not NA_Globals.ShowVisBothEyes Then

                        If vis_r.Length = 0 Then
                            If test_2.Length = 0 Then
                                res = "R:N/A, L:N/A"
                                ' test_1 is coded "left:right", with "0" standing for a missing
                                ' eye, so an empty left with right "20/40" gives "0:20/40".
                                test_1 = "0:0"
                            Else
                                res = "R:N/A, L:" & test_2
                                test_1 = test_2 & ":0"
                            End If
                        Else
                            If test_2.Length = 0 Then
                                res = "R:" & vis_r & ", L:N/A"
                                test_1 = "0:" & vis_r
                            Else
                                res = "R:" & vis_r & ", L:" & test_2
                                test_1 = test_2 & ":" & vis_r
                            End If
                        End If
                    Else
                        '------------------------------------------------
                        If vis_r.Length = 0 Then
                            If test_2.Length = 0 Then
                                res = "R: , L: , B:" & test_3
                                ' With both eyes entered but neither single eye, the single-eye
                                ' places are left empty ("::20/20") instead of being filled with
                                ' "0".
                                test_1 = "::" & test_3
                            Else
                                res = "R:N/A, L:" & test_2 & ", B:" & test_3
                                test_1 = test_2 & ":0:" & test_3
                            End If
                        Else
                            If test_2.Length = 0 Then
                                res = "R:" & vis_r & ", L:N/A, B:" & test_3
                                test_1 = "0:" & vis_r & ":" & test_3
                            Else
                                res = "R:" & vis_r & ", L:" & test_2 & ", B:" & test_3
                                ' Worked case: right "20/40", left "20/30", both "20/20" give res
                                ' "R:20/40, L:20/30, B:20/20" and test_1 "20/30:20/40:20/20",
                                ' which the Replace below cuts to "30:40:20"; res then becomes
                                ' "Pass: R:20/40, L:20/30, B:20/20".
                                test_1 = test_2 & ":" & vis_r & ":" & test_3
                            End If
                        End If
                    End If
                    '------------------------------------------------
                    test_1 = test_1.Replace("20/", "").Trim
                    '---------------------------------------------------
                    ' Combine the result with the vision results.
                    '   This is used in the msg definition below.
                    res = pass_fail & ": " & res
                    '---------------------------------------------------
                End If

                ' st keeps the chart name until Case 0 of the Select below copies it into test_3,
                ' so st must not be reused between here and that Case.
                st = cbo_Chart.Text
                t = cbo_AutoScrnDev.Text.Trim

                ' The default chart is used only when neither a chart nor an automated device is
                ' named; with a device and no chart, the Chart line is left blank.
                If st.Length = 0 AndAlso t.Length = 0 Then
                    st = dflt_chart
                End If
                '---------------------------------------------------
                ' Update res with the selected test instruments.
                res &= CRLF & "      Chart: " & st
                ' Opt_Lens_0 adds no lens line; the other two options add their own caption text.
                If Opt_Lens_0.IsChecked Then
                    '---------------------------------------------------
                ElseIf Opt_Lens_1.IsChecked Then
                    '---------------------------------------------------
                    ' Add lens used to the result.
                    res &= CRLF & "      Lenses: " & Opt_Lens_1.Content.ToString
                    '---------------------------------------------------
                ElseIf Opt_Lens_2.IsChecked Then
                    '---------------------------------------------------
                    ' Add lens used to the result.
                    res &= CRLF & "      Lenses: " & Opt_Lens_2.Content.ToString
                    '---------------------------------------------------
                End If

                If t.Length > 0 Then
                    '---------------------------------------------------
                    ' Add device information to the result.
                    res &= CRLF & "      Automated screening: " & t
                    ' The device name goes into the confirmation text and onto the template
                    ' record.
                    scr.Device = t
                End If

                t = Get_lv_ItemsChecked(lv_SignsSymptoms)
                If t.Length > 0 Then
                    res &= CRLF & "      Signs/Symptoms: " & t
                    ' The checked list is shown in res as it stands, but on the record each "]["
                    ' becomes "~" and the outer brackets are removed, so "[A][B]" is stored as
                    ' "A~B".
                    t = t.Replace("][", "~").Replace("[", "").Replace("]", "")
                    scr.ListItems = t
                End If

                ' Only one of each pair is recorded; when both boxes of a pair are checked, the
                ' first test wins, and when neither is checked the field is not set.
                If chk_NoEyeMove.IsChecked Then
                    res &= CRLF & "      No eye movement"
                    scr.TestRes2 = "No eye move"
                ElseIf chk_EyeMove.IsChecked Then
                    res &= CRLF & "      Eye movement"
                    scr.TestRes2 = "Eye move"
                End If

                If chk_Corneal_Centered.IsChecked Then
                    res &= CRLF & "      Light reflection centered"
                    scr.TestRes1 = "Centered"
                ElseIf chk_Corneal_NotCentered.IsChecked Then
                    res &= CRLF & "      Light reflection not centered"
                    scr.TestRes1 = "Not centered"
                End If

            ElseIf k = 1 Then   ' Hearing: primary criteria = "Hearing test"

                '---------------------------------------------------
                scr_type = "Hearing"
                crit = scr_type
                ' When no decibel level is selected, dflt_dblvl is used, so res reads like "Pass
                ' at 25 db" with the chosen or default level.
                If cbo_dbs.SelectedIndex > -1 Then
                    st = cbo_dbs.Text
                Else
                    st = dflt_dblvl
                End If

                '---------------------------------------------------
                ' If other hearing test is developed, then parse the
                '   result and build the result string from captions and flags.
                res = pass_fail & " at " & st & " db"
                '---------------------------------------------------
            ElseIf k = 2 Then   ' Spinal: primary criteria = "spinal"
                '---------------------------------------------------
                scr_type = "Spinal"
                crit = scr_type
                ' An empty scoliometer entry is reported as "Normal"; otherwise its value is
                ' shown, for example "Fail: Scoliometer = 7".
                If cbo_Scoliometer.Text.Length = 0 Then
                    st = "Normal"
                Else
                    st = "Scoliometer = " & cbo_Scoliometer.Text
                End If

                res = pass_fail & ": " & st
                '---------------------------------------------------
            ElseIf k = 3 Then   ' Signs and symptoms: primary criteria = "Signs/Symptoms"
                ' Signs/symptoms screenings are refused here with a message, before any template
                ' is built.
                msg = "This screening type cannot be recorded by a group screening." & CRLF
                msg &= "Please select a valid screening type."
                SharedFns.ShowMsg(msg, "Screening not Valid.")
                Exit Sub
            ElseIf k = 4 Then   ' Acanthosis: primary criteria = "Acanthosis"
                '---------------------------------------------------
                scr_type = "Acanthosis"
                crit = scr_type
                '---------------------------------------------------

                If chk_AN_PriorTreatment.IsChecked Then
                    ' The text is chosen in this order: current treatment first, then absence,
                    ' then the degree, and "present" when no degree is selected.
                    st = "Acanthosis under current treatment"
                ElseIf Not chk_AN_present.IsChecked Then
                    st = "Acanthosis not present"
                Else
                    If cbo_AcanthDegree.SelectedIndex = -1 Then
                        st = "Acanthosis present"
                    Else
                        st = "Degree = " & cbo_AcanthDegree.Text.Trim
                    End If
                End If
                '---------------------------------------------------
                res = pass_fail & ": " & st
                '---------------------------------------------------
            ElseIf k = 5 Then  ' Dental: primary criteria = "Dental"
                ' Dental and head-lice screenings carry only the pass/fail word in the
                ' confirmation; their details are added in the Select below.
                scr_type = "Dental"
                crit = scr_type
                '---------------------------------------------------
                res = pass_fail
                '---------------------------------------------------
            ElseIf k = 6 Then  ' Head Lice: primary criteria = "head lice"
                scr_type = "Head Lice"
                crit = scr_type
                '---------------------------------------------------
                res = pass_fail
                '---------------------------------------------------
            ElseIf k = 7 Then  ' Blood pressure: not recorded in this form.
                ' Blood pressure fills in type and result but still stops with the same refusal
                ' message as signs/symptoms.
                scr_type = "Blood Press"
                crit = "Blood Pressure"
                res = pass_fail
                msg = "This screening type cannot be recorded by a group screening." & CRLF
                msg &= "Please select a valid screening type."
                SharedFns.ShowMsg(msg, "Screening not Valid.")
                Exit Sub
            ElseIf k = 8 Then  ' Drug tests: not recorded in this form.
                '---------------------------------------------------
                scr_type = "Drug"
                ' Drug screenings go on to template building; their fixed values are set in Case 8
                ' below.
                crit = scr_type
                res = pass_fail
                '---------------------------------------------------
            Else
                ' Any k not listed above ends the handler silently.
                Exit Sub
            End If
            '---------------------------------------------
            '---------------------------------------------------------
            msg &= "      Screening: " & crit & CRLF
            ' The date is shown with a month without a leading zero, a two-digit day and a
            ' two-digit year.
            msg &= "      Screened on: " & date_itm.ToString("M/dd/yy") & CRLF
            msg &= "      Screened by: " & cbo_Screen_by.Text.Trim & CRLF
            msg &= "      Result: " & res & CRLF

            itm = txt_ScrnNotes.Text
            ' Empty notes are stored as "Group Screening".
            If itm.Length = 0 Then itm = "Group Screening"

            ' test_3 is reset here, so the both-eyes value survives only inside test_1; for vision
            ' it is refilled with the chart and for dental with the observation list.
            test_3 = ""
            Select Case k
                Case 0
                    ' s_key repeats the distance choice without the "Vision" prefix; it stays ""
                    ' when no distance option is checked.
                    If Opt_Distance_0.IsChecked Then
                        s_key = "Near"
                    ElseIf Opt_Distance_1.IsChecked Then
                        s_key = "Far"
                    ElseIf Opt_Distance_2.IsChecked Then
                        s_key = "Color"
                    End If

                    '-----------------------------------------------
                    ' Handle the lens notation.
                    '-----------------------------------------------
                    If Opt_Lens_0.IsChecked Then
                        ' For vision, test_2 is reused for the lens caption, so the left-eye value
                        ' put there earlier does not reach Condition.
                        test_2 = ""
                    ElseIf Opt_Lens_1.IsChecked Then
                        '-----------------------------------------------
                        ' Add lens used to the result.
                        test_2 = Opt_Lens_1.Content.ToString
                        '-----------------------------------------------
                    ElseIf Opt_Lens_2.IsChecked Then
                        '-----------------------------------------------
                        ' Add lens used to the result.
                        test_2 = Opt_Lens_2.Content.ToString
                        '-----------------------------------------------
                    Else
                        test_2 = ""
                    End If
                    '-----------------------------------------------
                    test_3 = st
                Case 1
                    ' The hearing key is the same decibel text used in res above, falling back to
                    ' dflt_dblvl in the same way.
                    If cbo_dbs.SelectedIndex > -1 Then
                        s_key = cbo_dbs.Text
                    Else
                        s_key = dflt_dblvl
                    End If

                    '-----------------------------------------------
                    ' If another hearing test is created, write the
                    '   code to convert the checkboxes to numbers.
                    t = ""

                    '-----------------------------------------------
                    ' Get 5 settings for each ear.
                    '   t contains the coded result.
                    '-----------------------------------------------
                    For i = 0 To 4
                        ' Each of the five rows adds two characters from controls i*2 and i*2+1
                        ' after chk_Hearing_0 when its caption box is checked, or ".." when it is
                        ' not, so t is always 10 characters; rows 0 and 2 checked with Y/N and N/N
                        ' give "YN..NN....".
                        If GetControl(chk_Hearing_Caption_0, i).IsChecked Then
                            If GetControl(chk_Hearing_0, i * 2).IsChecked Then
                                t &= "Y"
                            Else
                                t &= "N"
                            End If
                            If GetControl(chk_Hearing_0, (i * 2) + 1).IsChecked Then
                                t &= "Y"
                            Else
                                t &= "N"
                            End If
                        Else
                            t &= ".."
                        End If
                    Next i

                    ' The 10-character code goes to SetScrnTemplate as test_1.
                    test_1 = t
                    '-----------------------------------------------
                Case 2
                    '-----------------------------------------------
                    s_key = "Scoliometer"
                    ' An empty scoliometer box is stored as "N/A", while the confirmation showed
                    ' "Normal".
                    If cbo_Scoliometer.Text.Length = 0 Then
                        test_1 = "N/A"
                    Else
                        test_1 = cbo_Scoliometer.Text
                    End If
                    ' The spinal-care text becomes the record's Condition through test_2.
                    test_2 = cbo_SpinalCare.Text.Trim
                    '-----------------------------------------------
                Case 4
                    ' When acanthosis is present with no degree text, test_1 is "P"; when it is
                    ' absent, st is a single space, so test_1 is " " and not "P".
                    If chk_AN_PriorTreatment.IsChecked Then
                        s_key = "Prior Treatment"
                    Else
                        s_key = "Visual"
                    End If
                    If chk_AN_present.IsChecked Then
                        st = cbo_AcanthDegree.Text.Trim
                    Else
                        st = " "
                    End If

                    If st.Length = 0 Then
                        test_1 = "P"
                    Else
                        test_1 = st
                    End If

                    '-----------------------------------------------
                Case 5
                    '-----------------------------------------------
                    t = Get_lv_ItemsChecked(lv_ObsrvListDental)
                    ' Dental passes the checked observation list through test_3 in its bracketed
                    ' form.
                    test_3 = t
                    '-----------------------------------------------
                Case 6
                    ' Head lice sets Condition only when treatment is checked; otherwise test_2
                    ' stays "".
                    If chk_LiceTreatment.IsChecked Then
                        test_2 = "Lice Treatment"
                    End If
                    '-----------------------------------------------
                Case 8
                    '-----------------------------------------------
                    s_key = "None"
                    ' Drug screenings always store the same fixed key, result and condition
                    ' values, whatever the form shows.
                    test_1 = "Negative"
                    test_2 = "0"
                    '-----------------------------------------------
                Case Else
                    ' This branch is reached only for k values 3 and 7, which have already exited
                    ' above.
                    Exit Sub
            End Select
            '---------------------------------------------
            scr.Student_Key = -1
            scr.Screening_Type = scr_type
            scr.Screening_Date = date_itm

            result = cbo_Screen_by.Text.Trim

            ' Only the text before the first space is kept, so "XY extra text" becomes "XY".
            i = result.IndexOf(CType(" ", Char))
            If i > -1 Then result = result.Substring(0, i)

            ' Placeholder initials "???" are replaced with NA_Globals.NursesInitials, the unknown
            ' entry is removed again and the screener list is rebuilt with the nurse's initials;
            ' under Option Compare Text this test ignores case.
            If result = "???" Then
                scr.Administered_By = result
                If scr.Administered_By = "???" Then
                    scr.Administered_By = NA_Globals.NursesInitials
                End If
                '---------------------------------------------------------
                Remove_UnknownScreener()

                ' Set_NurseInitials gets the combo, the user list, the school number and the
                ' initials just resolved.
                Generic.Set_NurseInitials(cbo_Screen_by,
                    NA_Users, Lcl_School.School_No, scr.Administered_By)
            Else
                scr.Administered_By = result
            End If

            ' Disposition checkboxes 0, 1 and 2 map to Completed, Referred and ReScreen.
            scr.Completed = chk_Disposition_0.IsChecked
            scr.Referred = chk_Disposition_1.IsChecked

            '---------------------------------------------------------------
            scr.Under_Care = cbo_Under_Care.Text.Trim
            '---------------------------------------------------------------

            scr.Condition = test_2.Trim
            scr.ReScreen = chk_Disposition_2.IsChecked
            scr.Notes = itm
            scr.Result = pass_fail
            scr.School_No = Lcl_School.School_No


            '---------------------------------------------------------
            If scr.Completed Then
                msg &= "      Complete: Yes" & CRLF
            Else
                msg &= "      Complete: No" & CRLF
            End If

            If scr.Referred Then
                msg &= "      Referred: Yes (" & scr.Under_Care & ")" & CRLF
            Else
                msg &= "      Referred: No" & CRLF
            End If

            ' Condition is whatever the Select above left in test_2: a lens caption for vision,
            ' spinal-care text, "Lice Treatment", "0" for drug tests, or "" for the other types.
            If scr.Condition.Length > 0 Then
                msg &= "      Condition: " & scr.Condition & CRLF
            End If
            If scr.ReScreen Then
                msg &= "      ReScreen: Yes" & CRLF
            End If

            msg &= "      Notes: " & scr.Notes & CRLF & CRLF

            ' The finished confirmation text is set on the dialog before the template and delete
            ' statement are added.
            alert.DisplayText = msg
            '---------------------------------------------------------
            ' Prepare an SQL statement to select the records just
            '   submitted when the user selects Alert_OK.
            '     Use the following columns of output from this
            '     form to build the select statement.
            scr = Generic.SetScrnTemplate(scr, scr_type,
                s_key, test_1, test_3)

            ' The template passes through SetScrnTemplate along with type, key, test_1 and test_3,
            ' and is then turned into text with a tab character as the separator.
            alert.ScrnTemplate = scr.Text(CStr(Convert.ToChar(9)))
            '---------------------------------------------------------
            result = "Delete From Screenings Where Student_Key = 999999"
            ' The statement reads scr.Screening_Measure from the record that SetScrnTemplate
            ' returned, so it has to be built after that call; the type and measure are passed to
            ' GenDB.Prep_Fld with widths 12 and 16.
            result &= " And Screening_Type = " & GenDB.Prep_Fld(scr_type, 12)
            result &= " And Screening_Date = " & GenDB.Prep_Fld(date_itm)
            result &= " And Screening_Measure = " & GenDB.Prep_Fld(scr.Screening_Measure, 16)
            '---------------------------------------------------------
            alert.SQL_Statement = result
            '---------------------------------------------------------

            alert.ShowDialog()

        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Logit_n_Dsply,
                235347, "Error processing group screening.", ex,
                "No remedy is available.",
                "StudentInfo:cmd_GrpInsert_Click")
            If rethrow Then Throw
        Finally
            ' The cursor is reset to Arrow and the flag is cleared on every exit, including all
            ' the validation exits and the refused screening types.
            Me.Cursor = Cursors.Arrow

            _InUse_GrpScr = False
        End Try


    End Sub


#End Region


#Region " Create a Visit record "

    ''' <summary>
    ''' Saves the current student and then opens a non-modal screening notice window for the
    ''' selected screening type, its measure and the date in txt_ScrnDate; if any of these is
    ''' missing, the user is asked to select a screening.
    ''' </summary>
    Private Sub cmd_ScrnNotice_Click(sender As Object, e As RoutedEventArgs) Handles cmd_ScrnNotice.Click
        ' Print a screening notice.

        Dim present As Boolean = False

        If _InUse_ScrnNotice Then Exit Sub

        _InUse_ScrnNotice = True

        Try

            ' The handler does nothing without a selected student, and the flag is still cleared
            ' by Finally.
            If Not StudentSelected() Then Exit Sub

            If uiTrace Then Logit.LogMulti("StudentInfo.cmd_ScrnNotice_Click: calling Update_Student_Rec function")
            ' The notice is built only after the save succeeds, so it reflects the data just
            ' entered.
            If Update_Student_Rec(cur_stud) Then

                '---------------------------------------------------
                Dim scrnNotice As New ImmNotc

                scrnNotice.StudentKey = cur_stud.Student_Key
                Dim si As Integer = Get_ScreenTypeNum()

                ' present becomes True only when a type index exists, its name is not empty and
                ' the date box holds a valid date.
                If si > -1 Then
                    scrnNotice.ScreeningType = Get_ScreenTypeName(si)
                    If scrnNotice.ScreeningType.Length > 0 Then
                        ' The measure comes from Get_CurrentScreening at the moment of the click.
                        scrnNotice.ScreeningMeasure = Get_CurrentScreening.Screening_Measure

                        If txt_ScrnDate.Text.Length > 0 AndAlso IsDate(txt_ScrnDate.Text) Then
                            scrnNotice.ScreeningDate = CType(txt_ScrnDate.Text, DateTime)
                            present = True
                        End If
                    End If
                End If

                ' The notice window is opened with Show and not ShowDialog, so this handler
                ' returns, and clears its flag, while the window is still open.
                If present Then
                    scrnNotice.Notice_Type = "Scr"
                    scrnNotice.Show()
                Else
                    SharedFns.ShowMsg("Please select a Screening to be used in the Screening Notice.",
                        "No Screening Selected")
                End If
            End If

        Catch ex As Exception
            If uiTrace Then Logit.LogMulti("StudentInfo.cmd_ScrnNotice_Click: Error _ " & ex.Message)
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Logit_n_Dsply,
                 235544, "Error displaying screening notice.", ex,
                 "No remedy is available.",
                 "StudentInfo:cmd_ScrnNotice_Click")
            If rethrow Then Throw

        Finally
            _InUse_ScrnNotice = False
        End Try


    End Sub

    ''' <summary>
    ''' Opens the visit detail view for a new visit of the current student; a key of 0 or below is
    ''' treated as no student selected.
    ''' </summary>
    Private Sub cmd_CreateVisit_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_CreateVisit.Click
        ' create a Visit record for the selected student.
        If _InUse_Visit Then Exit Sub

        Try
            _InUse_Visit = True

            ' The visit number passed is 0, while cmd_Visit_Detail passes the Visit_No of an
            ' existing visit in that position.
            If cur_stud.Student_Key > 0 Then
                Generic.Send2Detail(cur_stud.Student_Key, 0, False)
            Else
                SharedFns.ShowMsg("You must select a student before you can create a visit record.",
                    "No Student Selected")
            End If

        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Logit_n_Dsply,
                235541, "Error creating a new visit record.", ex,
                "No remedy is available.",
                "StudentInfo:cmd_CreateVisit_Click")
            If rethrow Then Throw
        Finally
            _InUse_Visit = False
        End Try

    End Sub

#Region " View Prior Visit Record "

    ''' <summary>
    ''' Scans disp_Visits for a checked entry and opens that visit's detail using its own student
    ''' key and visit number.
    ''' </summary>
    Private Sub cmd_Visit_Detail_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_Visit_Detail.Click
        ' Open a Visit record from the visit list box
        '   by passing it to Send2Detail
        Dim i As Integer
        Dim j As Integer

        If _InUse_VisitDetail Then Exit Sub

        _InUse_VisitDetail = True

        Try

            j = -1
            ' The scan stops at the first checked entry, so when several are checked only the
            ' earliest in the list is opened.
            For i = 0 To disp_Visits.Count - 1

                If disp_Visits(i).IsChecked Then
                    j = i
                    Exit For
                End If
            Next i

            If j = -1 Then
                SharedFns.ShowMsg("Please select a visit that you want to review.",
                    "No Visit Selected")
                Exit Sub
            Else
                ' The visit's own Student_Key is used instead of cur_stud, so the record opened is
                ' the one from the list.
                Generic.Send2Detail(disp_Visits(j).Student_Key, disp_Visits(j).Visit_No)
            End If

        Catch ex As Exception
            Logit.LogMulti("StudentInfo.cmd_Vist_Detail_Click: Error - " & ex.Message)

            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Logit_n_Dsply,
                235547, "Error displaying visit record.", ex,
                "No remedy is available.",
                "StudentInfo:cmd_Vist_Detail_Click")
            If rethrow Then Throw

        Finally
            _InUse_VisitDetail = False
        End Try

    End Sub

#End Region

#End Region

#Region " Immunization and prophylaxis "

#Region " IHP "

    ''' <summary>
    ''' Resets the button's font weight, lets ChkIHP decide whether to go on, then starts a new IHP
    ''' record and tells the user to pick an IHP or EAP next.
    ''' </summary>
    Private Sub cmd_IHPAdd_Click(sender As Object, e As RoutedEventArgs) Handles cmd_IHPAdd.Click
        ' Add a new IHP record for the selected student.

        If _InUse_AddIHP Then Exit Sub

        Try
            _InUse_AddIHP = True

            ' The font weight goes back to Normal on each click, before ChkIHP is called.
            cmd_IHPAdd.FontWeight = FontWeights.Normal

            Dim cont As Boolean = True
            ' When ChkIHP returns False no record is started, and Finally still clears the flag.
            If Not ChkIHP(cont) Then Exit Sub
            '-----------------------------------------------------------

            AddNew_IHP(-1, 1, "")
            ' The prompt is shown only after AddNew_IHP returns without an exception.
            DisplayInfo.Text = "Next, select an IHP or an EAP."

        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Logit_n_Dsply,
                235520, "Error creating a new IHP record for this student.", ex,
                "No remedy is available.",
                "StudentInfo:cmd_IHPAdd_Click")
            If rethrow Then Throw
        Finally
            _InUse_AddIHP = False
        End Try

    End Sub

#End Region


#End Region


End Class
