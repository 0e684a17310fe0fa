' Helpers for the VisitDtl window that turn stored visit text into screen state. A combined value
' holds checklist item names plus free-form text, and Split_CombinedTxt separates the two parts
' both when the value is shown on a checkable ListView and TextBox and when revision tooltips are
' built. The tooltip code reads the revision lists visit_lst, spcls_lst, meds_lst and procs_lst.
' It gives a control a tooltip and a ColorAttenuate(brush_Acceptable) background only when that
' control's history text runs to more than one line. Option Compare Text makes each = string
' comparison here case-insensitive, but .NET String and List methods such as IndexOf, StartsWith
' and Contains are unaffected.
Option Compare Text
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports NAV4_DBAcc
Imports DorvaLor

Partial Public Class VisitDtl
    Inherits Window

    ''' <summary>
    ''' Checks the rows of lv_ctrl whose text matches an item in txt and unchecks all other rows.
    ''' Items with no matching row are prefixed to the free text as "(item) " so they stay visible.
    ''' The result is written into txt_ctrl.
    ''' </summary>
    Private Sub Split_Combined_TextLV(ByVal txt As String, ByRef lv_ctrl As ListView, ByRef txt_ctrl As TextBox)
        ' progctrl is saved here and set True for the whole update. The Finally block puts the
        ' saved value back even when an error is handled or rethrown.
        Dim origProgCtrlVal As Boolean = progctrl

        'txt=Question items and free-form responses"||"
        Try
            progctrl = True
            Dim crlf1 As String = CRLF.Substring(0, 1)
            Dim checked_items As New List(Of String)
            Dim all_items As New List(Of String)
            Dim free_txt As String = ""
            ' free_txt receives the free-form part of txt and checked_items receives the item
            ' names. From here on txt holds only the free text.
            Split_CombinedTxt(txt, free_txt, checked_items)
            txt = free_txt
            ' List.IndexOf compares with Equals, which ignores Option Compare Text, so both sides
            ' are uppercased to match rows to items case-insensitively.
            For ndx = 0 To checked_items.Count - 1
                all_items.Add(checked_items(ndx).ToUpper)
            Next
            ' When the list has no rows, no items are prefixed and txt_ctrl gets only the free
            ' text.
            If lv_ctrl.Items.Count > 0 Then
                ' There is one character per checked item, in the same order as checked_items. A
                ' space means no row has claimed that item yet.
                Dim new_bits As String = New String(" "c, checked_items.Count)    '..." = bit settings array for checked boxes.
                ' The row type is taken from the first row only, so every row is expected to be
                ' the same type. A mixed list would fail the CType casts below and end in the
                ' Catch block.
                Dim LI_is_clrItem As Boolean = lv_ctrl.Items(0).GetType.ToString.EndsWith("dispClrItem")
                Dim prevQ_ndx As Integer
                For i = 0 To lv_ctrl.Items.Count - 1
                    If LI_is_clrItem Then
                        ' IndexOf returns the first match. With a duplicate item, such as "COUGH"
                        ' at positions 1 and 3, only position 1 is marked, so the second copy is
                        ' later prefixed to the text.
                        prevQ_ndx = all_items.IndexOf(CType(lv_ctrl.Items(i), dispClrItem).Text.ToUpper)
                        If prevQ_ndx = -1 Then
                            CType(lv_ctrl.Items(i), dispClrItem).IsChecked = False
                        Else
                            ' RepChar returns new_bits with an "X" at this item's position, so the
                            ' scan after the sort skips it.
                            new_bits = RepChar(new_bits, prevQ_ndx, "X"c)
                            CType(lv_ctrl.Items(i), dispClrItem).IsChecked = True
                        End If
                    Else
                        prevQ_ndx = all_items.IndexOf(CType(lv_ctrl.Items(i), dispSimpleItem).Text.ToUpper)
                        If prevQ_ndx = -1 Then
                            CType(lv_ctrl.Items(i), dispSimpleItem).IsChecked = False
                        Else
                            new_bits = RepChar(new_bits, prevQ_ndx, "X"c)
                            CType(lv_ctrl.Items(i), dispSimpleItem).IsChecked = True
                        End If
                    End If
                Next
                ' The sort runs only after every row's IsChecked has been set, so the
                ' "Put_Checks2Top" order reflects the final check states.
                lv_Sort(lv_ctrl, "Put_Checks2Top")
                prevQ_ndx = 0
                ' This finds each remaining space, which marks an item with no matching row, and
                ' starts each search one past the last hit. Prepending in ascending order reverses
                ' the items: with unmatched items "A" at 0 and "C" at 2 and free text "sore", txt
                ' becomes "(A) sore" and then "(C) (A) sore".
                Do
                    prevQ_ndx = new_bits.IndexOf(" "c, prevQ_ndx)
                    If prevQ_ndx > -1 Then
                        ' The original checked_items text is used here, not the uppercased copy,
                        ' so the prefix keeps the stored casing.
                        txt = "(" & checked_items(prevQ_ndx) & ") " & txt
                        prevQ_ndx += 1
                    Else
                        Exit Do
                    End If
                Loop
            End If
            txt_ctrl.Text = txt
        Catch ex As Exception
            ' HandleError displays the message and returns whether the exception should be thrown
            ' on. A bare Throw keeps the original stack trace.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.display_msg, 235395,
                                    "Error splitting list and free-form data for display.",
                        ex, "No remedy is available.", "VisitDtl:Split_Combined_TextLV")
            If rethrow Then Throw
        Finally
            progctrl = origProgCtrlVal
        End Try
    End Sub
    ''' <summary>
    ''' Returns only the bracketed groups at the start of txt, joined as they appear, and drops
    ''' everything from the first text outside a bracket. An empty or blank txt returns "". Anything
    ''' after a group that has no closing bracket is also dropped.
    ''' </summary>
    Private Function StripFreeFormText(ByVal txt As String) As String
        StripFreeFormText = ""
        txt = txt.Trim
        If txt.Length > 0 Then
            ' The result accumulates in the function-name variable StripFreeFormText. It starts as
            ' "" so that an early exit still returns a string.
            Do While txt.StartsWith("["c)
                ' FindClosingParen is given the "[]" bracket pair and "|" and returns -1 when no
                ' closing bracket is found, which ends the scan.
                Dim brktNdx As Integer = Share_Rpts.FindClosingParen(txt, 0, "|", "[]")
                If brktNdx = -1 Then
                    Exit Do
                End If
                ' This copies the group up to and including its closing character. If the closing
                ' index for "[a][b] note" is 2, the first pass appends "[a]" and leaves "[b] note"
                ' for the next pass.
                StripFreeFormText &= txt.Substring(0, brktNdx + 1)
                ' The extra space is removed by Trim, so txt is "" when the group was the last
                ' text. The loop then stops because "" does not start with "[".
                txt = (txt & " ").Substring(brktNdx + 1).Trim
            Loop
        End If
    End Function
    ''' <summary>
    ''' Sets revision-history tooltips for the field named by fld, or for every field when fld is
    ''' "All". Controls whose history is a single line are left unchanged, and nothing is reset on
    ''' them.
    ''' </summary>
    Private Sub ToolTips4Edits(ByVal fld As String)
        ' The whole method does nothing unless the visit-date combo is visible.
        If cbo_VisitDate.Visibility = Visibility.Visible Then
            ' A single brush is computed once and shared by every control marked below.
            Dim attenuatedColor As SolidColorBrush = ColorAttenuate(brush_Acceptable)
            Dim new_val As String
            Dim ndx As Integer
            Dim ndx2 As Integer

            fld = fld.Trim.ToUpper
            ' fld has just been uppercased, so this test holds only because Option Compare Text
            ' makes "ALL" = "All" true.
            Dim show_All As Boolean = (fld = "All")

            '----- Show summaries of item changes. -----
            new_val = ""
            ' The visit-date tooltip lists every combo entry on its own line and is set with no
            ' line-count check. An empty combo therefore still gets a "" tooltip and the marked
            ' background.
            If show_All OrElse fld = "VISIT_DATE" Then
                For ndx = 0 To cbo_VisitDate.Items.Count - 1
                    If ndx > 0 Then new_val &= CRLF
                    new_val &= CntrlHelpers.Get_cbo_Text(cbo_VisitDate, ndx)
                Next
                cbo_VisitDate.ToolTip = new_val
                cbo_VisitDate.Background = attenuatedColor
            End If
            If show_All OrElse fld = "TIME_IN" Then
                ' The visit_lst form of FmtChgdText takes the field name, the number 1 and
                ' painScl. Its output is treated as a change only when it contains CRLF, meaning
                ' at least two lines.
                new_val = Share_Rpts.FmtChgdText(visit_lst, "Time_In", 1, painScl)
                If new_val.Contains(CRLF) Then
                    txt_AdmitTimes_0.ToolTip = new_val
                    txt_AdmitTimes_0.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "TIME_OUT" Then
                new_val = Share_Rpts.FmtChgdText(visit_lst, "Time_Out", 1, painScl)
                If new_val.Contains(CRLF) Then
                    txt_AdmitTimes_1.ToolTip = new_val
                    txt_AdmitTimes_1.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "ADMITTED_BY" Then
                new_val = Share_Rpts.FmtChgdText(visit_lst, "Admitted_By", 1, painScl)
                If new_val.Contains(CRLF) Then
                    cbo_NurseInitials.ToolTip = new_val
                    cbo_NurseInitials.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "VISIT_TYPE" Then
                new_val = Share_Rpts.FmtChgdText(visit_lst, "Visit_Type", 1, painScl)
                If new_val.Contains(CRLF) Then
                    cbo_VisitType.ToolTip = new_val
                    cbo_VisitType.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "RELEASETO" Then
                new_val = Share_Rpts.FmtChgdText(visit_lst, "ReleaseTo", 1, painScl)
                If new_val.Contains(CRLF) Then
                    cbo_ReleaseTo.ToolTip = new_val
                    cbo_ReleaseTo.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "CONTACTED" Then
                new_val = Share_Rpts.FmtChgdText(visit_lst, "Contacted", 1, painScl)
                If new_val.Contains(CRLF) Then
                    cbo_Contacted.ToolTip = new_val
                    cbo_Contacted.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "SENTFROM" Then
                new_val = Share_Rpts.FmtChgdText(visit_lst, "SentFrom", 1, painScl)
                If new_val.Contains(CRLF) Then
                    cbo_Teacher.ToolTip = new_val
                    cbo_Teacher.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "VISITRESULT" Then
                new_val = Share_Rpts.FmtChgdText(visit_lst, "VisitResult", 1, painScl)
                If new_val.Contains(CRLF) Then
                    lv_VisitRes.ToolTip = new_val
                    lv_VisitRes.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "SHORTDESCRIP" Then
                new_val = Share_Rpts.FmtChgdText(visit_lst, "ShortDescrip", 1, painScl)
                If new_val.Contains(CRLF) Then
                    txt_ShortDescrip.ToolTip = new_val
                    txt_ShortDescrip.Background = attenuatedColor
                End If
            End If
            ' Each Visit_Log revision's Student_Explanation is split into item and free parts,
            ' which produces two separate histories: one for the checklist and one for the free
            ' text.
            If show_All OrElse fld = "STUDENT_EXPLANATION" Then
                'lv_Complaints_1 and txt_Explained_1 tooltips.
                Dim item_lst As New List(Of String)
                Dim free_lst As New List(Of TxtNum)
                Dim free_lst2 As New List(Of TxtNum)
                Dim new1_val As String = ""
                For ndx = 0 To visit_lst.Count() - 1
                    ' visit_lst is cast to List(Of Visit_Log) on each access. The method has no
                    ' Try block, so a failed cast propagates to the caller.
                    new_val = CType(visit_lst, List(Of Visit_Log))(ndx).Student_Explanation
                    Split_CombinedTxt(new_val, new1_val, item_lst)
                    new_val = ""
                    For ndx2 = 0 To item_lst.Count - 1
                        ' The items of one revision are rejoined as "[a][b]", the same bracketed
                        ' form that StripFreeFormText keeps, so revisions can be compared as
                        ' single strings.
                        new_val &= "[" & item_lst(ndx2) & "]"
                    Next
                    ' Each entry pairs the text with its Revision_No, and the item history and the
                    ' free-text history get matching revision numbers.
                    free_lst.Add(New TxtNum(new_val, CType(visit_lst, List(Of Visit_Log))(ndx).Revision_No))
                    free_lst2.Add(New TxtNum(new1_val, CType(visit_lst, List(Of Visit_Log))(ndx).Revision_No))
                Next
                ' Both histories are formatted with the same fmt_TN_Lst flag, and each is applied
                ' only to its own control when it spans more than one line.
                new_val = Share_Rpts.fmt_TN_Lst(free_lst, True)
                new1_val = Share_Rpts.fmt_TN_Lst(free_lst2, True)
                If new_val.Contains(CRLF) Then
                    lv_Complaints_1.ToolTip = new_val
                    lv_Complaints_1.Background = attenuatedColor
                End If
                If new1_val.Contains(CRLF) Then
                    txt_Explained_1.ToolTip = new1_val
                    txt_Explained_1.Background = attenuatedColor
                End If
            End If
            ' This repeats the Student_Explanation handling for the Notes column, targeting the _0
            ' complaint list and explanation box.
            If show_All OrElse fld = "NOTES" Then
                'lv_Complaints_0 and txt_Explained_0 tooltips.
                Dim item_lst As New List(Of String)
                Dim free_lst As New List(Of TxtNum)
                Dim free_lst2 As New List(Of TxtNum)
                Dim new1_val As String = ""
                For ndx = 0 To visit_lst.Count() - 1
                    new_val = CType(visit_lst, List(Of Visit_Log))(ndx).Notes
                    Split_CombinedTxt(new_val, new1_val, item_lst)
                    new_val = ""
                    For ndx2 = 0 To item_lst.Count - 1
                        new_val &= "[" & item_lst(ndx2) & "]"
                    Next
                    free_lst.Add(New TxtNum(new_val, CType(visit_lst, List(Of Visit_Log))(ndx).Revision_No))
                    free_lst2.Add(New TxtNum(new1_val, CType(visit_lst, List(Of Visit_Log))(ndx).Revision_No))
                Next
                new_val = Share_Rpts.fmt_TN_Lst(free_lst, True)
                new1_val = Share_Rpts.fmt_TN_Lst(free_lst2, True)
                If new_val.Contains(CRLF) Then
                    lv_Complaints_0.ToolTip = new_val
                    lv_Complaints_0.Background = attenuatedColor
                End If
                If new1_val.Contains(CRLF) Then
                    txt_Explained_0.ToolTip = new1_val
                    txt_Explained_0.Background = attenuatedColor
                End If
            End If

            ' The spcls_lst form of FmtChgdText takes a group name and a "Group:Field" key. Here
            ' fld "TEMPERATURE" shows the "VitalSigns:Temperature" entry on txt_Temperature_0.
            If show_All OrElse fld = "TEMPERATURE" Then
                new_val = Share_Rpts.FmtChgdText(spcls_lst, "Blood Pressure", "VitalSigns:Temperature", 1)
                If new_val.Contains(CRLF) Then
                    txt_Temperature_0.ToolTip = new_val
                    txt_Temperature_0.Background = attenuatedColor
                End If
            End If
            ' fld "VITALSIGNS:TEMPERATURE" shows the "VitalSigns:Temperature2" entry on
            ' txt_Temperature_1, so the fld name and the source key differ for this field.
            If show_All OrElse fld = "VITALSIGNS:TEMPERATURE" Then
                new_val = Share_Rpts.FmtChgdText(spcls_lst, "Blood Pressure", "VitalSigns:Temperature2", 1)
                If new_val.Contains(CRLF) Then
                    txt_Temperature_1.ToolTip = new_val
                    txt_Temperature_1.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "PAIN_LEVEL_IN" Then
                new_val = Share_Rpts.FmtChgdText(visit_lst, "Pain_Level_In", 1, painScl)
                If new_val.Contains(CRLF) Then
                    cbo_PainLevel_0.ToolTip = new_val
                    cbo_PainLevel_0.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "PAIN_LEVEL_OUT" Then
                new_val = Share_Rpts.FmtChgdText(visit_lst, "Pain_Level_Out", 1, painScl)
                If new_val.Contains(CRLF) Then
                    cbo_PainLevel_1.ToolTip = new_val
                    cbo_PainLevel_1.Background = attenuatedColor
                End If
            End If
            ' Weight, systolic, diastolic, pulse, respirations and vitals notes all come from the
            ' "Blood Pressure" group of spcls_lst.
            If show_All OrElse fld = "VITALSIGNS:WEIGHT" Then
                new_val = Share_Rpts.FmtChgdText(spcls_lst, "Blood Pressure", "VitalSigns:Weight", 1)
                If new_val.Contains(CRLF) Then
                    txt_BPWeight.ToolTip = new_val
                    txt_BPWeight.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "VITALSIGNS:SYSTOLIC" Then
                new_val = Share_Rpts.FmtChgdText(spcls_lst, "Blood Pressure", "VitalSigns:Systolic", 1)
                If new_val.Contains(CRLF) Then
                    txt_BloodPressure_0.ToolTip = new_val
                    txt_BloodPressure_0.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "VITALSIGNS:DIASTOLIC" Then
                new_val = Share_Rpts.FmtChgdText(spcls_lst, "Blood Pressure", "VitalSigns:Diastolic", 1)
                If new_val.Contains(CRLF) Then
                    txt_BloodPressure_1.ToolTip = new_val
                    txt_BloodPressure_1.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "VITALSIGNS:PULSE" Then
                new_val = Share_Rpts.FmtChgdText(spcls_lst, "Blood Pressure", "VitalSigns:Pulse", 1)
                If new_val.Contains(CRLF) Then
                    txt_BPPulse.ToolTip = new_val
                    txt_BPPulse.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "VITALSIGNS:RESPIRATIONS" Then
                new_val = Share_Rpts.FmtChgdText(spcls_lst, "Blood Pressure", "VitalSigns:Respirations", 1)
                If new_val.Contains(CRLF) Then
                    txt_BPResp.ToolTip = new_val
                    txt_BPResp.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "VITALSIGNS:NOTES" Then
                new_val = Share_Rpts.FmtChgdText(spcls_lst, "Blood Pressure", "VitalSigns:Notes", 1)
                If new_val.Contains(CRLF) Then
                    txt_VitalsNotes.ToolTip = new_val
                    txt_VitalsNotes.Background = attenuatedColor
                End If
            End If
            ' Peak-flow values come from the "Asthma" group of spcls_lst, and the glucose entries
            ' below come from "Diabetes".
            If show_All OrElse fld = "FLOW:PRE" Then
                new_val = Share_Rpts.FmtChgdText(spcls_lst, "Asthma", "Flow:Pre", 1)
                If new_val.Contains(CRLF) Then
                    txt_PeakFlow_0.ToolTip = new_val
                    txt_PeakFlow_0.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "FLOW:POST" Then
                new_val = Share_Rpts.FmtChgdText(spcls_lst, "Asthma", "Flow:Post", 1)
                If new_val.Contains(CRLF) Then
                    txt_PeakFlow_1.ToolTip = new_val
                    txt_PeakFlow_1.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "FLOW:NOTES" Then
                new_val = Share_Rpts.FmtChgdText(spcls_lst, "Asthma", "Flow:Notes", 1)
                If new_val.Contains(CRLF) Then
                    txt_FlowNotes.ToolTip = new_val
                    txt_FlowNotes.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "GLUCO:INIT" Then
                new_val = Share_Rpts.FmtChgdText(spcls_lst, "Diabetes", "Gluco:Init", 1)
                If new_val.Contains(CRLF) Then
                    txt_BloodSugar_0.ToolTip = new_val
                    txt_BloodSugar_0.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "GLUCO:REPEAT" Then
                new_val = Share_Rpts.FmtChgdText(spcls_lst, "Diabetes", "Gluco:Repeat", 1)
                If new_val.Contains(CRLF) Then
                    txt_BloodSugar_1.ToolTip = new_val
                    txt_BloodSugar_1.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "GLUCO:KETONES" Then
                new_val = Share_Rpts.FmtChgdText(spcls_lst, "Diabetes", "Gluco:Ketones", 1)
                If new_val.Contains(CRLF) Then
                    cbo_Ketones.ToolTip = new_val
                    cbo_Ketones.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "GLUCO:CARBS" Then
                new_val = Share_Rpts.FmtChgdText(spcls_lst, "Diabetes", "Gluco:Carbs", 1)
                If new_val.Contains(CRLF) Then
                    txt_CarbCount.ToolTip = new_val
                    txt_CarbCount.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "GLUCO:NOTES" Then
                new_val = Share_Rpts.FmtChgdText(spcls_lst, "Diabetes", "Gluco:Notes", 1)
                If new_val.Contains(CRLF) Then
                    txt_DiabetesInstr.ToolTip = new_val
                    txt_DiabetesInstr.Background = attenuatedColor
                End If
            End If
            ' The pulse-ox controls are not in key order: "OXI:INIT" feeds txt_PulseOx_1,
            ' "OXI:REPEAT" feeds txt_PulseOx_2 and "OXI:PULSE" feeds txt_PulseOx_0.
            If show_All OrElse fld = "OXI:INIT" Then
                new_val = Share_Rpts.FmtChgdText(spcls_lst, "Pulse Ox", "Oxi:init", 1)
                If new_val.Contains(CRLF) Then
                    txt_PulseOx_1.ToolTip = new_val
                    txt_PulseOx_1.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "OXI:REPEAT" Then
                new_val = Share_Rpts.FmtChgdText(spcls_lst, "Pulse Ox", "Oxi:Repeat", 1)
                If new_val.Contains(CRLF) Then
                    txt_PulseOx_2.ToolTip = new_val
                    txt_PulseOx_2.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "OXI:PULSE" Then
                new_val = Share_Rpts.FmtChgdText(spcls_lst, "Pulse Ox", "Oxi:Pulse", 1)
                If new_val.Contains(CRLF) Then
                    txt_PulseOx_0.ToolTip = new_val
                    txt_PulseOx_0.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "OXI:RESPIRATIONS" Then
                new_val = Share_Rpts.FmtChgdText(spcls_lst, "Pulse Ox", "Oxi:Respirations", 1)
                If new_val.Contains(CRLF) Then
                    txt_POResp.ToolTip = new_val
                    txt_POResp.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "OXI:NOTES" Then
                new_val = Share_Rpts.FmtChgdText(spcls_lst, "Pulse Ox", "Oxi:Notes", 1)
                If new_val.Contains(CRLF) Then
                    txt_PulseOxNotes.ToolTip = new_val
                    txt_PulseOxNotes.Background = attenuatedColor
                End If
            End If
            ' The Interventions history comes from meds_lst rather than visit_lst but is split and
            ' rejoined in the same way, with Revision_No taken from each Visit_Med.
            If show_All OrElse fld = "INTERVENTIONS" Then
                'lv_Interventions and txt_Interventions tooltips.
                Dim item_lst As New List(Of String)
                Dim free_lst As New List(Of TxtNum)
                Dim free_lst2 As New List(Of TxtNum)
                Dim new1_val As String = ""
                For ndx = 0 To meds_lst.Count() - 1
                    new_val = CType(meds_lst, List(Of Visit_Med))(ndx).Interventions
                    Split_CombinedTxt(new_val, new1_val, item_lst)
                    new_val = ""
                    For ndx2 = 0 To item_lst.Count - 1
                        new_val &= "[" & item_lst(ndx2) & "]"
                    Next
                    free_lst.Add(New TxtNum(new_val, CType(meds_lst, List(Of Visit_Med))(ndx).Revision_No))
                    free_lst2.Add(New TxtNum(new1_val, CType(meds_lst, List(Of Visit_Med))(ndx).Revision_No))
                Next
                new_val = Share_Rpts.fmt_TN_Lst(free_lst, True)
                new1_val = Share_Rpts.fmt_TN_Lst(free_lst2, True)
                If new_val.Contains(CRLF) Then
                    lv_Interventions.ToolTip = new_val
                    lv_Interventions.Background = attenuatedColor
                End If
                If new1_val.Contains(CRLF) Then
                    txt_Interventions.ToolTip = new1_val
                    txt_Interventions.Background = attenuatedColor
                End If
            End If
            ' From here on the two-argument FmtChgdText is used, which takes only the list and the
            ' field name.
            If show_All OrElse fld = "MEDCODE" Then
                new_val = FmtChgdText(meds_lst, "MedCode")
                If new_val.Contains(CRLF) Then
                    cbo_MedCode.ToolTip = new_val
                    cbo_MedCode.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "MED_TIME" Then
                new_val = FmtChgdText(meds_lst, "Med_Time")
                If new_val.Contains(CRLF) Then
                    txt_AdminTime.ToolTip = new_val
                    txt_AdminTime.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "MED_NOTES" Then
                new_val = FmtChgdText(meds_lst, "Med_Notes")
                If new_val.Contains(CRLF) Then
                    txt_Med_Notes.ToolTip = new_val
                    txt_Med_Notes.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "ASSISTED" Then
                new_val = FmtChgdText(procs_lst, "Assisted")
                If new_val.Contains(CRLF) Then
                    cbo_ProcAssisted.ToolTip = new_val
                    cbo_ProcAssisted.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "START" Then
                new_val = FmtChgdText(procs_lst, "Start")
                If new_val.Contains(CRLF) Then
                    txt_ProcStart.ToolTip = new_val
                    txt_ProcStart.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "END" Then
                new_val = FmtChgdText(procs_lst, "End")
                If new_val.Contains(CRLF) Then
                    txt_ProcEnd.ToolTip = new_val
                    txt_ProcEnd.Background = attenuatedColor
                End If
            End If
            If show_All OrElse fld = "ADMINISTER_BY" Then
                new_val = FmtChgdText(procs_lst, "Administer_By")
                If new_val.Contains(CRLF) Then
                    cbo_ProcPerformer.ToolTip = new_val
                    cbo_ProcPerformer.Background = attenuatedColor
                End If
            End If
            ' "NOTES" is also matched above for visit notes, so one call with "NOTES" updates both
            ' the visit complaint controls and txt_Proc_Notes from procs_lst.
            If show_All OrElse fld = "NOTES" Then
                new_val = FmtChgdText(procs_lst, "Notes")
                If new_val.Contains(CRLF) Then
                    txt_Proc_Notes.ToolTip = new_val
                    txt_Proc_Notes.Background = attenuatedColor
                End If
            End If
        End If
    End Sub

End Class
