' Helpers for the VisitDtl window's vital-sign, medication and procedure tabs. They parse stored
' temperatures into the form and work out display colours for peak flow, blood pressure and
' pulse-oximeter readings. They keep pulse and respirations matched between the Blood Pressure and
' Pulse Ox records in spcls_lst, turn those records into summary text, push intervention text
' across meds_lst, and load immunisation notice text. Other routines adjust med and procedure
' times or check them against the visit's Time In and Time Out. All of them share the window's
' visit keys (vstr_key, visit_key, visit_revno, cur_visit), its lists and the Me("Med") /
' Me("Proc") change flags, and Option Compare Text makes every = , <> and Select Case string test
' here case-insensitive.
Option Compare Text

#Region " Imports "

Imports System.Data
Imports System.Windows.Controls

Imports NAV4_DBAcc
Imports DorvaLor.Share_Rpts
Imports NA_rtfEditor.NA_rtfEditor

Imports WPF = System.Windows.Media
#End Region

Partial Public Class VisitDtl
    Inherits System.Windows.Window

#Region "Global objects/variables"

#End Region
#Region "Controls"
#End Region
#Region "Placeholders....    Temp read"
    ''' <summary>
    ''' Splits a stored temperature into its reading and its method at the first space and puts them
    ''' in the matching textbox and combo box. For example, "98.6 Oral" gives "98.6" and "Oral", and
    ''' "98.6 Oral Temp" gives "98.6" and "Oral Temp". indx must be 0 or 1; any other value leaves
    ''' the form unchanged, and tempData must not be Nothing because Trim is called on it.
    ''' </summary>
    Private Sub FillTemps(indx As Integer, tempData As String)
        Dim fill_txt As TextBox
        Dim fill_cbo As ComboBox
        Select Case indx
            Case 0
                fill_txt = txt_Temperature_0
                fill_cbo = cbo_Temp_HowTaken_0
            Case 1
                fill_txt = txt_Temperature_1
                fill_cbo = cbo_Temp_HowTaken_1
            Case Else
                Exit Sub
        End Select

        Dim sHow As String
        tempData = tempData.Trim
        Dim j As Integer = tempData.IndexOf(" "c)
        ' With no space the whole text is the reading, and the combo box is set with an empty
        ' string.
        If j = -1 Then
            fill_txt.Text = tempData
            sHow = ""
        Else
            fill_txt.Text = tempData.Substring(0, j)
            sHow = tempData.Substring(j + 1)
        End If

        set_cbo_Value(fill_cbo, sHow)
    End Sub
#End Region
#Region "Used only on Blood Pressure tab...    Impairments:"
#Region "Get_ImpAss_FormIndex"
    ''' <summary>
    ''' Finds an open ImpairAssess window for the given student by checking each window's full type
    ''' name and then its Student_ID. Under Option Compare Text the ID match ignores case. It
    ''' returns the window's index in My.Application.Windows, or -1 if none matches.
    ''' </summary>
    Public Function Get_ImpAss_FormIndex(studID As String) As Integer
        Get_ImpAss_FormIndex = -1

        For wi As Integer = 0 To My.Application.Windows.Count - 1
            If My.Application.Windows(wi).GetType.ToString.EndsWith(".ImpairAssess") Then
                If studID = CType(My.Application.Windows(wi), ImpairAssess).Student_ID Then
                    Return wi
                End If
            End If
        Next
    End Function
#End Region
#Region "Get_PF_Color"
    ''' <summary>
    ''' Picks a colour from top_no as a percentage of bot_no, with the bands split at 50 and 90. For
    ''' example, 140 against 300 gives about 46.7, which takes lbl_PFR_2's background, and 280
    ''' against 300 gives about 93.3, which takes lbl_PFR_0's. Because it reuses the three range
    ''' labels' backgrounds, the result always matches the bands that PeakFlow_Ranges writes into
    ''' those same labels. A ratio of exactly 0 gives white.
    ''' </summary>
    Private Function Get_PF_Color(top_no As Integer, bot_no As Integer) As WPF.Brush
        Dim ratio As Double = DividedBy(100 * top_no, bot_no)
        If ratio = 0 Then
            Get_PF_Color = WPF.Brushes.White
        ElseIf ratio <= 50 Then
            Get_PF_Color = lbl_PFR_2.Background
        ElseIf ratio <= 90 Then
            Get_PF_Color = lbl_PFR_1.Background
        Else
            Get_PF_Color = lbl_PFR_0.Background
        End If
    End Function
#End Region
#Region "Get_Spcl"
    ''' <summary>
    ''' Returns the first spcls_lst entry for the current visit_revno whose Visit_Type matches
    ''' recTyp, ignoring case. Callers change the returned object in place, so a hit updates the
    ''' list entry itself.
    ''' </summary>
    Private Function Get_Spcl(recTyp As String) As Visit_Spcl
        For sx As Integer = 0 To spcls_lst.Count - 1
            With spcls_lst(sx)
                If .Revision_No = visit_revno Then
                    If .Visit_Type = recTyp Then
                        Return spcls_lst(sx)
                    End If
                End If
            End With
        Next

        ' When nothing matches, a new record keyed to this student and revision is returned, but
        ' it is not added to spcls_lst, so only the caller holds it.
        Get_Spcl = New Visit_Spcl() _
                   With {.Student_Key = vstr_key,
                         .Revision_No = visit_revno,
                         .Visit_Type = recTyp}
    End Function
#End Region
#Region "PeakFlow_Ranges"
    Private Sub PeakFlow_Ranges(num As Integer)
        If num > 79 Then ' it only applies to six years and older
            Dim ans As String
            ' Bands split at 90% and 50% of num. For num 300: pNinety 270 and phalf 150 give
            ' "271-300", "151-270" and "0-150". num 79 or less clears all three labels.
            Dim pNinety As Double = RoundNum(num * 0.9, 1)
            Dim phalf As Double = RoundNum(num * 0.5, 1)
            ' The band limits are kept to one decimal and shown as whole numbers by the "##0"
            ' format. The upper band runs from just above 90% up to num itself.
            ans = (pNinety + 1).ToString("##0") & "-" & num.ToString
            lbl_PFR_0.Content = ans
            ans = (phalf + 1).ToString("##0") & "-" & pNinety.ToString("##0")
            lbl_PFR_1.Content = ans
            ans = "0-" & phalf.ToString("##0")
            lbl_PFR_2.Content = ans
        Else
            lbl_PFR_0.Content = ""
            lbl_PFR_1.Content = ""
            lbl_PFR_2.Content = ""
        End If
    End Sub
#End Region
#Region "Set_Spcl"
    ''' <summary> Set values to the spcls_lst. </summary>
    Private Sub Set_Spcl(typ As String, fldVal As String)
        ' "Pulse" is matched without regard to case, and any other typ is treated as respirations.
        ' Both branches write the value into the Blood Pressure and the Pulse Ox tab textboxes, so
        ' the two tabs stay in step.
        If typ = "Pulse" Then
            txt_BPPulse.Text = fldVal
            txt_PulseOx_0.Text = fldVal

            Dim BP_spcl As Visit_Spcl = Get_Spcl("Blood Pressure")
            ' Blood Pressure ExtraInfo holds "pulse:weight:resp". Appending "::" guarantees at
            ' least three parts even when ExtraInfo is empty or has fewer colons, so "" splits to
            ' three empty parts and "72:60" becomes "72:60::" with parts "72", "60", "". Only the
            ' first three parts are written back.
            Dim xInfo As String() = (BP_spcl.ExtraInfo & "::").Split(":"c)
            xInfo(0) = fldVal
            BP_spcl.ExtraInfo = xInfo(0) & ":" & xInfo(1) & ":" & xInfo(2)
            BP_spcl = Nothing

            ' The Pulse Ox record keeps pulse in Measure_1, and FmtSpecialAssess reads it back
            ' from there.
            Get_Spcl("Pulse Ox").Measure_1 = ParseInt(fldVal, 0)   ' Pulse

            Exit Sub
        End If

        txt_BPResp.Text = fldVal
        txt_POResp.Text = fldVal

        ' This fetches the Blood Pressure record despite the variable name, and puts respirations
        ' into its third ExtraInfo part.
        Dim POx_spcl As Visit_Spcl = Get_Spcl("Blood Pressure")
        Dim yInfo As String() = (POx_spcl.ExtraInfo & "::").Split(":"c)
        yInfo(2) = fldVal
        POx_spcl.ExtraInfo = yInfo(0) & ":" & yInfo(1) & ":" & yInfo(2)
        POx_spcl = Nothing

        ' The Pulse Ox record keeps respirations in ExtraInfo as the raw text, which
        ' FmtSpecialAssess prints as "Respirations".
        Get_Spcl("Pulse Ox").ExtraInfo = fldVal  ' Respirations
    End Sub
#End Region
    ''' <summary> Set BP color dependent on reading and patient info. </summary>
    ''' <param name="typ">Systolic or Diastolic (1st data).</param>
    ''' <param name="reading">Reading value just entered.</param>
    Private Function SetBP_Clr(ByRef stud As Student, typ As String, reading As Integer) As WPF.Brush
        'Using age, height & reading, based on child pediatric guidelines
        ' Adults are NOT considered in table.
        Static bp_tbls As BloodPressures

        ' Stays empty unless the student's gender is M or F. In that case myAge stays 0 and the
        ' result is white.
        Dim gndr As String
        Dim myAge As Integer = 0
        SetBP_Clr = WPF.Brushes.White ' Standard BP color;    Then get color for given measurement.

        ' Readings outside 40 to 180 are never looked up in the tables.
        If (reading < 40) OrElse (reading > 180) Then
            ' Just return WHITE
        Else
            ' The reading just entered takes its own slot, and the other value is read from the
            ' opposite blood-pressure textbox. Text that does not parse is handed to ParseDbl with
            ' 0.
            Dim sys_dbl, dia_dbl As Double
            If typ = "S" Then
                sys_dbl = CDbl(reading)
                dia_dbl = ParseDbl(txt_BloodPressure_1.Text, 0)
            Else
                sys_dbl = ParseDbl(txt_BloodPressure_0.Text, 0)
                dia_dbl = CDbl(reading)
            End If

            ' Both systolic and diastolic must exceed 10 before a colour is looked up, so a
            ' half-entered pair stays white.
            If (sys_dbl > 10) AndAlso (dia_dbl > 10) Then
                gndr = stud.Gender.ToUpper
                Select Case gndr
                    Case "M", "F"
                        ' Age comes from cur_stud's birth date and cur_visit's date, not from
                        ' stud. A birth date before 1900, such as an unset Date value, leaves the
                        ' age at 0.
                        If cur_stud.Date_of_Birth >= #1/1/1900# Then
                            ' The Calc_Age result is integer-divided by 12, so 110 gives 9. Ages
                            ' under 3 become 0, which skips the tables, and ages over 18 are
                            ' capped at 18.
                            myAge = Calc_Age(cur_stud.Date_of_Birth, cur_visit.Visit_Date) \ 12
                            If myAge < 3 Then
                                myAge = 0
                            ElseIf myAge > 18 Then
                                myAge = 18   ' Limit at 18 'cause the table data ends at 18.
                            End If
                        End If
                End Select
                If myAge > 0 Then
                    ' Now find the closest screening that had height within last year.
                    Dim idx As Integer = stud.Screenz.GetClosestScreening(cur_visit.Visit_Date, 365, "Ht/Wt") ' last year
                    Dim ht As Double = 0
                    Dim wt As Double = 0
                    If idx > -1 Then
                        stud.Screenz(idx).HtWtParse(False, ht, wt)
                    End If
                    ' A height of 24 or less is not used for the tables.
                    If ht > 24 Then
                        ' bp_tbls is Static, so the tables are built on the first lookup and
                        ' reused by every later call on this window.
                        If bp_tbls Is Nothing Then
                            bp_tbls = New BloodPressures()
                        End If
                        ' The colour comes from the percentiles for gender, age, height and both
                        ' readings, converted with the "Combined" rule. Systolic and diastolic are
                        ' rounded to integers here.
                        SetBP_Clr = bp_tbls.Assessment_Color(bp_tbls.Assessment_Percentiles(gndr, myAge, ht, CInt(sys_dbl), CInt(dia_dbl)),
                                                             "Combined")
                    End If
                End If
            End If
        End If
    End Function
#End Region
#Region "Used only on Pulse Ox    tab...    SetPOx_Clr"
    ''' <summary>
    ''' Maps an oximeter reading to a colour. Above 96 is light green, 94 to 96 is yellow, and 93 or
    ''' below is salmon, so 95 gives yellow and 90 gives salmon.
    ''' </summary>
    Private Shared Function SetPOx_Clr(reading As Integer) As WPF.Brush
        Select Case reading
            Case Is > 96
                SetPOx_Clr = WPF.Brushes.LightGreen
            Case Is > 93
                SetPOx_Clr = WPF.Brushes.Yellow
            Case Is > 89
                SetPOx_Clr = WPF.Brushes.Salmon
            Case Else
                SetPOx_Clr = WPF.Brushes.Salmon
        End Select
    End Function
#End Region
#Region "FmtSpecialAssess"
    ''' <summary> Format various special data entries. </summary>
    ''' <param name="vst">The Visit_Log data.</param>
    'Notes:     Previously... (for when the fields were all to the left of Notes!)
    '           Asthma      .Measure_1  .Measure_2    .Notes
    '           B/P         .Measure_1  .Measure_2    .ExtraInfo  .MoreData =: .Notes
    '               ExtraInfo = (pulse:weight:resp)
    '           Diabetes    .Measure_1  .Measure_2    .ExtraInfo  .MoreData =: .Notes
    '           Pulse Ox    .Measure_1  .Measure_2    .ExtraInfo  .MoreData =: .Notes
    Private Function FmtSpecialAssess(ByRef vst As Visit_Log, ByRef spcl As Visit_Spcl) As String

        ' An unknown Visit_Type falls through every case and returns this empty string.
        FmtSpecialAssess = ""
        Dim ans As String
        Dim temp As String

        ' Each case starts with a heading and adds CRLF-separated, three-space-indented lines. A
        ' measure of 0 is treated as blank, and Notes are printed after RemoveStarredText, only
        ' when something is left.
        With spcl
            Select Case .Visit_Type
                Case "Asthma"
                    ans = .Measure_1.ToString.Trim
                    If ans = "0" Then ans = ""
                    ' The Pre line is always written for Asthma, even when its value is blank.
                    ' Post is added to the same line only when it is non-zero.
                    FmtSpecialAssess = "Flowmeter" + CRLF + "   Pre: " + ans
                    ans = .Measure_2.ToString.Trim
                    If ans = "0" Then ans = ""
                    If ans.Length > 0 Then
                        FmtSpecialAssess = FmtSpecialAssess & "      Post: " + ans
                    End If
                    ans = RemoveStarredText(.Notes).Trim
                    If ans.Length > 0 Then
                        FmtSpecialAssess += CRLF & "   Notes: " & ans
                    End If
                Case "Blood Pressure"
                    FmtSpecialAssess = "Vital Signs"
                    ' MoreData2 holds the initial temperature and falls back to the visit's
                    ' Temperature, while MoreData holds the repeat. For example, "98.6" and "99.1"
                    ' give "Temperature: initial = 98.6      repeat = 99.1", and only one of them
                    ' gives a plain "Temperature:" line.
                    temp = .MoreData2.Trim
                    If temp.Length = 0 Then
                        temp = vst.Temperature.ToString.Trim
                    End If
                    ans = .MoreData.Trim
                    If uiTrace Then Put2LogFile("VisitDtl.FmtSpecialAssess: Temp1='" & temp & "';      Temp2='" & ans & "'")
                    If temp.Length > 0 AndAlso ans.Length > 0 Then
                        FmtSpecialAssess = FmtSpecialAssess + CRLF + "   Temperature: initial = " & temp &
                                           "      repeat = " & ans
                    ElseIf temp.Length > 0 Then
                        FmtSpecialAssess = FmtSpecialAssess + CRLF + "   Temperature: " & temp
                    ElseIf ans.Length > 0 Then
                        FmtSpecialAssess = FmtSpecialAssess + CRLF + "   Temperature: " & ans
                    End If
                    ' A pain level of 0 counts as not recorded. When both levels are set they
                    ' share one line.
                    If (vst.Pain_Level_In > 0) OrElse (vst.Pain_Level_Out > 0) Then
                        If (vst.Pain_Level_In > 0) AndAlso (vst.Pain_Level_Out > 0) Then
                            FmtSpecialAssess += CRLF & "   Pain Level In: " & vst.Pain_Level_In.ToString &
                                                "      Pain Level out: " & vst.Pain_Level_Out.ToString
                        ElseIf (vst.Pain_Level_In > 0) Then
                            FmtSpecialAssess += CRLF & "   Pain Level In: " & vst.Pain_Level_In.ToString
                        ElseIf (vst.Pain_Level_Out > 0) Then
                            FmtSpecialAssess += CRLF & "   Pain Level out: " & vst.Pain_Level_Out.ToString
                        End If
                    End If
                    ' The pair is printed when either side is positive, so 120 with no diastolic
                    ' shows "120 / 0".
                    If (.Measure_1 > 0) OrElse (.Measure_2 > 0) Then
                        FmtSpecialAssess += CRLF & "   Blood Pressure: " & .Measure_1.ToString
                        FmtSpecialAssess += " / " & .Measure_2.ToString
                    End If
                    ' The "pulse:weight:resp" parts are padded the same way as in Set_Spcl, but
                    ' they are printed in the order respirations, pulse, then weight.
                    Dim ssplits() As String = (.ExtraInfo & "::").Split(":"c)
                    ans = ssplits(2).Trim
                    If ans.Length > 0 Then
                        FmtSpecialAssess += CRLF & "   Respirations: " & ans
                    End If
                    ans = ssplits(0).Trim
                    If ans.Length > 0 Then
                        FmtSpecialAssess += CRLF & "   Pulse: " & ans
                    End If
                    ans = ssplits(1).Trim
                    If ans.Length > 0 Then
                        FmtSpecialAssess += CRLF & "   Weight: " & ans
                    End If
                    ans = RemoveStarredText(.Notes).Trim
                    If ans.Length > 0 Then
                        FmtSpecialAssess += CRLF & "   Notes: " & ans
                    End If
                Case "Diabetes"
                    FmtSpecialAssess = "Glucometer"
                    ' The Initial line appears when either glucometer measure is positive. A zero
                    ' initial is shown blank, and a zero repeat is left off.
                    If (.Measure_1 > 0) OrElse (.Measure_2 > 0) Then
                        ans = .Measure_1.ToString.Trim
                        If ans = "0" Then ans = ""
                        FmtSpecialAssess += CRLF & "   Initial: " & ans
                        ans = .Measure_2.ToString.Trim
                        If ans = "0" Then ans = ""
                        If ans.Length > 0 Then
                            FmtSpecialAssess += "      Repeat: " & ans
                        End If
                    End If
                    ans = .MoreData.Trim
                    If ans = "0" Then ans = ""
                    If ans.Length > 0 Then
                        FmtSpecialAssess += CRLF & "   Carbs: " & ans
                    End If
                    ans = .ExtraInfo.Trim
                    If ans.Length > 0 Then
                        FmtSpecialAssess += CRLF & "   Ketones: " & ans
                    End If
                    ans = RemoveStarredText(.Notes).Trim
                    If ans.Length > 0 Then
                        FmtSpecialAssess += CRLF & "   Notes: " & ans
                    End If
                Case "Pulse Ox"
                    FmtSpecialAssess = "Pulse Oximeter"
                    ' For Pulse Ox, Measure_2 is the initial oxygen reading and MoreData the
                    ' repeat. Measure_1 and ExtraInfo hold the pulse and respirations that
                    ' Set_Spcl writes.
                    If (.Measure_2 > 0) OrElse (.MoreData.Trim.Length > 0) Then
                        ans = .Measure_2.ToString.Trim
                        If ans = "0" Then ans = ""
                        FmtSpecialAssess = FmtSpecialAssess + CRLF + "   Initial: " + ans
                        ans = .MoreData.Trim
                        If ans = "0" Then ans = ""
                        If ans.Length > 0 Then
                            FmtSpecialAssess += "      Repeat: " & ans
                        End If
                    End If
                    ans = .ExtraInfo.Trim
                    If ans = "0" Then ans = ""
                    If ans.Length > 0 Then
                        FmtSpecialAssess += CRLF & "   Respirations: " & ans
                    End If
                    ans = .Measure_1.ToString.Trim
                    If ans = "0" Then ans = ""
                    If ans.Length > 0 Then
                        FmtSpecialAssess += CRLF & "   Pulse: " & ans
                    End If
                    ans = RemoveStarredText(.Notes).Trim
                    If ans.Length > 0 Then
                        FmtSpecialAssess += CRLF & "   Notes: " & ans
                    End If
            End Select
        End With
    End Function
#End Region
#Region "InterventionsUpdate"
    ''' <summary>
    ''' Builds the intervention text from disp_SL_Interventions and txt_Interventions, and does
    ''' nothing when it equals the current med's text. Otherwise it copies the text to every
    ''' meds_lst entry of the current revision, marks medications as changed and refreshes the
    ''' buttons.
    ''' </summary>
    Private Sub InterventionsUpdate()
        Dim meds As String = Get_Combined_Text(disp_SL_Interventions, txt_Interventions)
        Dim curmed As Visit_Med = Get_CurrentMed(False)
        If curmed.Interventions <> meds Then
            For stp As Integer = 0 To meds_lst.Count - 1
                With meds_lst(stp)
                    If .Revision_No = visit_revno Then
                        .Interventions = meds
                    End If
                End With
            Next
            curmed.Interventions = meds
            Me("Med") = True
            Set_Buttons()

            ' If the current med is not already in meds_lst, as tested by List.Contains, it is
            ' given this visit's keys and the nurse's initials and then added, so the intervention
            ' text is stored even when no medication has been added yet.
            If (meds_lst.Count = 0) OrElse (Not (meds_lst.Contains(curmed))) Then
                curmed.Student_Key = vstr_key
                curmed.Visit_No = visit_key
                curmed.Revision_No = visit_revno
                curmed.Administer_By = NA_Globals.NursesInitials
                meds_lst.Add(curmed)
            End If
        End If
    End Sub
#End Region
#Region "setNoticeText"
    ''' <summary>
    ''' Loads notice text only for a visit that has a key. The row is matched on the student and on
    ''' an Immunizations value of the form "[visit-revision]", for example '[512-0]' for visit 512,
    ''' revision 0.
    ''' </summary>
    Private Sub setNoticeText()
        If visit_key <> 0 Then
            Dim sql As String = "Select Additional_Text From ImmunNotice"
            sql &= " Where Student_Key = " & vstr_key.ToString
            sql &= " And Immunizations = '[" & visit_key.ToString & "-" & visit_revno.ToString & "]'"
            sql = DB_Access.ScalarResult(NA_Globals.DBType, sql)
            ' A blank result leaves rtb_Msg as it was. Otherwise the text is handed to the RTF
            ' control filler.
            If sql.Trim.Length > 0 Then
                Generic.RTF_Control_Fill(sql, rtb_Msg)
            End If
        End If
    End Sub
#End Region
#Region "Adjust_MP_Times"
    ''' <summary>
    ''' Pulls med and procedure times inside a changed visit boundary. beg_end 0 means newTime is a
    ''' new start, so earlier Med_Time and Proc_Start values are raised to it; any other value means
    ''' a new end, so later Med_Time and Proc_End values are lowered to it.
    ''' </summary>
    Private Function Adjust_MP_Times(beg_end As Integer, newTime As Short) As Boolean
        ' Returns True when at least one time moved, in which case the matching Me("Med") or
        ' Me("Proc") flag has been set. Nothing is changed unless the visit is editable.
        Adjust_MP_Times = False
        If is_editable Then
            Dim vstrev As Short = cur_visit.Revision_No
            For mx As Integer = 0 To meds_lst.Count - 1
                With meds_lst(mx)
                    ' Only entries of cur_visit's revision with a real key are moved. Entries
                    ' whose text starts with "Missed Med:" or "Missed Proc:" (any case) keep their
                    ' times.
                    If (vstrev = .Revision_No) AndAlso (.Med_Key > 0) AndAlso
                       (Not .Interventions.StartsWith("Missed Med:", StringComparison.CurrentCultureIgnoreCase)) Then
                        ' For example, with beg_end 0 and newTime 930, a Med_Time of 900 becomes
                        ' 930. With beg_end 1 and newTime 1100, a Proc_End of 1130 becomes 1100.
                        If beg_end = 0 Then
                            If .Med_Time < newTime Then
                                .Med_Time = newTime
                                Me("Med") = True
                                Adjust_MP_Times = True
                            End If
                        ElseIf .Med_Time > newTime Then
                            .Med_Time = newTime
                            Me("Med") = True
                            Adjust_MP_Times = True
                        End If
                    End If
                End With
            Next
            For px As Integer = 0 To procs_lst.Count - 1
                With procs_lst(px)
                    If (vstrev = .Revision_No) AndAlso (.Proc_No > 0) AndAlso
                       (Not .Notes.StartsWith("Missed Proc:", StringComparison.CurrentCultureIgnoreCase)) Then
                        If beg_end = 0 Then
                            If .Proc_Start < newTime Then
                                .Proc_Start = newTime
                                Me("Proc") = True
                                Adjust_MP_Times = True
                            End If
                        ElseIf .Proc_End > newTime Then
                            .Proc_End = newTime
                            Me("Proc") = True
                            Adjust_MP_Times = True
                        End If
                    End If
                End With
            Next
        End If
    End Function
#End Region
#Region "Chk_Admined"
    ''' <summary>
    ''' Returns True when the same student already has this med key and dose number on a different
    ''' visit dated vstDate.
    ''' </summary>
    Private Function Chk_Admined(studKey As Integer, vstNo As Integer, vstDate As Date,
                                 mKey As Integer, mDosNo As Integer) As Boolean
        Dim sql As String = "Select count(*)"
        sql &= " From Visit_Meds as m"
        sql &= " Left Join Visit_Log as l"
        sql &= " On m.Student_Key = l.Student_Key And m.Visit_No = l.Visit_No and m.Revision_No = l.Revision_No"
        ' The right join to vwHighest_Revno ties each counted med row to a matching Stud_Key,
        ' Vst_No and Rev_No row in that view. The Where conditions on l and m then drop the rows
        ' the outer joins would add.
        sql &= " Right Join vwHighest_Revno as h"
        sql &= " On m.Student_Key = h.Stud_Key And m.Visit_No = h.Vst_No and m.Revision_No = h.Rev_No"
        sql &= " Where l.Visit_Date = " & Prep_Fld(vstDate)         ' (visit date)
        sql &= " And m.Student_Key = " & studKey.ToString
        sql &= " And m.Visit_No <> " & vstNo.ToString
        sql &= " And m.Med_Key = " & mKey.ToString
        sql &= " And m.Dose_No = " & mDosNo.ToString

        Return ParseInt(DB_Access.ScalarResult(NA_Globals.DBType, sql), 0) > 0
    End Function
#End Region
#Region "Chk_MedTimes"
    ''' <summary>
    ''' Will do a double check of the med times and ALL have to be within Visit In-Out.
    ''' </summary>
    ''' <returns>True if times are valid.</returns>
    Private Function Chk_MedTimes() As Boolean
        Dim medTimesOK As Boolean = True
        ' mt_inuse is a re-entry guard. The Do_Events calls and focus changes below can lead back
        ' into this function, and while a check is running such a nested call returns True at
        ' once. Finally always clears the guard.
        Static mt_inuse As Boolean
        Dim chkmg As String = ""
        Dim saveProgCtrl As Boolean = progctrl

        If mt_inuse Then
            Return True
        End If

        mt_inuse = True
        Try
            If is_editable Then

                Dim vst_in As Short = cur_visit.Time_In
                Dim vst_out As Short = cur_visit.Time_Out
                ' A saved visit whose Time In and Time Out are both unset skips every check and
                ' returns True.
                If (visit_key > 0) AndAlso (vst_in < 1) AndAlso (vst_out < 1) Then Exit Try
                ' The in/out window is used only when both times lie between 1 and 2399 and in is
                ' not after out. Otherwise only the presence of each med time is checked.
                Dim InOutOK As Boolean = ((vst_in > 0) AndAlso (vst_in < 2400) AndAlso (vst_out > 0) AndAlso (vst_out < 2400))
                InOutOK = InOutOK AndAlso (vst_in <= vst_out)

                'Applies only for those before filing.   10/16/09
                Dim needfix As Boolean = False
                Dim vstrev As Short = cur_visit.Revision_No
                ' Each qualifying med of the current revision gets the nurse's initials when
                ' Administer_By is blank, and is marked changed, whatever the revision. The time
                ' checks apply only when the revision is 0 or less.
                For mx As Integer = 0 To meds_lst.Count - 1
                    With meds_lst(mx)
                        If (vstrev = .Revision_No) AndAlso (.Med_Key > 0) AndAlso
                           (Not .Interventions.StartsWith("Missed Med:", StringComparison.CurrentCultureIgnoreCase)) Then
                            If .Administer_By.Trim.Length = 0 Then
                                .Administer_By = NA_Globals.NursesInitials
                                Me("Med") = True
                            End If
                            If vstrev <= 0 Then
                                If (.Med_Time < 1) OrElse (.Med_Time > 2400) Then
                                    needfix = True
                                    chkmg = "Please enter a 'Time Given' for the medication '"
                                    chkmg &= MedsLst_All.Get_Code(.Med_Key) & "'."
                                ElseIf InOutOK Then
                                    ' For example, with Time In 900 and Time Out 1000, a med given
                                    ' at 1015 produces the message naming that 900–1000 range.
                                    If (.Med_Time < vst_in) OrElse (.Med_Time > vst_out) Then
                                        needfix = True
                                        chkmg = "Please enter a 'Time Given' for the medication '"
                                        chkmg &= MedsLst_All.Get_Code(.Med_Key) & "'" & CRLF
                                        chkmg &= "that is within the 'Time In' (" & FmtTime(vst_in)
                                        chkmg &= ") and 'Time Out' (" & FmtTime(vst_out) & ") range."
                                    End If
                                End If
                            End If
                            ' On the first med that is found in the list view, the window switches
                            ' to the Medication tab with progctrl held True, selects that dose,
                            ' focuses the time box, shows the message and returns False. A med not
                            ' found in the list view does not stop the loop.
                            If needfix Then
                                Dim ix As Integer = Get_lvMedIndex(.Med_Key, .Med_No)
                                If ix > -1 Then
                                    progctrl = True
                                    tab_VisDtl.SelectedItem = tab_VisDtl_Meds  ' switch to Medication tab
                                    SafeNativeMethods.Do_Events()
                                    progctrl = saveProgCtrl         ' 11/13/2017
                                    SelectMed(disp_MedDoses(ix))
                                    txt_AdminTime.Focus()
                                    SafeNativeMethods.Do_Events()
                                    ShowMsg(chkmg, "Med Time Invalid")
                                    medTimesOK = False
                                    Exit For
                                End If
                            End If
                        End If
                    End With
                Next
            End If

        Catch ex As Exception
            ' Errors are only logged, when uiTrace is on, and the function returns whatever
            ' medTimesOK held.
            If uiTrace Then Logit.LogMulti("VisitDtl.Chk_MedTimes: Error - " & ex.Message)
        Finally
            ' The above might have skipped over a CLOSING DIRECTIONS statement.
            progctrl = saveProgCtrl
            mt_inuse = False
        End Try

        Return medTimesOK

    End Function
#End Region
#Region "Chk_ProcTimes"
    ''' <summary>
    ''' Will do a double check of the proc admin times and ALL have to be within Visit In-Out.
    ''' </summary>
    ''' <returns>True if times are valid.</returns>
    Private Function Chk_ProcTimes() As Boolean
        Dim procTimesOK As Boolean = True
        ' pt_inuse guards against re-entry the same way mt_inuse does for the med check, and is
        ' cleared in Finally.
        Static pt_inuse As Boolean
        Dim chkmg As String = ""

        If pt_inuse Then
            Return True
        End If

        pt_inuse = True
        Try
            If is_editable Then

                Dim vst_in As Short = cur_visit.Time_In
                Dim vst_out As Short = cur_visit.Time_Out
                ' As with meds, a saved visit with both times unset passes without checks. The
                ' in/out window applies only when both times are between 1 and 2399 and in is not
                ' after out.
                If (visit_key > 0) AndAlso (vst_in < 1) AndAlso (vst_out < 1) Then Exit Try
                Dim InOutOK As Boolean = ((vst_in > 0) AndAlso (vst_in < 2400) AndAlso (vst_out > 0) AndAlso (vst_out < 2400))
                InOutOK = InOutOK AndAlso (vst_in <= vst_out)

                'Applies only for those before filing.   10/16/09
                Dim needfix As Boolean = False
                Dim vstrev As Short = cur_visit.Revision_No
                Dim ix As Integer
                For px As Integer = 0 To procs_lst.Count - 1
                    With procs_lst(px)
                        If (vstrev = .Revision_No) AndAlso (.Proc_No > 0) AndAlso
                           (Not .Notes.StartsWith("Missed Proc:", StringComparison.CurrentCultureIgnoreCase)) Then
                            If .Administer_By.Trim.Length = 0 Then
                                .Administer_By = NA_Globals.NursesInitials
                                Me("Proc") = True
                            End If
                            ' Procedures of revision 0 or less need a start and an end between 1
                            ' and 2400, with the end not before the start, and both inside the
                            ' visit window when it is usable. For example, start 1000 with end 945
                            ' asks for an end after the start.
                            If vstrev <= 0 Then
                                If (.Proc_Start < 1) OrElse (.Proc_Start > 2400) Then
                                    needfix = True
                                    chkmg = "Please enter a 'Start' time for the procedure '" & Get_Proc_Name(.Proc_No) & "'."
                                    ' The matching time box is focused before the tab switch, and
                                    ' the message below shows whatever text the last failed test
                                    ' set.
                                    txt_ProcStart.Focus()
                                ElseIf (.Proc_End < 1) OrElse (.Proc_End > 2400) Then
                                    needfix = True
                                    chkmg = "Please enter an 'End' time for the procedure '" & Get_Proc_Name(.Proc_No) & "'."
                                    txt_ProcEnd.Focus()
                                ElseIf .Proc_End < .Proc_Start Then
                                    needfix = True
                                    chkmg = "Please enter an 'End' time that is after the 'Start' time for the procedure '" &
                                            Get_Proc_Name(.Proc_No) & "'."
                                    txt_ProcEnd.Focus()
                                ElseIf InOutOK Then
                                    If (.Proc_Start < vst_in) OrElse (.Proc_Start > vst_out) Then
                                        needfix = True
                                        chkmg = "Please enter a 'Start' time for the procedure '" & Get_Proc_Name(.Proc_No) & "'" & CRLF
                                        chkmg += "that is within the 'Time In' and 'Time Out' range."
                                        txt_ProcStart.Focus()
                                    ElseIf (.Proc_End < vst_in) OrElse (.Proc_End > vst_out) Then
                                        needfix = True
                                        chkmg = "Please enter an 'End' time for the procedure '" & Get_Proc_Name(.Proc_No) & "'" & CRLF
                                        chkmg += "that is within the 'Time In' and 'Time Out' range."
                                        txt_ProcEnd.Focus()
                                    End If
                                End If
                            End If
                            If needfix Then
                                ' Only a procedure found in the list view stops the loop with
                                ' False. The tab switch runs with progctrl held True, and the
                                ' saved value is restored in Finally even if switching fails.
                                ix = Get_lvProcIndex(.Proc_No, .Seq_No)
                                If ix > -1 Then
                                    Dim saveProgCtrl As Boolean = progctrl
                                    Try
                                        progctrl = True
                                        tab_VisDtl.SelectedItem = tab_VisDtl_Meds  ' switch to Medication tab
                                        progctrl = saveProgCtrl
                                        SelectProc(disp_ProcDtls(ix))
                                    Catch ex As Exception
                                        If uiTrace Then Logit.LogMulti("VisitDtl.Chk_ProcTimes: Error setting tab: " & ex.Message)
                                    Finally
                                        progctrl = saveProgCtrl
                                    End Try
                                    ShowMsg(chkmg, "Procedure Admin Time is Invalid")
                                    procTimesOK = False
                                    Exit For
                                End If
                            End If
                        End If
                    End With
                Next
            End If

        Catch ex As Exception
            ' Errors outside the tab switch are logged when uiTrace is on and otherwise ignored,
            ' so the function returns the procTimesOK it had reached.
            If uiTrace Then Logit.LogMulti("VisitDtl.Chk_ProcTimes: Error - " & ex.Message)
        Finally
            ' The above might have skipped over a CLOSING DIRECTIONS statement.
            pt_inuse = False
        End Try

        Return procTimesOK

    End Function
#End Region

End Class
