Option Compare Text
Option Strict Off
Imports System.Data.SqlClient
Imports NAV4_DBAcc
Imports DorvaLor
Imports System.Windows

Imports System.Windows.Media.Animation

Partial Public Class StudentInfo
    Inherits Window

    Private Sub Fill_Tab_Medications()

        ' The lists load only while cbo_Medlist is empty, so they are filled once per window.
        ' Later calls only refresh the student's meds.
        If cbo_Medlist.Items.Count = 0 Then 'regular med list
            If RenneFen.uiTrace Then RenneFen.Logit.LogMulti("StudentInfo:FillTab-Begin populating listboxes on Medications tab.")
            cbo_ShowMeds.Items.Clear()
            CntrlHelpers.Add_cbo_Item(cbo_ShowMeds, "Current meds only")
            CntrlHelpers.Add_cbo_Item(cbo_ShowMeds, "This year's meds")
            CntrlHelpers.Add_cbo_Item(cbo_ShowMeds, "Meds history")

            Generic.Fill_MedsList(cbo_Medlist, -2, True)
            ' The placeholder sits at index 0 with value -1. Set_Access_Meds treats SelectedIndex
            ' 0 as "no medication chosen yet".
            CntrlHelpers.Insert_cbo_Item(cbo_Medlist, 0, "<Select a Medication>", -1)
            Generic.lv_Config_Set(lv_MedsList, gv_MedsList, "StudentInfo_lv_MedsList")

            Dim RetVal As Integer
            RetVal = CntrlHelpers.cbo_Load_from_INI(RenneFen.INILists.GetSource("Med_Measure"), cbo_MedMeasure, "Med_Measure")
            RetVal = CntrlHelpers.sl_Load_from_INI(RenneFen.INILists.GetSource("Med_Measure"), disp_SL_DosesDosage, "Med_Measure", True)
            ' "Sliding" is always offered as a dosage, even when the INI source lacks it.
            ' MedsList_Select keys the sliding-scale button off this text.
            If Not disp_SL_DosesDosage.Contains(New dispSimpleItem("Sliding")) Then
                disp_SL_DosesDosage.Add(New dispSimpleItem("Sliding")) 'special processing will be required to add a sliding scale
            End If
            dg_cbo_DosesDosage.ItemsSource = disp_SL_DosesDosage

            RetVal = CntrlHelpers.cbo_Load_from_INI(RenneFen.INILists.GetSource("Med_Release"), cbo_MedRelease, "Med_Release", True)

            RetVal = CntrlHelpers.sl_Load_from_INI(RenneFen.INILists.GetSource("Med_Frequency"), disp_SL_DosesFreq, "Med_Frequency", True)
            For ctr As Integer = 0 To disp_SL_DosesFreq.Count - 1 'add spaces to freq values
                ' Only entries whose trimmed text is one character get a trailing space. Example:
                ' "D" becomes "D ".
                If disp_SL_DosesFreq(ctr).Text.Trim.Length = 1 Then disp_SL_DosesFreq(ctr).Text &= " "
            Next
            dg_cbo_DosesFreq.ItemsSource = disp_SL_DosesFreq

            RetVal = CntrlHelpers.sl_Load_from_INI(RenneFen.INILists.GetSource("Med_Route"), disp_SL_DosesRoute, "Med_Route", True)
            dg_cbo_DosesRoute.ItemsSource = disp_SL_DosesRoute

            disp_SL_TrackBroughtBy = New dispSimpleList
            RetVal = CntrlHelpers.sl_Load_from_INI(RenneFen.INILists.GetSource("Med_Brought_By"), disp_SL_TrackBroughtBy, "Med_Brought_By", True)
            ' A return of 0 means nothing was loaded from the source, so a built-in list is used.
            ' Its first entry is blank.
            If RetVal = 0 Then
                disp_SL_TrackBroughtBy.Clear()
                disp_SL_TrackBroughtBy.Add(New dispSimpleItem(""))
                disp_SL_TrackBroughtBy.Add(New dispSimpleItem("(In Clinic)"))
                disp_SL_TrackBroughtBy.Add(New dispSimpleItem("Guardian"))
                disp_SL_TrackBroughtBy.Add(New dispSimpleItem("Parent"))
                disp_SL_TrackBroughtBy.Add(New dispSimpleItem("Student"))
            End If
            dg_cbo_TrackBrought.ItemsSource = disp_SL_TrackBroughtBy

            disp_SL_MedDisp = New dispSimpleList
            RetVal = CntrlHelpers.sl_Load_from_INI(RenneFen.INILists.GetSource("MedDisp"), disp_SL_MedDisp, "MedDisp", True)
            dg_cbo_MedDisposition.ItemsSource = disp_SL_MedDisp

            lv_MedsList.ItemsSource = disp_Meds

        End If

        If OK2ChangeMeds() Then
            cmd_MedChg.Visibility = Visibility.Visible
        End If

        ' Medz is shown only if it belongs to the current student, judged by the first entry.
        ' Otherwise every med list is cleared so no other student's data stays visible.
        If cur_stud.Medz.Count > 0 AndAlso cur_stud.Student_Key = cur_stud.Medz(0).Student_Key Then
            'display meds event though tab not clicked
            Fill_Medslv()
            ShowSomeMeds()
        Else
            disp_Meds.Clear()
            disp_MedDoses.Clear()
            disp_MedTracks.Clear()
            cur_stud.Medz.Clear()
            Clear_Tab_Medz()
            Set_Access_Meds(False)
            If OK2ChangeMeds() Then cmd_MedAdd.Visibility = Visibility.Visible
        End If

    End Sub
    Private Function Get_CurrentMedDose() As MedDose
        'Assumes .IsCurrent is correctly updated
        Dim ItmNbr, DoseNbr As Integer

        ItmNbr = Get_CurrentMedicationIndex() : If ItmNbr = -1 Then Return New MedDose
        DoseNbr = Get_CurrentMedDoseIndex(cur_stud.Medz(ItmNbr)) : If DoseNbr = -1 Then Return New MedDose
        Return cur_stud.Medz(ItmNbr).Doses(DoseNbr)
    End Function
    Private Function Get_CurrentMedDoseIndex(ByRef medItem As MedGeneral) As Integer
        'assumes medItem.Key is for currently displayed medication
        Dim Index As Integer = -1

        ' With no selection, the first dose row is selected as a side effect. The view index is
        ' then mapped to the Doses index, and -1 is returned if no match is found.
        If disp_MedDoses.Count > 0 Then
            Index = disp_MedDoses.FirstSelectedIndex
            If Index = -1 Then 'assume first row
                Index = 0 : disp_MedDoses(Index).IsSelected = True
            End If
            Index = disp_MedDoses(Index).FindSourceIndex(medItem.Doses)
        End If
        Return Index

    End Function
    Private Function Get_CurrentMedication() As MedGeneral
        'Returns original copy of current View item, if any.
        Dim Index As Integer

        Index = Get_CurrentMedicationIndex()
        If Index = -1 Then Return New MedGeneral
        Return cur_stud.Medz(Index)

    End Function
    Private Function Get_CurrentMedicationIndex() As Integer
        'Returns index of current View item, if any.
        Dim Index As Integer = -1

        ' Same pattern as the dose lookup: with no selection, the first row is selected, and the
        ' result is an index into cur_stud.Medz.
        If disp_Meds.Count > 0 Then
            Index = disp_Meds.FirstSelectedIndex
            If Index = -1 Then 'assume first row
                Index = 0 : disp_Meds(Index).IsSelected = True
            End If
            Index = disp_Meds(Index).FindSourceIndex(cur_stud.Medz)
        End If
        Return Index

    End Function
    Private Function Get_CurrentMedTrack() As MedTrack
        'Returns original copy of current View item, if any.
        Dim Index1, Index2 As Integer

        Index1 = Get_CurrentMedicationIndex() : If Index1 = -1 Then Return New MedTrack
        Index2 = Get_CurrentMedTrackIndex(cur_stud.Medz(Index1)) : If Index2 = -1 Then Return New MedTrack
        Return cur_stud.Medz(Index1).Tracking(Index2)

    End Function
    Private Function Get_CurrentMedTrackIndex(ByRef medItem As MedGeneral) As Integer
        'assumes medItem.Key is for currently displayed medication
        Dim Index As Integer = -1

        ' With no selection, the first tracking row is selected. The result indexes
        ' medItem.Tracking.
        If disp_MedTracks.Count > 0 Then
            Index = disp_MedTracks.FirstSelectedIndex
            If Index = -1 Then 'assume first row
                Index = 0 : disp_MedTracks(Index).IsSelected = True
            End If
            Index = disp_MedTracks(Index).FindSourceIndex(medItem.Tracking)
        End If
        Return Index

    End Function
    Private Function Get_MedDisplayIndex(ByVal curMed As MedGeneral) As Integer

        For ctr As Integer = 0 To disp_Meds.Count - 1
            With disp_Meds(ctr)
                If .Med_Key = curMed.Med_Key AndAlso .Med_No = curMed.Med_No Then
                    Return ctr
                End If
            End With
        Next
        Return -1

    End Function
    Private Function Get_MedIndex() As Integer
        Dim retval As Integer = -1

        If lv_MedsList.SelectedItem Is Nothing OrElse lv_MedsList.SelectedIndex = -1 _
        Then Return retval

        retval = DirectCast(lv_MedsList.SelectedItem, dispMed).FindSourceIndex(cur_stud.Medz)
        Return retval

    End Function
    ''' <summary>
    ''' The result is one above both the highest sequence number saved for the student and the
    ''' highest on scales not yet saved in medz. Example: saved highest 4 and a pending scale at 6
    ''' gives 7. Input order does not change the result.
    ''' </summary>
    Private Function Get_Next_SlidingScale_SeqNo(ByVal studKy As Integer, ByRef medz As MedGenerals) As Short
        Dim retval As Short = 1
        Dim iSK As SlidingScales = New SlidingScales

        If iSK.Get_Scales(studKy) = 0 Then 'no scales on file for student
            retval = 1
        Else
            retval = iSK.GetHighestSeq_No + 1
        End If

        'now check scales possibly just added in the present batch of updates -- still on medz
        For ctMed As Integer = 0 To medz.Count - 1
            For ctDose As Integer = 0 To medz(ctMed).Doses.Count - 1
                For ctSS As Integer = 0 To medz(ctMed).Doses(ctDose).SlideScale.Count - 1
                    If medz(ctMed).Doses(ctDose).SlideScale(ctSS).Seq_No >= retval Then
                        retval = medz(ctMed).Doses(ctDose).SlideScale(ctSS).Seq_No + 1
                    End If
                Next
            Next
        Next

        Return retval

    End Function
    Private Function Get_Strength() As String
        'assume packaging of strength is "numtext measuretext relasetext"
        'see usage in Split_Strength (ref param)
        Dim retval As String

        retval = txt_MedNum.Text.Trim
        ' "[New]" counts as no amount. The result is packed as "number measure release", the order
        ' Put_Strength splits.
        If String.Compare(retval, "[New]", True) = 0 Then retval = ""

        'was using StrZero(retval,3) and wpf numupdown
        retval = Share_Rpts.FmtNumber(retval) & " " & CntrlHelpers.Get_cbo_SelectedText(cbo_MedMeasure) & " " & CntrlHelpers.Get_cbo_SelectedText(cbo_MedRelease)
        Return Share_Rpts.StrDeb(retval)

    End Function
    Private Function hasFreqChanged(ByVal freq1 As String, ByVal freq2 As String) As Boolean
        ' freqX are strings formatted with spaces for readability
        ' freqX arrive as strings formatted like "nnn.nn-DWITLPRNx"
        '  where n is number ... D is grouping of days
        '  and W is 3 char name of days
        '  and I is weeks of interval
        '  and T is time of administration
        '  and L (not always present) is meal placement
        '  and P (wk days only) is times/day PRN
        '  and x (not always present) is times/day PRN

        'returns true only if they differ in *numeric* values below or PRNs requiring renumbering
        Dim sFrq1, sFrq2 As String

        'get comparable values
        sFrq1 = Generic.MedDays(freq1) 'returns days of the week value
        sFrq2 = Generic.MedDays(freq2)

        'compare the values
        If sFrq1 = sFrq2 Then Return False 'no change
        ' Both MedDays values must be at least seven characters, since the first seven are
        ' compared directly.
        If sFrq1.Substring(0, 7) = sFrq2.Substring(0, 7) Then 'time of admin and interval is the same
            ' The remainder must equal "P" exactly. A change in meal placement alone returns
            ' False.
            If sFrq1.Substring(7) = "P" OrElse sFrq2.Substring(7) = "P" Then
                Return True 'reorder possible
            Else
                Return False 'no change OR only the meal location changed
            End If
        Else
            Return True 'time of admin or the interval changed; must recheck order of all doses of the same med
        End If

    End Function
    ''' <summary>
    ''' Changes need update permission on tSI_Medications, a School_No other than 999, a
    ''' non-administrator user, and a selected student.
    ''' </summary>
    Private Function OK2ChangeMeds() As Boolean
        'this doesn't work with different acc levels for student and cohort!
        Return UserAccess.GetAccess("tSI_Medications") = NAV4_DBAcc.AccessPermissions.Update _
            AndAlso Not cur_stud.School_No = 999 AndAlso Not NA_Globals.IsAdministrator _
            AndAlso StudentSelected()

    End Function
    Private Sub MedsList_Select()
        'all processing required to display DETAIL on the selected medication (from list of meds)
        'Note: all fill procs probably should follow the pattern of FillTab_Demog
        'which calls FillData_Meds. Such processing requires the addn'l param 
        'of a medgeneral obj passed to FillTab_Medications.

        Static LastRowIndex As Integer = -1
        Static LastStud As Integer = -1

        If StartUp_Shutdown Then Exit Sub

        Dim index As Integer = lv_MedsList.SelectedIndex 'index of selected item in view
        Dim medIndex As Integer 'index of change in studinfo
        Dim aMed As MedGeneral

        If index = -1 Then Exit Sub

        ' The pending-change check runs only when the row or the student differs from the last
        ' call. The static values persist across calls.
        If index <> LastRowIndex OrElse LastStud <> cur_stud.Student_Key Then
            If RenneFen.uiTrace Then Logit.LogMulti("StudentInfo:MedsList_Select-Checking Meds")
            ' If the current edit may not be left, the previous row is selected again and the new
            ' med is not shown.
            If Not ChkMed(True) Then 'don't switch prohibited
                ' PROCESSING SUSPENDED UNLESS CHANGE COMPLETED
                SafeNativeMethods.Do_Events()
                'reset highlight & selection
                If LastRowIndex > -1 AndAlso LastRowIndex < lv_MedsList.Items.Count Then
                    Me.lv_MedsList.SelectedIndex = LastRowIndex
                End If
                Exit Sub
            End If
            ' These are recorded only after the check passes, so a refused switch is checked again
            ' next time.
            LastRowIndex = index : LastStud = cur_stud.Student_Key
        End If

        'clear display and highlite selected med
        disp_Meds.deSelectAll(lv_MedsList)
        disp_Meds(index).IsSelected = True
        lv_MedsList.Items.Refresh()

        'correct for mismatch on index due to REMOVED medz
        medIndex = disp_Meds(index).FindSourceIndex(cur_stud.Medz)
        If medIndex = -1 Then aMed = New MedGeneral Else aMed = cur_stud.Medz(medIndex)

        DisplayMedSubData(aMed)

        ' Get_CurrentMedDose gives an empty MedDose rather than Nothing when no dose exists.
        If Get_CurrentMedDose.Dosage.Contains("Sliding") Then
            Me.cmd_MedSSChg.Visibility = Windows.Visibility.Visible
        Else
            Me.cmd_MedSSChg.Visibility = Windows.Visibility.Hidden
        End If

        If OK2ChangeMeds() AndAlso Not prog_ctrl Then
            Me.cmd_MedChg.Visibility = Windows.Visibility.Visible
        End If

        ' ACTUAL WORK
        Fill_Med_Data(aMed)
        Set_Access_Meds(False)


    End Sub
    Private Sub Put_Strength(ByRef index As Integer, ByVal txt As String, ByVal isOpen As Boolean)
        ' always called with txt_MedNum.Text and index=-1
        'Normalizes textbox to a digit.
        'Normalizes combobox to a text selection.
        'Handles spaces and slashes within text

        Dim i As Integer
        Dim RetVal, Amt As String
        Dim Stuff() As String

        RetVal = "" : Amt = ""

        Dim saveProgCtrl As Boolean = prog_ctrl
        Try
            With txt_MedNum
                If Generic.isStrength_NA(txt, RetVal) Then
                    Amt = ""
                ElseIf txt.Trim.Length = 0 OrElse txt.Trim = "[New]" OrElse txt.Trim = "0" Then
                    'on read, expect only numbers and possibly a few processing code
                    If Get_CurrentMedication.Med_Key > 0 Then Amt = "0" Else Amt = ""
                    RetVal = ""
                Else
                    Split_Strength(txt, Amt, RetVal)
                    ' When Split_Strength finds no number, the amount becomes "0" so it is flagged
                    ' below.
                    If Amt.Length = 0 Then Amt = "0"
                End If

                If Amt.Length > 0 Then
                    .Text = Amt
                Else
                    If .IsReadOnly Then 'on display
                        .Text = ""
                    Else
                        .Text = ""
                    End If
                End If

                If .IsReadOnly Then
                    .Opacity = 100.0
                ElseIf Amt = "0" AndAlso Me.lv_MedsList.Items.Count > 0 Then
                    .Opacity = 90.0
                Else
                    .Opacity = 100.0
                End If

            End With 'txt_MedNum

            'assume packaging of strength is "numtext measuretext releasetext"
            'expect the text to be in the same order--calling prog does the Str2Txt conversions
            'and Get_Strength packages the values back into "num msr rel" for database storage
            txt = Share_Rpts.StrDeb(RetVal)
            Stuff = Split(txt, " ")
            i = Stuff.GetUpperBound(0)
            Select Case i
                Case -1 'No strength specified
                    ReDim Stuff(1)
                    Stuff(0) = "" : Stuff(1) = ""
                Case 0 'number but no measure
                    ReDim Preserve Stuff(1)
                    Stuff(1) = ""
                    i = CntrlHelpers.Get_cbo_index(cbo_MedMeasure, Stuff(0))
                    If i = -1 AndAlso index = -1 Then 'number in release if it's really there
                        i = CntrlHelpers.Get_cbo_index(cbo_MedRelease, Stuff(0))
                        If i <> -1 Then
                            Stuff(1) = Stuff(0) : Stuff(0) = ""
                        End If
                    End If

                ' A multi-word strength is split into measure and release. Example: "mg per tablet
                ' ER" with ER in the release list gives measure "mg per tablet" and release "ER".
                ' Example: "mg per tablet" alone gives measure "mg per tablet" and an empty
                ' release.
                Case Else 'allow for internal spaces in measure value
                    Dim bad As Integer = -1
                    'if value in measure AND in release but there's NO space between them it messes up!
                    If bad = CntrlHelpers.Get_cbo_index(cbo_MedRelease, Stuff(i)) Then
                        ' When the last word is not a release option and repeats the word before
                        ' it, the duplicate is dropped. Example: "mg mg" leaves measure "mg".
                        If String.Compare(Stuff(i), Stuff(i - 1), StringComparison.InvariantCultureIgnoreCase) = 0 Then
                            Stuff(i) = "" : i -= 1
                        Else
                            ReDim Preserve Stuff(i + 1)
                            Stuff(i + 1) = ""
                        End If
                    Else
                        i -= 1
                    End If
                    Dim j As Integer
                    For j = 1 To i
                        Stuff(0) &= " " & Stuff(j)
                    Next j
                    ' After the loop, j is i + 1, so the word after the measure becomes the
                    ' release, or the empty string padded in above.
                    Stuff(1) = Stuff(j)

            End Select 'check strength
            ' prog_ctrl is held True while the combos are set from code. The Finally block
            ' restores the caller's value even on error.
            prog_ctrl = True
            CntrlHelpers.set_cbo_Value(cbo_MedMeasure, Stuff(0), False, "", True)
            'stuff(0)= measure, stuff(1)= release
            If cbo_MedMeasure.SelectedIndex = -1 AndAlso Amt.Length > 0 Then
                cbo_MedMeasure.Opacity = 90.0
            Else
                cbo_MedMeasure.Opacity = 100.0
            End If
            ' The release combo is set only when index is -1.
            If index = -1 Then CntrlHelpers.set_cbo_Value(Me.cbo_MedRelease, Stuff(1))

        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Database, 235372, _
                            "Error displaying medication strength.", ex, _
                            "No remedy is available.", "StudentInfo:Put_Strength")
            If rethrow Then Throw
        Finally
            prog_ctrl = saveProgCtrl
        End Try

    End Sub
    Private Sub Set_Access_Meds(ByVal is_open As Boolean, Optional forceOpen As Boolean = False)
        'if force open request from code to so Demographic info is opened without opening Meds
        ' is_open=True assumes if Meds are opened due to User request not from Demo
        '  eg. cur focus is [Meds] or [Meds Change]) NO OR demo changes are completed
        'forceOpen=True if Demographic opens Meds
        Dim enable As Boolean
        Dim ro As Boolean 'based on user access, is info modifiable to the user?

        'Based on [Change Meds] completion status open Med Name and Number fields for edit
        If OK2ChangeMeds() Then
            Me.cmd_MedAdd.Visibility = Visibility.Visible
        Else
            Me.cmd_MedAdd.Visibility = Visibility.Hidden
            ' Without change permission the fields are forced closed, whatever the caller asked.
            is_open = False
        End If

        'Based on user access open/close fields for typing changes for this student
        enable = canChangeMeds() 'change meds

        If lv_MedsList.Items.Count = 0 Then
            If is_open Then 'since there are "no meds" in change state
                cmd_MedAdd.FontWeight = FontWeights.Bold
            Else
                cmd_MedAdd.FontWeight = FontWeights.Regular
            End If
            ' With no meds listed, only forceOpen opens the grids.
            is_open = forceOpen 'likely not since this is a new med being entered.
        Else
            cmd_MedAdd.FontWeight = FontWeights.Regular
        End If

        dg_MedDoses.IsReadOnly = Not is_open
        ' Databases below version 44000 hide dose column 6 and the SHARS box.
        If DB_Access.DB_VersionNo < 44000 Then
            dg_MedDoses.Columns().Item(6).Visibility = Visibility.Hidden
        End If

        dg_MedTrack.IsReadOnly = Not is_open

        'display ONLY if meds can be entered/changed
        'make fields non-writable if displaying already entered info 
        '  OR user not permitted to make any changes
        Dim CurMed As MedGeneral = Get_CurrentMedication()
        enable = is_open AndAlso enable
        Dim ro_flag As Boolean = Not enable
        ' The medication name stays editable only for a new med. Existing meds keep their name.
        Dim ro_Med As Boolean = Not enable OrElse Not CurMed.IsNew

        With Me.cbo_Medlist
            CntrlHelpers.cbo_IsReadOnly(cbo_Medlist, ro_Med)
        End With

        ' While the placeholder is selected and the name is editable, txt_Medlist is shown over
        ' the combo as a required field.
        If cbo_Medlist.SelectedIndex = 0 AndAlso Not ro_Med Then
            txt_Medlist.Background = brush_Required
            txt_Medlist.Visibility = Windows.Visibility.Visible
            txt_Medlist.Width = cbo_Medlist.Width
        Else
            txt_Medlist.Visibility = Windows.Visibility.Hidden
        End If

        ro = ro_flag
        txt_MedNum.IsReadOnly = ro

        If ro Then
            txt_MedNum.Opacity = 100 'put the good color into A of ARGB XAML VIEW of background
        ElseIf txt_MedNum.Text.Trim.Length = 0 Then
            'data from demographic's [New] button
            txt_MedNum.Opacity = 90 'color required fields soft pink
        ElseIf CurMed.Med_Key > 0 AndAlso txt_MedNum.Text.Trim.Length = 0 _
            OrElse txt_MedNum.Text = "0" Then
            txt_MedNum.Opacity = 90 'accepts only numerics 
        Else
            txt_MedNum.Opacity = 100 'put the good color into A of ARGB XAML VIEW of background
        End If

        CntrlHelpers.cbo_IsReadOnly(cbo_MedMeasure, ro)
        CntrlHelpers.cbo_IsReadOnly(cbo_MedRelease, ro)
        cmd_MedSSChg.IsEnabled = Not ro

        'Chk_boxes are not read-only-able style=disabled
        chk_Phys_Sig_0.IsEnabled = enable
        chk_Phys_Sig_1.IsEnabled = enable
        chk_Student_Take_Home.IsEnabled = enable
        'Note SHARS Med is automatically readonly due to security roles
        '  and its sensible value
        If DB_Access.DB_VersionNo < 44000 Then chk_SHARS_Med.Visibility = Windows.Visibility.Hidden
        chk_SHARS_Med.IsEnabled = enable

        txt_Med_Instructions.IsEnabled = enable

        SafeNativeMethods.Do_Events()

    End Sub
    Private Sub Set_Med_Track(ByRef cur_med As MedGeneral, ByRef itm As dispMedTrack)
        'assume all forms are fully populated except kys

        Dim obj As MedTrack

        ' When no tracking row is selected, obj is a new, unattached MedTrack.
        obj = Get_CurrentMedTrack()

        ' Keys are copied from the med to both the record and its display row so the two stay
        ' matched.
        If obj.Student_Key <> cur_med.Student_Key Then
            obj.Student_Key = cur_med.Student_Key : itm.Student_Key = cur_med.Student_Key
        End If

        If obj.Med_Key <> cur_med.Med_Key Then
            obj.Med_Key = cur_med.Med_Key : itm.Med_Key = cur_med.Med_Key
        End If

        If obj.Med_No <> cur_med.Med_No Then
            obj.Med_No = cur_med.Med_No : itm.Med_No = cur_med.Med_No
        End If

        ' Rows without a sequence number get one above the highest used for this Med_No.
        If obj.Seq_No < 1 Then
            obj.Seq_No = cur_med.Tracking.GetHighestSeq_No(obj.Med_No) + 1S
            itm.Seq_No = obj.Seq_No
        End If

    End Sub
    Private Sub ShowSomeMeds()
        Dim saveProgCtrl = prog_ctrl
        Try
            ' prog_ctrl is cleared for these filter changes and restored in Finally.
            prog_ctrl = False
            'make a couple of attempts at displaying meds other than all historical meds
            'initiator can indicate another choice by add'l params
            'will need to be modified if prev school meds are present and one of those schools is selected somehow
            If cur_stud.Medz.Count = 0 Then Exit Sub

            If cbo_ShowMeds.SelectedIndex <> 0 Then
                cbo_ShowMeds.SelectedIndex = 0 : SafeNativeMethods.Do_Events()
            End If
            If lv_MedsList.Items.Count = 0 Then
                cbo_ShowMeds.SelectedIndex = 1 : SafeNativeMethods.Do_Events()
                If lv_MedsList.Items.Count = 0 Then
                    cbo_ShowMeds.SelectedIndex = 2 : SafeNativeMethods.Do_Events()
                End If
            End If

        Catch ex As Exception
            If uiTrace Then Logit.LogMulti("StudentInfo.ShowSomeMeds: Error - " & ex.Message)
        Finally
            prog_ctrl = saveProgCtrl
        End Try

    End Sub
    Private Sub Split_Strength(ByVal txt As String, ByRef out_Amt As String, ByRef out_Measure As String)
        'Must separate quantity portion from the measure portion
        'Assumes num txt are separated by a space and
        '  one or both values may be an M/D/Y quotient
        '  the numeric part of the string
        '  and returns two parts: AMT for num/den/den and MEASURE for text
        Dim OneNum As String
        Dim Ptr As Integer
        Dim DecNum As Decimal
        Dim Vals() As String

        out_Amt = "" : out_Measure = ""
        If txt.Trim.Length = 0 Then Exit Sub

        ' This alg doesn't account for 0.00 display limits
        If txt.Contains(" ") Then 'norm strings
            Ptr = txt.IndexOf(" "c)
            out_Amt = txt.Substring(0, Ptr)
            out_Measure = txt.Substring(Ptr).Trim
            Vals = out_Amt.Split(New Char() {"/"c})
            ' Only the first three slash-separated parts are kept.
            If Vals.Length > 3 Then ReDim Preserve Vals(2)
            For ix As Integer = 0 To Vals.Length - 1
                OneNum = Vals(ix)
                ' Parts outside 0 to 999999, or not numeric, become a formatted zero. A blank part
                ' counts as 0.
                If FldValidation.Chk_Real_Range(OneNum, 0, 999999, True) Then
                    If OneNum.Length = 0 Then OneNum = "0"
                    DecNum = CType(OneNum, Decimal)
                    If DecNum <= 0 Then DecNum = 0
                    Vals(ix) = Share_Rpts.FmtNumber(CDbl(DecNum), True)
                Else
                    Vals(ix) = Share_Rpts.FmtNumber(0.0, True)
                End If
            Next
            out_Amt = String.Join("/", Vals)
            Exit Sub
        End If

        ' Text with no space is all amount if it starts with a digit, and otherwise all measure.
        ' txt is known non-empty here.
        If "0123456789".Contains(txt.Substring(0, 1)) Then
            out_Amt = txt
        Else
            out_Measure = txt
        End If

    End Sub
    Private Sub Substitute_MedRec(ByVal medDesig As String, ByVal makeCurrent As Boolean)

        Dim selData As MedGeneral = Nothing
        Dim index, no As Integer
        Dim key As Short
        Try
            'this code uses the med selected to create a new subvalued obj and
            '  add changes from the present edit form to the new obj
            selData = Get_CurrentMedication()
            cur_stud.Medz.SubstituteMed(selData, medDesig, makeCurrent)
        Catch ex As Exception
            DorvaLor.Share_Rpts.Put2LogFile("StudentInfo.Substitute_MedRec: Error - " & ex.Message)
        End Try

        'here we determine how to launch the med change written back to the database
        'to see the change on list of meds displayed
        ' Fill_Medslv scrolls change into view
        ' if not available
        '   then try the full meds history of this student
        key = selData.Med_Key : no = selData.Med_No
        Fill_Medslv(key, no)
        index = disp_Meds.FindIndex(key, no)

        ' If the changed med is not in the current filter, the view switches to full history and
        ' selects and scrolls to it.
        If index = -1 Then
            cbo_ShowMeds.SelectedIndex = 2
            index = disp_Meds.FindIndex(key, no)
            If index > -1 Then
                disp_Meds(index).IsSelected = True
                lv_MedsList.ScrollIntoView(disp_Meds(index))
            End If
        End If
        Me.cmd_MedChg.Visibility = Windows.Visibility.Hidden
        ' Fields reopen for editing once the substitution is shown.
        Set_Access_Meds(True)

    End Sub

End Class
