' Manages screening records on the student window. Add_Scrn_If_New fills a keyless screening stub
' with per-type defaults, mirrors them into the form controls, and puts it at the head of
' cur_stud.Screenz. Fill_Screening copies an existing screening back into those controls and
' decides whether it stays editable. Chk_Screening_Editable limits edits to a configured number of
' months after the screening date. Both subs save the shared prog_ctrl flag, hold it True while
' they set controls from code, and restore it in Finally. Option Compare Text makes every string
' comparison case-insensitive, including the Select Case tests on "Near", "Pass" and "???".
Option Compare Text

Imports System.Data.SqlClient
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.CntrlHelpers
Imports ProjStuf.NA_Globals
Imports DorvaLor
Imports Generic

Partial Public Class StudentInfo
    Inherits System.Windows.Window


    ''' <summary>
    ''' Only screenings with a real date and a Student_Key below 1 are completed and added; the
    ''' ByRef object itself gets the defaults, so the caller sees them. Blank fields get a default
    ''' value, and the matching control is set to show it.
    ''' </summary>
    Private Sub Add_Scrn_If_New(ByRef cur_scrn As NAV4_DBAcc.Screening)

        Dim prog_ctl_bak As Boolean

        Dim x As Integer, tab_Indx As Integer, hrng_Indx As Integer
        Dim adminby As String, txt As String

        '   Save original setting.
        prog_ctl_bak = prog_ctrl

        Try
            prog_ctrl = True

            ' A date before 1/3/1900 counts as unset, so an undated stub is never added.
            If cur_scrn.Screening_Date < #1/3/1900# Then
                Exit Sub
            End If

            '   Is this a stub created by programatically changing the screening date? No key would exist.
            If cur_scrn.Student_Key < 1 Then
                cur_scrn.Student_Key = cur_stud.Student_Key
                ' The screening type number chooses the Select Case branch below, and its name is
                ' stored on the record. A -1 result leaves the stub unchanged.
                x = Get_ScreenTypeNum()
                If x = -1 Then
                    '   Shouldn't happen.
                    Exit Sub
                End If

                cur_scrn.Screening_Type = Get_ScreenTypeName(x)

                ' New screenings start as passed, and both result checkboxes are set to agree. The
                ' branch for type 3 overrides this with "N/A".
                cur_scrn.Result = "Pass"

                Me.chk_ScrnRes_Fail.IsChecked = False
                Me.chk_ScrnRes_Pass.IsChecked = True

                tab_Indx = GetSelectedScrnIndex()
                If tab_Indx > -1 AndAlso cur_scrn.Screening_Date < #1/3/1900# Then
                    cur_scrn.Screening_Date = Today
                End If

                Select Case x
                    Case 0
                        ' An unrecognised measure text falls back to "Far", the same as a blank
                        ' one, so exactly one distance option is always checked.
                        txt = cur_scrn.Screening_Measure.Trim
                        If txt.Length = 0 Then
                            cur_scrn.Screening_Measure = "Far"
                            Me.Opt_Distance_1.IsChecked = True
                        Else
                            Select Case txt
                                Case "Near"
                                    Me.Opt_Distance_0.IsChecked = True
                                Case "Far"
                                    Me.Opt_Distance_1.IsChecked = True
                                Case "Color"
                                    Me.Opt_Distance_2.IsChecked = True
                                Case Else
                                    cur_scrn.Screening_Measure = "Far"
                                    Me.Opt_Distance_1.IsChecked = True
                            End Select
                        End If

                        ' The acuity, lens and chart defaults apply only when the "Color" option
                        ' is not checked.
                        If Not Me.Opt_Distance_2.IsChecked Then
                            If cur_scrn.Screening_Value.Trim.Length = 0 Then
                                ' The acuity is stored without its "20/" prefix, once per eye. For
                                ' example, a default of "20/40" gives "40:40", or "40:40:40" when
                                ' both eyes are shown.
                                cur_scrn.Screening_Value = (dflt_acuity & ":" & dflt_acuity).Replace("20/", "")
                                Me.cbo_Vision_0.SelectedIndex = Get_cbo_index(Me.cbo_Vision_0, dflt_acuity)
                                Me.cbo_Vision_1.SelectedIndex = Get_cbo_index(Me.cbo_Vision_1, dflt_acuity)
                                If NA_Globals.ShowVisBothEyes Then
                                    cur_scrn.Screening_Value &= ":" & dflt_acuity.Replace("20/", "")
                                    Me.cbo_Vision_2.SelectedIndex = Get_cbo_index(Me.cbo_Vision_2, dflt_acuity)
                                Else
                                    Me.cbo_Vision_2.SelectedIndex = -1
                                End If
                            End If
                            If cur_scrn.Condition.Trim.Length = 0 Then
                                cur_scrn.Condition = "None"
                                Me.Opt_Lens_0.IsChecked = True
                            End If
                            If cur_scrn.ExtraInfo.Trim.Length = 0 Then
                                cur_scrn.ExtraInfo = dflt_chart
                                txt_Chart.Text = ""
                                txt_Chart.Visibility = Windows.Visibility.Collapsed
                                ' tab_Indx is reused here for the chart combo index. A default
                                ' chart missing from the list, or literally "Other", selects
                                ' "Other" and shows the default's text in txt_Chart.
                                tab_Indx = Get_cbo_index(Me.cbo_Chart, dflt_chart)
                                If tab_Indx = -1 OrElse dflt_chart = "Other" Then
                                    tab_Indx = Get_cbo_index(Me.cbo_Chart, "Other")
                                    txt_Chart.Text = dflt_chart
                                    txt_Chart.Visibility = Windows.Visibility.Visible
                                End If
                                Me.cbo_Chart.SelectedIndex = tab_Indx
                            End If
                        End If

                    Case 1
                        If cur_scrn.Screening_Measure.Trim.Length = 0 Then
                            cur_scrn.Screening_Measure = dflt_dblvl
                            Me.cbo_dbs.SelectedIndex = Get_cbo_index(Me.cbo_dbs, dflt_dblvl)
                        End If

                        If cur_scrn.Screening_Value.Trim.Length = 0 Then
                            ' There is one "Y" per hearing checkbox. The loop ticks all ten,
                            ' chk_Hearing_0 through index 9, so the stored string and the boxes
                            ' match.
                            cur_scrn.Screening_Value = "YYYYYYYYYY"
                            For hrng_Indx = 0 To 9
                                GetControl(Me.chk_Hearing_0, hrng_Indx).IsChecked = True
                            Next
                        End If

                        cur_scrn.Condition = ""
                        cur_scrn.ExtraInfo = ""

                    Case 2
                        If cur_scrn.Screening_Measure.Trim.Length = 0 Then
                            ' These defaults are set only when the measure is blank. The measure
                            ' then depends on whether Opt_Spinal_0 is checked, and ExtraInfo gets
                            ' one "N" for each of ObsrvMaxNo observations.
                            cur_scrn.Screening_Value = " "
                            cur_scrn.Under_Care = ""
                            cur_scrn.Condition = ""
                            cur_scrn.ExtraInfo = New String("N", ObsrvMaxNo)
                            If Me.Opt_Spinal_0.IsChecked Then
                                cur_scrn.Screening_Measure = "Prior Treatment"
                            Else
                                cur_scrn.Screening_Measure = "Scoliometer"
                            End If
                        End If
                        If cur_scrn.Notes.Trim.Length = 0 Then
                            cur_scrn.Notes = ""
                        End If

                    Case 3
                        If cur_scrn.Screening_Measure.Trim.Length = 0 Then
                            cur_scrn.Screening_Measure = "Ht:Wt"
                        End If
                        If cur_scrn.Screening_Value.Trim.Length = 0 Then
                            cur_scrn.Screening_Value = "0:0"
                            Me.txt_HtWt_0.Text = ""
                            Me.txt_HtWt_1.Text = ""
                        End If
                        cur_scrn.Condition = ""
                        cur_scrn.ExtraInfo = ""
                        ' Type 3 keeps no pass or fail result, which overrides the "Pass" set
                        ' above.
                        cur_scrn.Result = "N/A"

                    Case 4       '   BMI.
                        If cur_scrn.Screening_Measure.Trim.Length = 0 Then
                            cur_scrn.Screening_Measure = "Visual"
                        End If
                        If cur_scrn.Screening_Value.Trim.Length = 0 Then
                            cur_scrn.Screening_Value = ""
                        End If

                    Case 5, 6    '   Hair Types
                        If cur_scrn.Screening_Measure.Trim.Length = 0 Then
                            cur_scrn.Screening_Measure = "Visual"
                        End If
                        If cur_scrn.Screening_Value.Trim.Length = 0 Then
                            cur_scrn.Screening_Value = "Pass"
                            cur_scrn.Under_Care = ""
                        End If
                        If cur_scrn.ExtraInfo.Trim.Length = 0 Then
                            cur_scrn.ExtraInfo = New String("N", ObsrvMaxNo)
                        End If
                        cur_scrn.Condition = ""
                        ' Type 6 ends with an empty ExtraInfo, even after the "N" string was just
                        ' assigned.
                        If x = 6 Then cur_scrn.ExtraInfo = "" '   CDC Screening

                    Case 7  '   BP
                        If cur_scrn.Screening_Measure.Trim.Length = 0 Then
                            cur_scrn.Screening_Measure = "Manual"
                        End If
                        If cur_scrn.Screening_Value.Trim.Length = 0 Then
                            cur_scrn.Screening_Value = "0/0"
                        End If

                    Case Else
                        Exit Sub
                End Select

                ' The screener's initials come from the combo text. A blank falls back to
                ' NursesInitials. "???" keeps the record's current screener, or becomes empty when
                ' that is also "???". Any other text is cut at its first space, so "AB extra"
                ' gives "AB".
                adminby = Me.cbo_Screen_by.Text.Trim
                If adminby.Length = 0 Then
                    '   Shouldn't hapen.
                    adminby = NA_Globals.NursesInitials
                ElseIf adminby = "???" Then
                    If cur_scrn.Administered_By = "???" Then
                        adminby = ""
                    Else
                        '   What if it equals 'nothing' (or blank)?  Will go with not having a value at all.
                        adminby = cur_scrn.Administered_By
                    End If
                    ' Once a real value is settled, the "???" placeholder added by Fill_Screening
                    ' is dropped and the combo is refilled for the record's school.
                    Me.Remove_UnknownScreener()
                    Set_NurseInitials(Me.cbo_Screen_by, NA_Users, cur_scrn.School_No, cur_scrn.Administered_By)
                Else
                    '   There shouldn't be anything beyond the initials.  We did this with NA_user entries.
                    tab_Indx = adminby.IndexOf(" "c)     '   Find first <space>.
                    If tab_Indx > -1 Then
                        adminby = adminby.Substring(0, tab_Indx)
                    End If
                End If
                cur_scrn.Administered_By = adminby  '   Allow for possibility that no value exists.

                ' Inserting at index 0 puts the new screening first in the list. The cast assumes
                ' Screenz is a List(Of Screening) at run time.
                If cur_stud.Screenz.Count = 0 Then
                    CType(cur_stud.Screenz, List(Of NAV4_DBAcc.Screening)).Add(cur_scrn)
                Else
                    CType(cur_stud.Screenz, List(Of NAV4_DBAcc.Screening)).Insert(0, cur_scrn)
                End If
                Me("Screenz") = True

                ' The history for this type is redrawn so the added screening appears.
                ShowScrnHistory(x)

            End If

        Catch ex As Exception
            ' Errors are only logged, so the caller continues. The Finally block still restores
            ' prog_ctrl.
            Share_Rpts.Put2LogFile("StudentInfo.Add_Scrn_If_New: Error - " & ex.Message)
        Finally
            prog_ctrl = prog_ctl_bak
        End Try

    End Sub

    ''' <summary>
    ''' Returns False, after showing a message, when the screening date plus the allowed months
    ''' falls before today. Text that is not a date, such as a blank new screening, is always
    ''' editable.
    ''' </summary>
    Private Function Chk_Screening_Editable(datTxt As String) As Boolean
        ' The Static local is read from "ScrnOpenDur" on the first call and cached. A blank
        ' setting gives 12 months, and ParseInt falls back to 12. Values below 1 are raised to 1,
        ' so the cache never returns to 0 and the setting is not read again.
        Static openDurMonths As Integer = 0
        Dim txt As String, scrnDat As Date

        If openDurMonths = 0 Then
            txt = clsListParams.Value("Global", "ScrnOpenDur").Trim
            If txt.Length = 0 Then
                openDurMonths = 12
            Else
                openDurMonths = ParseInt(txt, 12)
                If openDurMonths < 1 Then
                    openDurMonths = 1
                End If
            End If
        End If

        If IsDate(datTxt) Then
            '   Make sure we're not dealing with a new screening.
            scrnDat = CDate(datTxt)
            ' Example with 12 months: a screening dated 3/15 stays editable through 3/15 a year
            ' later and is refused from the next day.
            If scrnDat.AddMonths(openDurMonths) < Today Then
                txt = "This screening may no longer be edited since it has" & CRLF
                txt &= "exceeded the number of months allowed for editing (" & openDurMonths.ToString & ")." & CRLF & CRLF
                txt &= "Note: This length of time may be changed in" & CRLF
                txt &= "          Administrative Tasks > Lists > Values > Preferences"
                ShowMsg(txt, "Record No Longer Editable")
                Return False
            End If
        End If

        Return True

    End Function

    ''' <summary>
    ''' Nothing happens while the screening tab is hidden. Otherwise the fields of scr are written
    ''' into the controls, with prog_ctrl held True until the Finally block.
    ''' </summary>
    Private Sub Fill_Screening(ByRef scr As NAV4_DBAcc.Screening)
        '   Fills screening data 
        Dim tab_Indx As Integer
        Dim canedit As Boolean, need_new_scrn As Boolean
        Dim prog_ctl_bak As Boolean

        '   Save original setting.
        prog_ctl_bak = prog_ctrl
        Try
            If Me.tab_Scr.Visibility <> Windows.Visibility.Visible Then
                Exit Sub
            End If
            prog_ctrl = True

            ' A screening counts as new when no student is selected or the student has no key yet.
            ' New screenings show as completed, never referred, and passed.
            need_new_scrn = Not StudentSelected() OrElse cur_stud.Student_Key < 1

            With scr
                If .Screening_Date > #1/3/1900# Then
                    ' An unset date (1/3/1900 or earlier) shows as an empty box.
                    txt_ScrnDate.Text = .Screening_Date.ToString("M/dd/yy")
                Else
                    txt_ScrnDate.Text = ""
                End If

                tab_Indx = Set_NurseInitials(Me.cbo_Screen_by, NA_Users, .School_No, .Administered_By)

                ' When the stored screener is not in the list and the combo is read-only, a "???"
                ' entry is found or added so the combo still shows a selection. Add_Scrn_If_New
                ' later resolves and removes that entry.
                If tab_Indx = -1 AndAlso Me.cbo_Screen_by.IsReadOnly Then
                    '   Let's see if the unknown screener entry exists.
                    SafeNativeMethods.Do_Events()

                    tab_Indx = Get_cbo_index(Me.cbo_Screen_by, "???", False, "", True)
                    If tab_Indx = -1 Then
                        '   If not, we'll have to add it.
                        Add_cbo_Item(Me.cbo_Screen_by, "???", -1)
                        tab_Indx = Get_cbo_index(Me.cbo_Screen_by, "???", False, "", True)
                    End If

                    Me.cbo_Screen_by.SelectedIndex = tab_Indx
                End If

                If (.Completed OrElse need_new_scrn) Then
                    Me.chk_Disposition_0.IsChecked = True
                Else
                    Me.chk_Disposition_0.IsChecked = False
                End If

                If (.Referred AndAlso Not need_new_scrn) Then
                    Me.chk_Disposition_1.IsChecked = True
                    ' A referred screening leaves the Under_Care combo with the same read-only
                    ' state as the date box. Otherwise the combo is locked.
                    cbo_IsReadOnly(Me.cbo_Under_Care, txt_ScrnDate.IsReadOnly)
                Else
                    Me.chk_Disposition_1.IsChecked = False
                    cbo_IsReadOnly(Me.cbo_Under_Care, True)
                End If
                set_cbo_Value(Me.cbo_Under_Care, .Under_Care, False, "", False)

                If .ReScreen Then
                    Me.chk_Disposition_2.IsChecked = True
                Else
                    Me.chk_Disposition_2.IsChecked = False
                End If
                Me.txt_ScrnNotes.Text = .Notes

                ' Ht/Wt screenings keep their stored result even when new. A result other than
                ' "Pass" or "Fail", such as "N/A", leaves both boxes clear.
                If need_new_scrn AndAlso .Screening_Type <> "Ht/Wt" Then
                    Me.chk_ScrnRes_Fail.IsChecked = False
                    Me.chk_ScrnRes_Pass.IsChecked = True
                Else
                    Select Case .Result
                        Case "Pass"
                            Me.chk_ScrnRes_Fail.IsChecked = False
                            Me.chk_ScrnRes_Pass.IsChecked = True
                        Case "Fail"
                            Me.chk_ScrnRes_Pass.IsChecked = False
                            Me.chk_ScrnRes_Fail.IsChecked = True
                        Case Else
                            Me.chk_ScrnRes_Pass.IsChecked = False
                            Me.chk_ScrnRes_Fail.IsChecked = False
                    End Select
                End If

                Fill_ScreeningSpecific(scr)

                '   Decide if we should lock the screening record - allow editing.
                canedit = (Not StudentSelected() OrElse (.Screening_Date > #1/3/1900#))
                Me.gb_Screen_0.IsEnabled = canedit

                ' Focus moves to the date box only when this call was not itself made under
                ' programmatic control.
                If Not canedit AndAlso Not prog_ctl_bak Then
                    Me.txt_ScrnDate.Focus()
                End If

            End With

        Catch ex As Exception
            Const msg_0 As String = "No remedy is available."
            Const msg_1 As String = "Error filling screening data onto form."
            ' HandleError logs with the Logoff_Stop action and code 235370. Its return value
            ' decides whether the exception propagates, and prog_ctrl is restored either way.
            rethrow = errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.Logoff_Stop, 235370,
                                msg_1, ex, msg_0, "StudentInfo:Fill_Screening")
            If rethrow Then Throw
        Finally
            prog_ctrl = prog_ctl_bak
        End Try
    End Sub

End Class
