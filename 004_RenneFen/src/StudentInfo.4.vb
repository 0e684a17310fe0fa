' Fills the Screenings tab of the student window. Fill_Tab_Screenings sets the tab up once: it
' loads the combo and list options and removes the screening sub-tabs that are not configured. On
' every call it also decides whether screenings may be entered. Fill_ScreeningSpecific copies one
' Screening record onto the controls of its type's sub-tab, decoding the packed string fields
' Screening_Value, Screening_Measure, Condition and ExtraInfo, and for several types it writes
' defaults back into the record when a value is missing or malformed. It does nothing until
' Fill_Tab_Screenings has made tab_Scr visible, and it relies on the combos and shared ProjStuf
' lists loaded there. Because of Option Compare Text, = and Select Case string tests here ignore
' case, but String methods such as Contains, Replace and IndexOf do not.
Option Compare Text
Imports System.Windows
Imports System.Windows.Controls
Imports DorvaLor

Imports NAV4_DBAcc

Partial Class StudentInfo
    Inherits Window

    ''' <summary>
    ''' Moves the fields of scr onto the sub-tab controls for its Screening_Type; an unrecognised
    ''' type changes nothing. scr is ByRef and several branches assign to its properties
    ''' (Screening_Value, Screening_Measure, ExtraInfo), so the caller's record carries those
    ''' defaults afterwards.
    ''' </summary>
    Private Sub Fill_ScreeningSpecific(ByRef scr As Screening)

        Dim ed As Integer
        Dim pd As Integer
        Dim sv As Integer
        Dim wt As Double
        Dim ht As Double
        Dim asOS As String
        Dim sR As String
        Dim sL As String
        Dim sInfo As String

        ' The prior prog_ctrl value is kept so the Finally block restores it rather than forcing
        ' False; a caller that already set it keeps it set.
        Dim was_ctrl As Boolean = Me.prog_ctrl
        Try

            ' Visibility.Visible is the zero enum value, so this exits whenever tab_Scr is Hidden
            ' or Collapsed, which is the case until Fill_Tab_Screenings finishes its one-time
            ' setup. The exit happens before prog_ctrl is changed.
            If Me.tab_Scr.Visibility Then Exit Sub
            Me.prog_ctrl = True

            With scr

                Select Case .Screening_Type

                    Case "Vision"
                        Select Case .Condition
                            Case "Contacts"
                                Me.Opt_Lens_1.IsChecked = True
                            Case "Glasses"
                                Me.Opt_Lens_2.IsChecked = True
                            Case Else
                                Me.Opt_Lens_0.IsChecked = True
                        End Select
                        Me.txt_Chart.Text = ""
                        Me.txt_Chart.Visibility = Visibility.Collapsed
                        ' Looks the chart name up in cbo_Chart; -1 means it is not one of the
                        ' loaded choices.
                        pd = CntrlHelpers.Get_cbo_index(Me.cbo_Chart, .ExtraInfo, False, "", True)
                        ' An unknown chart name, or the literal "Other", selects the "Other" entry
                        ' and shows the raw text in txt_Chart. For example, an ExtraInfo of "XYZ"
                        ' that is not in the list selects "Other" with "XYZ" in the box.
                        If pd = -1 OrElse .ExtraInfo = "Other" Then
                            pd = CntrlHelpers.Get_cbo_index(Me.cbo_Chart, "Other")
                            Me.txt_Chart.Text = .ExtraInfo
                            Me.txt_Chart.Visibility = Visibility.Visible
                        End If
                        Me.cbo_Chart.SelectedIndex = pd
                        asOS = .Screening_Value.Trim
                        sR = ""
                        sL = ""
                        Dim sT As String = ""
                        ' An empty value is replaced by the default acuity for right, left and
                        ' both eyes unless the result is "N/A". The stored value becomes three
                        ' colon-separated parts with "20/" removed, so a default of "20/40" would
                        ' be saved as "40:40:40".
                        If asOS.Length = 0 AndAlso .Result <> "N/A" Then
                            sR = dflt_acuity
                            sL = dflt_acuity
                            sT = dflt_acuity
                            .Screening_Value = String.Concat(dflt_acuity, ":", dflt_acuity, ":", dflt_acuity) _
                                               .Replace("20/", "")
                        Else
                            ' Otherwise the stored string is split into right, left and both-eye
                            ' parts, which are then matched into the three acuity combos.
                            DorvaLor.Share_Rpts.VisionParse(asOS, sR, sL, sT)
                        End If
                        CntrlHelpers.Set_cbo_Value(Me.cbo_Vision_0, sR, False, "", True)
                        CntrlHelpers.Set_cbo_Value(Me.cbo_Vision_1, sL, False, "", True)
                        CntrlHelpers.Set_cbo_Value(Me.cbo_Vision_2, sT, False, "", True)

                        ' Any "+" is stripped before matching. A measure other than Near, Far or
                        ' Color leaves the distance options and grd_NearFarData as they were.
                        asOS = .Screening_Measure.Replace("+", "").Trim
                        Select Case asOS
                            Case "Near"
                                Me.Opt_Distance_0.IsChecked = True
                                Me.grd_NearFarData.Visibility = Visibility.Visible
                            Case "Far"
                                Me.Opt_Distance_1.IsChecked = True
                                Me.grd_NearFarData.Visibility = Visibility.Visible
                            Case "Color"
                                Me.Opt_Distance_2.IsChecked = True
                                Me.grd_NearFarData.Visibility = Visibility.Hidden
                        End Select
                        ' The two corneal checkboxes are kept mutually exclusive; any other
                        ' TestRes1 text clears both. The same pattern follows for eye movement
                        ' with TestRes2.
                        If .TestRes1 = "Centered" Then
                            Me.chk_Corneal_Centered.IsChecked = True
                            Me.chk_Corneal_NotCentered.IsChecked = False
                        ElseIf .TestRes1 = "Not Centered" Then
                            Me.chk_Corneal_Centered.IsChecked = False
                            Me.chk_Corneal_NotCentered.IsChecked = True
                        Else
                            Me.chk_Corneal_Centered.IsChecked = False
                            Me.chk_Corneal_NotCentered.IsChecked = False
                        End If
                        If .TestRes2 = "No Eye Move" Then
                            Me.chk_NoEyeMove.IsChecked = True
                            Me.chk_EyeMove.IsChecked = False
                        ElseIf .TestRes2 = "Eye Move" Then
                            Me.chk_NoEyeMove.IsChecked = False
                            Me.chk_EyeMove.IsChecked = True
                        Else
                            Me.chk_NoEyeMove.IsChecked = False
                            Me.chk_EyeMove.IsChecked = False
                        End If

                        Me.cbo_AutoScrnDev.SelectedIndex = CntrlHelpers.Get_cbo_index(Me.cbo_AutoScrnDev, .Device, False, "", True)
                        ' Marks the list items named in ListItems as selected, then reorders both
                        ' the list and its view so checked entries come first.
                        CntrlHelpers.lv_SelectItems(Me.disp_SL_SignsSymptoms, .ListItems)
                        Me.disp_SL_SignsSymptoms.SortBySelected()
                        lv_Sort(Me.lv_SignsSymptoms, "Put_Checks2Top")

                    Case "Hearing"
                        ' The decibel combo is matched after removing "+"; a miss (-1) falls
                        ' through to the defaults below.
                        sv = CntrlHelpers.Get_cbo_index(Me.cbo_dbs, .Screening_Measure.Replace("+", ""))
                        If sv = -1 Then
                            ' A level of "0" or an "N/A" result selects the first entry. Otherwise
                            ' the default level is tried and, only when it exists in the list, is
                            ' also written back to Screening_Measure; if it is absent too, sv
                            ' stays -1 and nothing is selected.
                            If .Screening_Measure.Replace("+", "") = "0" OrElse .Result = "N/A" Then
                                sv = 0
                            Else
                                sv = CntrlHelpers.Get_cbo_index(Me.cbo_dbs, dflt_dblvl)
                                If sv > -1 Then
                                    .Screening_Measure = dflt_dblvl
                                End If
                            End If
                        End If
                        Me.cbo_dbs.SelectedIndex = sv

                        ' With no student selected, or a stored value shorter than 22 characters,
                        ' the layout comes from GetHearingValue. The loop below reads characters
                        ' up to index 21, so at least 22 are needed.
                        If StudentSelected() = False Then
                            asOS = GetHearingValue()
                        Else
                            asOS = .Screening_Value.Trim.ToUpper
                            If asOS.Length < 22 Then asOS = GetHearingValue()
                        End If
                        ' Positions 0-9 hold one flag per ear/frequency checkbox, and each pair j,
                        ' j+1 shares the caption checkbox j \ 2.
                        For j As Integer = 0 To 9
                            Dim cbx As CheckBox = CntrlHelpers.GetControl(Me.chk_Hearing_0, j)
                            Dim cbxCap As CheckBox = CntrlHelpers.GetControl(Me.chk_Hearing_Caption_0, j \ 2)

                            ' On even j, the two digits at j+12 give the frequency in hundreds of
                            ' Hz, so positions 12-21 cover the five captions. For example "10"
                            ' becomes "1000 Hz" and "05" parses to 5, giving "500 Hz"; zero or
                            ' unparsable digits show "N/A".
                            If (j Mod 2) = 0 Then  ' get the freq values
                                sv = SharedFns.ParseInt(asOS.Substring(j + 12, 2), 0)
                                If sv > 0 Then
                                    cbxCap.Content = sv.ToString & "00 Hz"
                                Else
                                    cbxCap.Content = "N/A"
                                End If
                            End If
                            ' "." clears both boxes, "N" leaves the ear box unchecked but the
                            ' caption checked, and any other character checks both. The caption is
                            ' set again on the odd j of each pair, so the odd position's character
                            ' decides its final state.
                            Select Case asOS.Substring(j, 1)
                                Case "."
                                    cbx.IsChecked = False
                                    cbxCap.IsChecked = False
                                Case "N"
                                    cbx.IsChecked = False
                                    cbxCap.IsChecked = True
                                Case Else
                                    cbx.IsChecked = True
                                    cbxCap.IsChecked = True
                            End Select
                        Next
                        ' Receives the record's original Screening_Value, not the GetHearingValue
                        ' fallback, together with the read-only state of the decibel combo.
                        Set_Access_Scrns_Hearing(.Screening_Value, Me.cbo_dbs.IsReadOnly)

                    Case "Spinal"
                        ' Only the exact measure "Prior Treatment" (ignoring "+" and case) selects
                        ' the first option; every other value selects the second.
                        If .Screening_Measure.Replace("+", "") = "Prior Treatment" Then
                            Me.Opt_Spinal_0.IsChecked = True
                        Else
                            Me.Opt_Spinal_1.IsChecked = True
                        End If
                        CntrlHelpers.Set_cbo_Value(Me.cbo_SpinalCare, .Condition)
                        Me.lbl_SpinalCat.Content = ""
                        ' The selection is cleared first so that a value not found by
                        ' Set_cbo_Value leaves the scoliometer combo empty instead of showing the
                        ' previous student's reading.
                        Me.cbo_Scoliometer.SelectedIndex = -1
                        CntrlHelpers.Set_cbo_Value(Me.cbo_Scoliometer, .Screening_Value, False, "", True)
                        SetScoliometerText(.Screening_Value)

                        Dim spnlObsStr As String
                        ' The observation string must be exactly 15 characters. Any other length,
                        ' including empty, is converted by Map_Spinal_Obs, and the converted
                        ' string is written back to ExtraInfo.
                        If .ExtraInfo.Trim.Length = 0 OrElse .ExtraInfo.Length <> 15 Then
                            spnlObsStr = ProjStuf.Map_Spinal_Obs(.ExtraInfo)
                            .ExtraInfo = spnlObsStr
                        Else
                            spnlObsStr = .ExtraInfo
                        End If
                        ' Characters 0-11 form six pairs, one row per body area. For each row the
                        ' odd position is passed first and the even position second, and "Y" (any
                        ' case) counts as true.
                        Me.disp_Spinals.Clear()
                        With Me.disp_Spinals
                            .Add(New dispSpinal("Shoulder elevated", spnlObsStr.Substring(1, 1) = "Y",
                                                spnlObsStr.Substring(0, 1) = "Y") With {.IsEnabled = True})
                            .Add(New dispSpinal("Shoulder blade prominent", spnlObsStr.Substring(3, 1) = "Y",
                                                spnlObsStr.Substring(2, 1) = "Y") With {.IsEnabled = True})
                            .Add(New dispSpinal("Arm-body space increased", spnlObsStr.Substring(5, 1) = "Y",
                                                spnlObsStr.Substring(4, 1) = "Y") With {.IsEnabled = True})
                            .Add(New dispSpinal("Hip elevated", spnlObsStr.Substring(7, 1) = "Y",
                                                spnlObsStr.Substring(6, 1) = "Y") With {.IsEnabled = True})
                            .Add(New dispSpinal("Ribs elevated", spnlObsStr.Substring(9, 1) = "Y",
                                                spnlObsStr.Substring(8, 1) = "Y") With {.IsEnabled = True})
                            .Add(New dispSpinal("Lumbar area elevated", spnlObsStr.Substring(11, 1) = "Y",
                                                spnlObsStr.Substring(10, 1) = "Y") With {.IsEnabled = True})
                        End With
                        ' The grid is re-bound to the rebuilt collection after it is cleared and
                        ' refilled.
                        Me.dg_Spinal.ItemsSource = Me.disp_Spinals
                        ' Characters 12-14 drive the three extra checkboxes, whose captions
                        ' Fill_Tab_Screenings sets from ObsrvSpinal(6) to ObsrvSpinal(8).
                        Me.chk_ScrnSpnl_0.IsChecked = spnlObsStr.Substring(12, 1) = "Y"
                        Me.chk_ScrnSpnl_1.IsChecked = spnlObsStr.Substring(13, 1) = "Y"
                        Me.chk_ScrnSpnl_2.IsChecked = spnlObsStr.Substring(14, 1) = "Y"

                    Case "Ht/Wt"
                        ' Weight and height are parsed out of the value string, and pass/fail is
                        ' cleared because this type has no pass/fail result.
                        DorvaLor.Share_Rpts.HtWtParse(.Screening_Value, wt, ht)
                        Update_HtWt(wt, ht, .Screening_Date)
                        Me.chk_ScrnRes_Pass.IsChecked = False
                        Me.chk_ScrnRes_Fail.IsChecked = False

                    Case "Acanthosis"
                        If .Screening_Measure = "Prior Treatment" Then
                            Me.chk_AN_PriorTreatment.IsChecked = True
                        Else
                            Me.chk_AN_PriorTreatment.IsChecked = False
                        End If
                        ' A trailing space guarantees a first character even for an empty value,
                        ' so an empty value reads as " " and falls into the not-present branch.
                        sR = (.Screening_Value & " ").Substring(0, 1)
                        ' " " or "0" means not present, and the degree controls are cleared and
                        ' collapsed. "1", "2", "3", "4" or "P" means present and shows the degree.
                        ' Contains is case-sensitive, so a lowercase "p" goes to the last branch.
                        If " 0".Contains(sR) Then
                            Me.chk_AN_present.IsChecked = False
                            Me.cbo_AcanthDegree.Text = ""
                            Me.cbo_AcanthDegree.SelectedIndex = -1
                            Me.lbl_AcanthDegree.Visibility = Visibility.Collapsed
                            Me.cbo_AcanthDegree.Visibility = Visibility.Collapsed
                        ElseIf "1234P".Contains(sR) Then
                            Me.chk_AN_present.IsChecked = True
                            CntrlHelpers.Set_cbo_Value(Me.cbo_AcanthDegree, .Screening_Value, True, "", True)
                            Me.lbl_AcanthDegree.Visibility = Visibility.Visible
                            Me.cbo_AcanthDegree.Visibility = Visibility.Visible
                        Else
                            ' Any other code is blanked in the record, and the degree controls are
                            ' shown empty.
                            sR = ""
                            .Screening_Value = sR
                            Me("Screenz") = True
                            Me.chk_AN_present.IsChecked = False
                            Me.cbo_AcanthDegree.Text = ""
                            Me.cbo_AcanthDegree.SelectedIndex = -1
                            Me.lbl_AcanthDegree.Visibility = Visibility.Visible
                            Me.cbo_AcanthDegree.Visibility = Visibility.Visible
                        End If
                        sR = ""
                        sL = ""
                        ' Condition holds one blood pressure pair, shown in the first two boxes.
                        SharedFns.BP_Parse(.Condition, sR, sL)
                        Me.txt_BloodPressure_0.Text = sR
                        Me.txt_BloodPressure_1.Text = sL

                        sInfo = .ExtraInfo
                        ' ExtraInfo holds a second pair before an optional "|". For example
                        ' "120/80|x" parses "120/80" into the third and fourth boxes, and with no
                        ' "|" the whole string is parsed.
                        ed = sInfo.IndexOf("|"c)
                        If ed > -1 Then
                            SharedFns.BP_Parse(sInfo.Substring(0, ed), sR, sL)
                        Else
                            SharedFns.BP_Parse(sInfo, sR, sL)
                        End If
                        Me.txt_BloodPressure_2.Text = sR
                        Me.txt_BloodPressure_3.Text = sL
                        If ed > -1 Then
                            sInfo = (sInfo & " ").Substring(ed + 1).Trim
                        Else
                            sInfo = ""
                        End If
                        ' Height and weight come from the record's own parser here rather than
                        ' from Screening_Value as in the Ht/Wt case.
                        .HtWtParse(True, wt, ht)
                        Update_HtWt_Acanth(wt, ht, .Screening_Date)

                    Case "Dental"
                        ' Reads the window's current screening rather than scr. Bracketed items
                        ' such as "[A][B][C]" become "A~B~C" before being selected in the shared
                        ' dental list.
                        Dim s As String = Me.Get_CurrentScreening.ExtraInfo
                        s = s.Replace("][", "~").Replace("[", "").Replace("]", "")
                        CntrlHelpers.lv_SelectItems(ProjStuf.disp_SL_Dental, s)

                    Case "Head Lice"
                        ' Padding with "N" up to ObsrvMaxNo makes missing trailing flags read as
                        ' unchecked. Each shared head lice item j is then checked when character j
                        ' is "Y".
                        Dim s As String = (Me.Get_CurrentScreening.ExtraInfo).PadRight(ObsrvMaxNo, "N"c)
                        For j As Integer = 0 To ProjStuf.disp_SL_HeadLice.Count - 1
                            ProjStuf.disp_SL_HeadLice(j).IsChecked = ("Y" = s.Substring(j, 1))
                        Next
                        ' The items' IsChecked values were changed in place, so the list view is
                        ' refreshed to redraw them.
                        Me.lv_ObsrvListHL.Items.Refresh()
                        ' Any non-blank Condition counts as treatment.
                        Me.chk_LiceTreatment.IsChecked = (.Condition.Trim.Length > 0)
                        Me.lbl_Scrn_HLDescr.Content = ""
                        Me.SetHeadLiceText(s)

                    Case "Blood Press"
                        Update_BP_Stats(scr, True)
                        ' ExtraInfo is split at the first "|". The text before it is shown as the
                        ' pulse, with zero turned into a blank by MakeZeroBlank, so "72|x" shows
                        ' "72". With no "|", the whole trimmed text is used.
                        Dim bp As String = .ExtraInfo.Trim & " "
                        ed = bp.IndexOf("|")
                        Dim diaBP As String
                        If ed = -1 Then
                            diaBP = ""
                            bp = bp.Trim
                        Else
                            diaBP = bp.Substring(ed + 1).Trim
                            bp = bp.Substring(0, ed)
                        End If
                        Me.txt_BP_Pulse.Text = SharedFns.MakeZeroBlank(bp)
                        .HtWtParse(True, wt, ht)
                        Update_HtWt_BP(wt, ht, .Screening_Date)

                    Case "Drug"
                        ' Condition is read as an integer, with 0 when it is not numeric, and
                        ' formatted as a time.
                        Me.txt_DrugTime.Text = SharedFns.FmtTime(SharedFns.ParseInt(.Condition, 0))
                        CntrlHelpers.Set_cbo_Value(Me.cbo_DrugReason, .ExtraInfo, False, "", True)
                        CntrlHelpers.Set_cbo_Value(Me.cbo_DrugResult, .Screening_Value, False, "", True)
                        ' Notify is checked unless the measure begins with "NONE" in any case.
                        Me.chk_Drug_Notify.IsChecked = Not .Screening_Measure.ToUpper.StartsWith("NONE")

                End Select

            End With
            ' Leaving here still runs the Finally block, so prog_ctrl is restored on normal exit
            ' too.
            Exit Sub

        Catch ex As Exception
            ' The error is logged with its code and context, and is rethrown only when the handler
            ' returns True in the shared rethrow field.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Log_and_Continue,
                                                    235370, "Error filling specific screening data onto screening sub-tab.",
                                                    ex, "No remedy is available.",
                                                    "StudentInfo:Fill_ScreeningSpecific")
            If rethrow Then Throw
        Finally
            Me.prog_ctrl = was_ctrl
        End Try

    End Sub
    ''' <summary>
    ''' The one-time setup runs on the first call for each new student key, guarded by the empty
    ''' Vision combo. The screening mode (Allow, None or Group) is set on every call.
    ''' </summary>
    Private Sub Fill_Tab_Screenings()
        ' wrapper for all routines to keep Screenings tab up to date
        Static prevStudKey As Integer = -99
        ' Static keeps prevStudKey between calls on the same window. Starting at -99 means the
        ' first call differs from any real key other than -99.
        Dim ed As Integer

        If prevStudKey <> Me.cur_stud.Student_Key Then
            prevStudKey = Me.cur_stud.Student_Key
            ' cbo_Vision_0 is filled below, so this block runs only while that combo is still
            ' empty.
            If Me.cbo_Vision_0.Items.Count = 0 Then  ' do this once
                Dim tabItemNotSet As Boolean = True
                If uiTrace Then ProjStuf.Logit.LogMulti("StudentInfo:FillTab-Begin populating listboxes on Screenings tab.")
                Me.HW_Vals = New HtsWts
                ' BeginInit and EndInit bracket the bulk changes to the tab's controls.
                Me.tab_SI_Screenings.BeginInit()
                Generic.Load_NurseInits(Me.cbo_Screen_by, ProjStuf.NA_Users, False, False)
                If ProjStuf.NA_Globals.ShowVisBothEyes Then
                    Me.dg_ScrnHist_Col1.Header = "R/L Eyes"
                    Me.dg_ScrnHist_Col2.Header = "Both Eyes"
                End If
                Update_ScreeningHistoryGrid()

                ' The configured screening types decide which observation lists are bound and
                ' which sub-tabs survive the loop below.
                Dim scrnTypes As Collections.ObjectModel.Collection(Of String) = Generic.Get_Screenings_List
                ' These bind the shared ProjStuf lists, which Fill_ScreeningSpecific later checks
                ' and unchecks in place.
                If scrnTypes.Contains("Dental") Then Me.lv_ObsrvListDental.ItemsSource = ProjStuf.disp_SL_Dental
                If scrnTypes.Contains("Head Lice") Then Me.lv_ObsrvListHL.ItemsSource = ProjStuf.disp_SL_HeadLice

                ' The acuity options are loaded once into the right-eye combo, then cloned so the
                ' left and both-eye combos offer the same choices.
                ed = CntrlHelpers.cbo_Load_from_INI(INILists.GetSource("Vision_Acuity"), Me.cbo_Vision_0, "Vision_Acuity", True)
                CntrlHelpers.Clone_Combobox(Me.cbo_Vision_0, Me.cbo_Vision_1)
                CntrlHelpers.Clone_Combobox(Me.cbo_Vision_0, Me.cbo_Vision_2)

                ed = CntrlHelpers.cbo_Load_from_INI(INILists.GetSource("db_Level"), Me.cbo_dbs, "db_Level", True)

                ed = CntrlHelpers.cbo_Load_from_INI(INILists.GetSource("Eye_Chart"), Me.cbo_Chart, "Eye_Chart")
                If Me.cbo_Chart.Items.Count > 0 Then
                    Me.cbo_Chart.SelectedIndex = 0
                End If
                ed = CntrlHelpers.cbo_Load_from_INI(INILists.GetSource("AutoScrnDev"), Me.cbo_AutoScrnDev, "AutoScrnDev", True)

                CntrlHelpers.sl_Load_from_INI(INILists.GetSource("SignsSymptoms"), Me.disp_SL_SignsSymptoms, "SignsSymptoms")
                Me.lv_SignsSymptoms_Hdr.Header = "Signs/Symptoms"
                ' ItemsSource is cleared before being reassigned so the view rebinds to the
                ' freshly loaded list.
                Me.lv_SignsSymptoms.ItemsSource = Nothing
                Me.lv_SignsSymptoms.ItemsSource = Me.disp_SL_SignsSymptoms

                ed = CntrlHelpers.cbo_Load_from_INI(INILists.GetSource("ScrnRefOutc"), Me.cbo_Under_Care, "ScrnRefOutc", True)
                ' A result of 0 from the INI load falls back to a fixed four-entry list, starting
                ' with a blank choice.
                If ed = 0 Then
                    Me.cbo_Under_Care.Items.Clear()
                    CntrlHelpers.Add_cbo_Item(Me.cbo_Under_Care, "")
                    CntrlHelpers.Add_cbo_Item(Me.cbo_Under_Care, "Treatment")
                    CntrlHelpers.Add_cbo_Item(Me.cbo_Under_Care, "No Problem")
                    CntrlHelpers.Add_cbo_Item(Me.cbo_Under_Care, "Ref. Not Exam.")
                End If

                ed = CntrlHelpers.cbo_Load_from_INI(INILists.GetSource("DrugReason"), Me.cbo_DrugReason, "DrugReason", True)
                ed = CntrlHelpers.cbo_Load_from_INI(INILists.GetSource("DrugResult"), Me.cbo_DrugResult, "DrugResult", False)

                Me.chk_ScrnSpnl_0.Content = ProjStuf.ObsrvSpinal(6)
                Me.chk_ScrnSpnl_1.Content = ProjStuf.ObsrvSpinal(7)
                Me.chk_ScrnSpnl_2.Content = ProjStuf.ObsrvSpinal(8)

                If uiTrace Then ProjStuf.Logit.LogMulti("StudentInfo:FillTab-Begin putting data on Screenings tab.")
                ' Walks the nine sub-tabs in a fixed order. Tabs for unconfigured types are
                ' removed, and the first configured one in this order becomes selected. For
                ' example, with only "Hearing" and "Drug" configured, seven tabs are removed and
                ' Hearing is selected.
                For j As Integer = 0 To 8
                    Select Case j
                        Case 0
                            If Not scrnTypes.Contains("Vision") Then
                                Me.tab_Scr.Items.Remove(Me.Tab_Scr_Vision)
                            ElseIf tabItemNotSet Then
                                Me.tab_Scr.SelectedItem = Me.Tab_Scr_Vision
                                tabItemNotSet = False
                            End If
                        Case 1
                            If Not scrnTypes.Contains("Hearing") Then
                                Me.tab_Scr.Items.Remove(Me.Tab_Scr_Hearing)
                            ElseIf tabItemNotSet Then
                                Me.tab_Scr.SelectedItem = Me.Tab_Scr_Hearing
                                tabItemNotSet = False
                            End If
                        Case 2
                            If Not scrnTypes.Contains("Spinal") Then
                                Me.tab_Scr.Items.Remove(Me.Tab_Scr_Spinal)
                            ElseIf tabItemNotSet Then
                                Me.tab_Scr.SelectedItem = Me.Tab_Scr_Spinal
                                tabItemNotSet = False
                            End If
                        Case 3
                            If Not scrnTypes.Contains("Ht/Wt") Then
                                Me.tab_Scr.Items.Remove(Me.Tab_Scr_HtWt)
                            ElseIf tabItemNotSet Then
                                Me.tab_Scr.SelectedItem = Me.Tab_Scr_HtWt
                                tabItemNotSet = False
                            End If
                        Case 4
                            If Not scrnTypes.Contains("Acanthosis") Then
                                Me.tab_Scr.Items.Remove(Me.Tab_Scr_Acanthosis)
                            ElseIf tabItemNotSet Then
                                Me.tab_Scr.SelectedItem = Me.Tab_Scr_Acanthosis
                                tabItemNotSet = False
                            End If
                        Case 5
                            If Not scrnTypes.Contains("Dental") Then
                                Me.tab_Scr.Items.Remove(Me.Tab_Scr_Dental)
                            ElseIf tabItemNotSet Then
                                Me.tab_Scr.SelectedItem = Me.Tab_Scr_Dental
                                tabItemNotSet = False
                            End If
                        Case 6
                            If Not scrnTypes.Contains("Head Lice") Then
                                Me.tab_Scr.Items.Remove(Me.Tab_Scr_HeadLice)
                            ElseIf tabItemNotSet Then
                                Me.tab_Scr.SelectedItem = Me.Tab_Scr_HeadLice
                                tabItemNotSet = False
                            End If
                        Case 7
                            If Not scrnTypes.Contains("Blood Press") Then
                                Me.tab_Scr.Items.Remove(Me.Tab_Scr_BP)
                            ElseIf tabItemNotSet Then
                                Me.tab_Scr.SelectedItem = Me.Tab_Scr_BP
                                tabItemNotSet = False
                            End If
                        Case 8
                            If Not scrnTypes.Contains("Drug") Then
                                Me.tab_Scr.Items.Remove(Me.Tab_Scr_drug)
                            ElseIf tabItemNotSet Then
                                Me.tab_Scr.SelectedItem = Me.Tab_Scr_drug
                                tabItemNotSet = False
                            End If
                    End Select
                Next
                Me.tab_SI_Screenings.EndInit()
                ' Making tab_Scr Visible is what lets Fill_ScreeningSpecific pass its guard from
                ' now on.
                Me.tab_Scr.Visibility = Visibility.Visible
            End If
            Set_TabTextWt_Scrn()
            ' History is shown only when at least one sub-tab remains and an individual student is
            ' selected.
            If Me.tab_Scr.Items.Count > 0 AndAlso StudentSelected() Then
                Me.ShowScrnHistory(Get_ScreenTypeNum())
            End If
        End If

        If Me.StudentSelected() Then
            ' With no screening records there is no encounter to check, so entry is disabled.
            If Me.disp_ScrnRecs.Count = 0 Then
                Set_ScreeningType("None")
                Exit Sub
            End If
            ' Only the first record is checked. Its date, with any "*" removed, must be a valid
            ' date equal to today; IsDate keeps CDate from failing, and a string that includes a
            ' time of day would not compare equal to Date.Today.
            Dim scrDate As String = Me.disp_ScrnRecs(0).Screening_Date.Replace("*", "")
            If IsDate(scrDate) AndAlso DateTime.Compare(CDate(scrDate), Date.Today) = 0 Then
                Set_ScreeningType("Allow")  ' can do screenings
            Else
                Set_ScreeningType("None")   ' new student or no encounter for today
            End If
        Else
            ' When no individual student is selected, the tab is put in group mode.
            Set_ScreeningType("Group")      ' group selected, place holder
        End If

        Return
    End Sub

End Class
