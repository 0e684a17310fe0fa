' Handles focus events for the visit window's vital-sign, peak-flow, note, medication-time and
' procedure fields. Each GotFocus handler calls GotFocusTasks and puts a prompt in DisplayInfo.
' Each PreviewLostKeyboardFocus handler checks the entry and rewrites it in a normal display
' format. It then copies the value into a record fetched by category name (Get_Spcl) or by the
' selected list row. Only when the stored value differs does it set the window's indexer flag
' ("Spcl", "Med", "Proc", "Log") and call Set_Buttons. Option Compare Text makes every "=" string
' comparison here case-insensitive.
Option Compare Text

Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Threading
Imports NAV4_DBAcc
Imports DorvaLor


Partial Public Class VisitDtl
    Inherits System.Windows.Window

#Region "Procedures - acts upon user actions"

    ''' <summary>
    ''' Which field lost focus decides the branch. Fields 0 and 1 are two readings, kept in
    ''' Measure_1 and Measure_2. Field 3's value goes to Get_Avg_Peak, and the result is shown in
    ''' txt_PeakFlow_2. Both of these go into ExtraInfo. After a change is saved, the best value in
    ''' txt_PeakFlow_4 and the colours of the reading boxes are worked out again.
    ''' </summary>
    Private Sub txt_PeakFlow_PreviewLostKeyboardFocus(ByVal sender As Object, ByVal e As KeyboardFocusChangedEventArgs) _
        Handles txt_PeakFlow_1.PreviewLostKeyboardFocus, txt_PeakFlow_0.PreviewLostKeyboardFocus, txt_PeakFlow_3.PreviewLostKeyboardFocus
        ''called when the user leaves a Peak Flow measurement field
        ''Get what value the user entered, validate it, and save it
        ''and display the best possible peak flow found based upon the average for this student
        Static p_fieldEdit As Boolean
        Dim inipf As String
        Dim calcPF As Integer
        Dim PF_0 As Integer
        Dim PF_1 As Integer
        Dim PF_2 As Integer

        If p_fieldEdit Then Exit Sub
        Try
            p_fieldEdit = True
            Dim txt_pf As TextBox = Nothing

            ' ResolveControlIndex returns the index of the sender and hands back the matching
            ' TextBox through txt_pf. A result of -1 means the sender was not resolved, so nothing
            ' is done.
            Dim pfLoc As Integer = Share_Rpts.ResolveControlIndex(sender, txt_pf)
            If pfLoc = -1 Then Exit Sub
            If txt_pf.IsReadOnly Then Exit Sub
            If Not is_editable Then Exit Sub
            inipf = txt_pf.Text.Trim
            ' A value outside 0 to 1000 is rejected. The field is cleared and nothing is stored.
            If Not Chk_Integer_Range(txt_pf, 0, 1000, True) Then
                txt_pf.Text = ""
                Exit Sub
            End If
            ' Blank input becomes "0", so clearing a reading takes the zero path below.
            If inipf.Length = 0 Then inipf = "0"
            Dim vspcl As Visit_Spcl = Get_Spcl("Asthma")
            If pfLoc = 0 Then
                PF_0 = SharedFns.ParseInt(inipf)
                ' A zero reading empties the box and sets its background back to brush_Window. The
                ' stored Measure_1 is zeroed and flagged only if it was not already zero.
                If PF_0 = 0 Then
                    txt_PeakFlow_0.Text = ""
                    txt_PeakFlow_0.Background = brush_Window
                    If vspcl.Measure_1 = PF_0 Then Exit Sub
                    vspcl.Measure_1 = 0
                    Me("Spcl") = True
                    Exit Sub
                End If
                ' The "###0" format drops leading zeros. For example, typed "0250" parses to 250
                ' and is shown as "250".
                txt_PeakFlow_0.Text = PF_0.ToString("###0")
                ' If the reading is unchanged, the handler ends here, so nothing is flagged and no
                ' colour is recalculated.
                If vspcl.Measure_1 = PF_0 Then Exit Sub
                vspcl.Measure_1 = PF_0
                ' The other reading is read from its own box so both can be compared later. Mod
                ' 1000 keeps it below 1000.
                PF_1 = SharedFns.ParseInt(txt_PeakFlow_1.Text) Mod 1000
            ElseIf pfLoc = 1 Then
                PF_1 = SharedFns.ParseInt(inipf)
                If PF_1 = 0 Then
                    txt_PeakFlow_1.Text = ""
                    txt_PeakFlow_1.Background = brush_Window
                    If vspcl.Measure_2 = PF_1 Then Exit Sub
                    vspcl.Measure_2 = 0
                    Me("Spcl") = True
                    Exit Sub
                End If
                txt_PeakFlow_1.Text = PF_1.ToString("###0")
                If vspcl.Measure_2 = PF_1 Then Exit Sub
                vspcl.Measure_2 = PF_1
                PF_0 = SharedFns.ParseInt(txt_PeakFlow_0.Text) Mod 1000
            Else
                ' The third field's value is held as a Double. A value below 36 makes the code
                ' find the Ht/Wt screening closest to the visit date, passing 90 as the limit
                ' argument. It then hands PF_3 and the_ht to that screening's HtWtParse before the
                ' average is fetched.
                Dim PF_3 As Double = SharedFns.ParseInt(inipf)
                Dim the_ht As Double = 0D
                If PF_3 < 36 Then
                    Dim scrns As New Screenings
                    scrns.Get_Scrns(vstr_key, "Ht/Wt")
                    Dim ht_ndx As Integer = scrns.GetClosestScreening(cur_visit.Visit_Date, 90, "Ht/Wt")
                    If ht_ndx > -1 Then
                        scrns.Item(ht_ndx).HtWtParse(PF_3, the_ht)
                    End If
                End If
                ' Get_Avg_Peak gets PF_3 as an Integer. Its result is shown in txt_PeakFlow_2,
                ' which the code below reads back as avgPF.
                PF_2 = ProjStuf.Get_Avg_Peak(CInt(PF_3))
                txt_PeakFlow_2.Text = PF_2.ToString
                txt_PeakFlow_3.Text = PF_3.ToString("###")
                'save the data if it has changed
                Dim the_data As String = PF_2.ToString & PF_3.ToString("00")
                If vspcl.ExtraInfo = the_data Then Exit Sub
                vspcl.ExtraInfo = the_data
            End If
            ' This line is reached only when a stored value really changed. The record is flagged,
            ' the buttons are refreshed and the record is added if needed.
            Me("Spcl") = True
            Me.Set_Buttons()
            Me.Add_Spcl_If_Needed(vspcl)

            'at this point the data has been entered, now display the peak flow value
            calcPF = spcls_lst.Personal_Best(vstr_key)

            ' PF_2 is reused here. It now holds the best value already shown in txt_PeakFlow_4,
            ' not the average.
            PF_2 = SharedFns.ParseInt(txt_PeakFlow_4.Text)
            Dim avgPF As Integer = SharedFns.ParseInt(txt_PeakFlow_2.Text)
            ' When no average is shown, the displayed best stands in for it, so the colour calls
            ' always have a reference value.
            If avgPF = 0 Then avgPF = PF_2
            ' Worked case: the displayed best is 300, and field 0 was just set to 320 while field
            ' 1 holds 0. Since 300 < 320, the best becomes 320. Because 320 > 79, avgPF becomes
            ' 320 and the ranges are rebuilt from it.
            If PF_2 < PF_0 OrElse PF_2 < PF_1 Then
                'the value already displayed is insufficient, so use the latest value
                If PF_0 > PF_1 Then
                    PF_2 = PF_0
                Else
                    PF_2 = PF_1
                End If
                txt_PeakFlow_4.Text = PF_2.ToString("###0")
                ' A larger reading of 79 or less is still shown as the best, but it does not
                ' replace avgPF here.
                If PF_2 > 79 Then
                    avgPF = PF_2
                    Call PeakFlow_Ranges(avgPF)
                End If
                txt_PeakFlow_0.Background = Get_PF_Color(PF_0, avgPF)
                txt_PeakFlow_1.Background = Get_PF_Color(PF_1, avgPF)
                ' The ranges are recomputed with whatever avgPF ended as, including the value
                ' carried over when the block above was skipped.
                Call PeakFlow_Ranges(avgPF)
            Else
                ' This path runs when the second reading was edited and the displayed best is
                ' above the student's personal best.
                If pfLoc = 1 AndAlso PF_2 > calcPF Then
                    'the latest reading from the user is higher than 
                    'the displayed %, so see if there is a value high enough to display
                    If PF_1 > calcPF Then
                        txt_PeakFlow_4.Text = PF_1.ToString("###0")
                        If PF_1 > 79 Then
                            avgPF = PF_1
                            Call PeakFlow_Ranges(avgPF)
                            txt_PeakFlow_0.Background = Get_PF_Color(PF_0, avgPF)
                        End If
                    Else
                        txt_PeakFlow_4.Text = calcPF.ToString("###0")
                    End If
                    txt_pf.Background = Get_PF_Color(PF_1, avgPF)
                Else
                    'find the highest actual value available
                    If pfLoc = 1 Then PF_0 = PF_1
                    ' A student with no personal best falls back to avgPF for the colour
                    ' comparison.
                    If calcPF = 0 Then calcPF = avgPF
                    txt_pf.Background = Get_PF_Color(PF_0, calcPF)
                End If
            End If
        Catch ex As Exception
            ' HandleError returns whether the exception should go on to the caller. A bare Throw
            ' keeps the original stack trace.
            rethrow = errHdlr.HandleError(Error_Handler.ErrActions.Add_Info _
                , 235499, "Error updating Peak Flow data." _
                , ex, "No remedy is available.", "VisitDtl:txt_PeakFlow_Validating")
            If rethrow Then Throw
        Finally
            p_fieldEdit = False
        End Try
    End Sub

    Private Sub txt_Pulse_GotFocus(sender As Object, e As RoutedEventArgs) _
        Handles txt_BPPulse.GotFocus, txt_PulseOx_0.GotFocus
        ''cause the field contents to be selected and then displayed based upon whether the program 
        ''is set to use metric measurements or not
        If CType(sender, TextBox).Name.EndsWith("0") Then
            GotFocusTasks(txt_PulseOx_0)
        Else
            GotFocusTasks(txt_BPPulse)
        End If
        DisplayInfo.Text = "Enter the student's pulse reading."

    End Sub

    Private Sub txt_Pulse_PreviewLostKeyboardFocus(ByVal sender As Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) _
        Handles txt_BPPulse.PreviewLostKeyboardFocus, txt_PulseOx_0.PreviewLostKeyboardFocus
        ''called when the user leaves a Pulse Rate field in the program
        ''Get what value the user entered, validate it, and save it
        Static p_fieldEdit As Boolean
        ' The guard and the editability check come before the Try, so these early exits leave
        ' p_fieldEdit untouched.
        If p_fieldEdit OrElse Not is_editable Then Exit Sub

        Try
            p_fieldEdit = True
            Dim the_Str As String
            Dim resp, weight As String

            Dim vPulse As TextBox = CType(sender, TextBox)
            If vPulse.IsReadOnly Then Exit Sub

            the_Str = vPulse.Text.Trim
            ' Pulse must be 30 to 250. Text that reaches the next line empty is treated as 0.
            If Not Chk_Integer_Range(vPulse, 30, 250, True) Then
                vPulse.Text = ""
                Exit Sub
            End If
            If the_Str.Length = 0 Then the_Str = "0"

            ' Zero becomes an empty box. Any other value loses leading zeros, so "072" is shown as
            ' "72".
            Dim iValue As Integer = SharedFns.ParseInt(the_Str) Mod 1000
            If iValue = 0 Then
                the_Str = ""
            Else
                the_Str = iValue.ToString("##0")
            End If
            vPulse.Text = the_Str
            Dim vSpcl As Visit_Spcl
            If vPulse.Name = "txt_BPPulse" Then
                resp = txt_BPResp.Text.Trim
                weight = txt_BPWeight.Text.Trim
                ' The Blood Pressure ExtraInfo layout is "pulse:weight:resp", for example
                ' "72:110:18". The Respirations handler builds the same order from the current
                ' boxes, so the whole string is rebuilt on every edit.
                the_Str = the_Str & ":" & weight & ":" & resp
                vSpcl = Get_Spcl("Blood Pressure")
                If vSpcl.ExtraInfo = the_Str Then Exit Sub
                vSpcl.ExtraInfo = the_Str
            Else
                ' On the Pulse Ox tab, the pulse is stored as a number in Measure_1 rather than in
                ' the colon-joined string.
                vSpcl = Get_Spcl("Pulse Ox")
                If vSpcl.Measure_1 = iValue Then Exit Sub
                vSpcl.Measure_1 = iValue
            End If

            ' Set_Spcl receives the formatted display text, which is empty when the pulse was
            ' cleared.
            Me.Set_Spcl("Pulse", vPulse.Text)
            Me("Spcl") = True
            Me.Set_Buttons()
            Me.Add_Spcl_If_Needed(vSpcl)
        Catch ex As Exception
            Put2LogFile("VisitDtl.txt_Pulse_PreviewLostKeyboardFocus: Error - " & ex.Message)
        Finally
            p_fieldEdit = False
        End Try
    End Sub

    Private Sub txt_PulseOx_GotFocus(sender As Object, e As RoutedEventArgs) _
        Handles txt_PulseOx_1.GotFocus, txt_PulseOx_2.GotFocus
        ''cause the field contents to be selected and then displayed based upon whether the program 
        ''is set to use metric measurements or not
        GotFocusTasks(CType(sender, TextBox))
        DisplayInfo.Text = "Enter the student's Pulse Oximeter reading."
    End Sub

    Private Sub txt_PulseOx_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) _
        Handles txt_PulseOx_1.PreviewLostKeyboardFocus, txt_PulseOx_2.PreviewLostKeyboardFocus
        ''called when the user leaves a Pulse Ox Rate field
        ''Get what value the user has entered, validate it, and save it
        Static p_fieldEdit As Boolean

        If p_fieldEdit OrElse Not is_editable Then Exit Sub

        Dim vPulse As TextBox = Nothing

        ' The index tells which of the two Pulse Ox fields was left. Index 1 maps to Measure_2,
        ' and any other index maps to MoreData.
        Dim poxLoc As Integer = Share_Rpts.ResolveControlIndex(sender, vPulse)
        If poxLoc = -1 Then Exit Sub
        If vPulse.IsReadOnly Then Exit Sub

        Try
            p_fieldEdit = True
            Dim the_Str As String = vPulse.Text
            If Not Chk_Integer_Range(vPulse, 30, 250, True) Then
                vPulse.Text = ""
                Exit Sub
            End If
            If the_Str.Length = 0 Then the_Str = "0"

            Dim iValue As Integer = SharedFns.ParseInt(the_Str) Mod 1000
            Dim vSpcl As Visit_Spcl = Get_Spcl("Pulse Ox")
            ' MoreData holds text, so the comparison uses the integer's string form. For example,
            ' 95 is compared as "95", and a cleared field as "0".
            If poxLoc = 1 Then
                If vSpcl.Measure_2 = iValue Then Exit Sub
                vSpcl.Measure_2 = iValue
            Else
                If vSpcl.MoreData = iValue.ToString Then Exit Sub
                vSpcl.MoreData = iValue.ToString
            End If
            ' The display and its colour are updated only after a change. An unchanged value exits
            ' above with the box left as typed.
            If iValue = 0 Then
                vPulse.Text = ""
                vPulse.Background = brush_Window
            Else
                vPulse.Text = iValue.ToString("###0")
                vPulse.Background = SetPOx_Clr(iValue)
            End If

            Me("Spcl") = True
            Me.Set_Buttons()
            Me.Add_Spcl_If_Needed(vSpcl)
        Catch ex As Exception
            Put2LogFile("VisitDtl.txt_PulseOx_PreviewLostKeyboardFocus: Error - " & ex.Message)
        Finally
            p_fieldEdit = False
        End Try
    End Sub

    Private Sub txt_PulseOxNotes_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) _
        Handles txt_PulseOxNotes.GotFocus
        ''cause the field contents to be selected and displayed
        GotFocusTasks(txt_PulseOxNotes, True)
        DisplayInfo.Text = "Enter any notes pertaining to this pulse oximeter assessment."
    End Sub

    Private Sub txt_Respirations_GotFocus(sender As Object, e As RoutedEventArgs) _
        Handles txt_BPResp.GotFocus, txt_POResp.GotFocus
        ''cause the field contents to be selected and then displayed based upon whether the program 
        ''is set to use metric measurements or not
        If CType(sender, TextBox).Name.EndsWith("BPResp") Then
            GotFocusTasks(txt_BPResp)
        Else
            GotFocusTasks(txt_POResp)
        End If
        DisplayInfo.Text = "Enter the student's respirations reading."
    End Sub

    Private Sub txt_Respirations_PreviewLostKeyboardFocus(ByVal sender As Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) _
        Handles txt_BPResp.PreviewLostKeyboardFocus, txt_POResp.PreviewLostKeyboardFocus
        ''called when the user leaves a Respirations field in the program
        ''Get what value the user entered, validate it, and save it
        Static p_fieldEdit As Boolean
        If p_fieldEdit OrElse Not is_editable Then Exit Sub

        Try
            p_fieldEdit = True
            Dim the_Str, pulse, weight As String

            Dim vResp As TextBox = CType(sender, TextBox)
            If vResp.IsReadOnly Then Exit Sub
            the_Str = vResp.Text.Trim
            ' Respirations must be 0 to 99. Mod 100 keeps the parsed value in two digits.
            If Not Chk_Integer_Range(vResp, 0, 99, True) Then
                vResp.Text = ""
                Exit Sub
            End If
            If the_Str.Length = 0 Then the_Str = "0"

            Dim iValue As Integer = SharedFns.ParseInt(the_Str) Mod 100
            If iValue = 0 Then
                the_Str = ""
            Else
                the_Str = iValue.ToString("#0")
            End If
            vResp.Text = the_Str
            Dim vSpcl As Visit_Spcl
            If vResp.Name = "txt_BPResp" Then
                pulse = txt_BPPulse.Text.Trim
                weight = txt_BPWeight.Text.Trim
                ' Respirations fills the third slot of the same "pulse:weight:resp" string the
                ' pulse handler builds.
                the_Str = pulse & ":" & weight & ":" & the_Str
                vSpcl = Get_Spcl("Blood Pressure")
                If vSpcl.ExtraInfo = the_Str Then Exit Sub
                vSpcl.ExtraInfo = the_Str
            Else
                vSpcl = Get_Spcl("Pulse Ox")
                ' On the Pulse Ox tab, respirations alone become ExtraInfo. A zero reading is
                ' stored as an empty string.
                If vSpcl.ExtraInfo = the_Str Then Exit Sub
                vSpcl.ExtraInfo = the_Str
            End If

            Me.Set_Spcl("Resp", vResp.Text)
            Me("Spcl") = True
            Me.Set_Buttons()
            Me.Add_Spcl_If_Needed(vSpcl)
        Catch ex As Exception
            Put2LogFile("VisitDtl.txt_Respirations_PreviewLostKeyboardFocus: Error - " & ex.Message)
        Finally
            p_fieldEdit = False
        End Try
    End Sub

    Private Sub txt_SpclNotes_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) _
        Handles txt_DiabetesInstr.PreviewLostKeyboardFocus, txt_FlowNotes.PreviewLostKeyboardFocus, txt_VitalsNotes.PreviewLostKeyboardFocus _
        , txt_PulseOxNotes.PreviewLostKeyboardFocus, txt_OutputNotes.PreviewLostKeyboardFocus
        ''user has left a Special field's notes - so save the data if necessary
        Dim vTextBox As TextBox = CType(sender, TextBox)
        If vTextBox.IsReadOnly Then Exit Sub
        Dim vSpcl As Visit_Spcl
        ' The notes box is mapped to its special category by the end of its control name.
        If vTextBox.Name.EndsWith("PulseOxNotes") Then
            vSpcl = Get_Spcl("Pulse Ox")
        ElseIf vTextBox.Name.EndsWith("FlowNotes") Then
            vSpcl = Get_Spcl("Asthma")
        ElseIf vTextBox.Name.EndsWith("DiabetesInstr") Then
            vSpcl = Get_Spcl("Diabetes")
        ElseIf vTextBox.Name.EndsWith("VitalsNotes") Then
            vSpcl = Get_Spcl("Blood Pressure")
        ElseIf vTextBox.Name.EndsWith("OutputNotes") Then
            ' IsChecked is a Nullable(Of Boolean), and inside If a Nothing value counts as False.
            ' If neither output type is chosen, the notes are not saved.
            If opt_OutputType_0.IsChecked Then
                vSpcl = Get_Spcl("Urinary")
            ElseIf opt_OutputType_1.IsChecked Then
                vSpcl = Get_Spcl("Bowel")
            Else
                Exit Sub
            End If
        Else
            ' Any other name defaults to the Blood Pressure record.
            vSpcl = Get_Spcl("Blood Pressure")
        End If

        ' Notes are trimmed before the comparison, so added trailing spaces alone do not flag a
        ' change.
        Dim the_Str As String = vTextBox.Text.Trim
        If vSpcl.Notes = the_Str Then Exit Sub
        vSpcl.Notes = the_Str
        Me("Spcl") = True
        Me.Set_Buttons()
        Me.Add_Spcl_If_Needed(vSpcl)
    End Sub

    Private Sub txt_temperature_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) _
        Handles txt_Temperature_0.GotFocus, txt_Temperature_1.GotFocus
        ''do nothing at this time since the temp is always underlined
        Dim vTextBox As TextBox = Nothing

        ' An unresolved sender (index -1) gets no focus tasks and no prompt.
        Dim vLoc As Integer = Share_Rpts.ResolveControlIndex(eventSender, vTextBox)
        If vLoc = -1 Then Exit Sub

        GotFocusTasks(vTextBox)
        Dim temp_str As String = vTextBox.Text.Trim
        ' All spaces are removed, so the box holds a compact value while it is being edited.
        temp_str = temp_str.Replace(" ", "")
        vTextBox.Text = temp_str

        Select Case vLoc
            Case 0
                DisplayInfo.Text = "Enter the student's temperature as he/she enters the clinic."
            Case 1
                DisplayInfo.Text = "Enter the student's temperature as he/she leaves the clinic."
        End Select
    End Sub

    Private Sub txt_temperature_PreviewLostKeyboardFocus(ByVal sender As Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) _
        Handles txt_Temperature_0.PreviewLostKeyboardFocus, txt_Temperature_1.PreviewLostKeyboardFocus
        ''user has entered a temperature - so display it with the neccessary 
        ''formatting
        Static p_fieldEdit As Boolean
        If p_fieldEdit Then Exit Sub

        Dim vTextBox As TextBox = Nothing

        Dim vLoc As Integer = Share_Rpts.ResolveControlIndex(sender, vTextBox)
        If vLoc = -1 Then Exit Sub
        If vTextBox.IsReadOnly Then Exit Sub

        Try
            p_fieldEdit = True
            Dim temp_Str As String = vTextBox.Text.Trim
            ' Text that does not parse yields 0 and is treated as a cleared temperature.
            Dim iTemp As Double = SharedFns.ParseDbl(temp_Str, 0)
            If iTemp = 0D Then
                temp_Str = ""
            Else
                ' Readings typed without a decimal point are scaled. For example, 986 becomes
                ' 98.6.
                If iTemp >= 930 AndAlso iTemp <= 1070 Then
                    'this is an older-type reading, so convert to the new format
                    iTemp = iTemp * 0.1
                End If
                ' An out-of-range value leaves the text as typed and puts the focus back on the
                ' box. The static guard stops that Focus call from running this handler again.
                If iTemp < 93 OrElse iTemp > 107 Then
                    temp_Str = "Please enter a temperature value in the range of 93 to 107."
                    SharedFns.ShowMsg(temp_Str, "Invalid number entered")
                    vTextBox.Focus()
                    Exit Sub
                End If
                ' The "#00.0" format always shows one decimal place. For example, 98.6 is shown as
                ' "98.6" and 100 as "100.0".
                temp_Str = iTemp.ToString("#00.0")
            End If
            vTextBox.Text = temp_Str
            Dim vSpcl As Visit_Spcl = Get_Spcl("Blood Pressure")
            Select Case vLoc
                Case 0
                    ' The arrival temperature is stored with the combo's selected text appended.
                    ' Trim removes the joining space when nothing is selected, so "98.6" stays
                    ' "98.6".
                    temp_Str = (temp_Str & " " & CntrlHelpers.Get_cbo_SelectedText(Me.cbo_Temp_HowTaken_0)).Trim()
                    If vSpcl.MoreData2 = temp_Str Then Exit Sub
                    vSpcl.MoreData2 = temp_Str
                Case 1
                    ' The departure temperature goes into MoreData, while the arrival temperature
                    ' goes into MoreData2, both on the Blood Pressure record.
                    temp_Str = (temp_Str & " " & CntrlHelpers.Get_cbo_SelectedText(Me.cbo_Temp_HowTaken_1)).Trim()
                    If vSpcl.MoreData = temp_Str Then Exit Sub
                    vSpcl.MoreData = temp_Str
            End Select
            Me("Spcl") = True
            Add_Spcl_If_Needed(vSpcl)
            ' Unlike the other special fields, a temperature change also sets the "Log" flag.
            Me("Log") = True
            Set_Buttons()
        Catch ex As Exception
            Put2LogFile("VisitDtl.txt_temperature_PreviewLostKeyboardFocus: Error - " & ex.Message)
        Finally
            p_fieldEdit = False
        End Try
    End Sub

    Private Sub txt_UrineAmt_GotFocus(sender As Object, e As RoutedEventArgs) _
        Handles txt_UrineAmt.GotFocus
        ''cause the field contents to be selected and then displayed based upon whether the program 
        ''is set to use metric measurements or not
        GotFocusTasks(txt_UrineAmt, True)
        DisplayInfo.Text = "Enter amount of urine measured, for example 200 ml."
    End Sub

    Private Sub txt_UrineAmt_PreviewLostKeyboardFocus(ByVal sender As Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) _
        Handles txt_UrineAmt.PreviewLostKeyboardFocus
        ''called when the user leaves a Urine Amount field in the program
        ''Get what value the user entered, validate it, and save it
        Static p_fieldEdit As Boolean
        If p_fieldEdit Then Exit Sub

        Try
            p_fieldEdit = True
            ' The urine amount is kept as free text with no numeric check, and an emptied box
            ' stores an empty string.
            Dim the_Str As String = txt_UrineAmt.Text.Trim
            Dim vSpcl As Visit_Spcl = Get_Spcl("Urinary")
            If vSpcl.ExtraInfo = the_Str Then Exit Sub
            vSpcl.ExtraInfo = the_Str

            Me("Spcl") = True
            Me.Set_Buttons()
            Me.Add_Spcl_If_Needed(vSpcl)
        Catch ex As Exception
            Put2LogFile("VisitDtl.txt_UrineAmt_PreviewLostKeyboardFocus: Error - " & ex.Message)
        Finally
            p_fieldEdit = False
        End Try
    End Sub

    Private Sub txt_VitalsNotes_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) _
        Handles txt_VitalsNotes.GotFocus
        ''cause the field contents to be selected and displayed
        GotFocusTasks(txt_VitalsNotes, True)
        DisplayInfo.Text = "Enter any notes pertaining to this vital signs assessment."
    End Sub

    Private Sub rtb_Msg_GotFocus(sender As Object, e As RoutedEventArgs) Handles rtb_Msg.GotFocus
        DisplayInfo.Text = "This text comprises the notice to be sent; you may modify it."
    End Sub

    Private Sub txt_Interventions_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) _
        Handles txt_Interventions.GotFocus
        ''highlight the data in the current field
        GotFocusTasks(txt_Interventions, True)
        ' vstr_typ = 2 picks a different prompt for this same box.
        If vstr_typ = 2 Then
            DisplayInfo.Text = "Enter the description of the actions you are taking on this task."
        Else
            DisplayInfo.Text = "Add more detail to the interventions used for the student."
        End If
    End Sub

    Private Sub txt_Interventions_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) _
                Handles txt_Interventions.PreviewLostKeyboardFocus

        ' Saving is handed to InterventionsUpdate, and only when the box is editable.
        If Not txt_Interventions.IsReadOnly Then InterventionsUpdate()

    End Sub
    Private Sub txt_AdminTime_GotFocus(sender As Object, e As RoutedEventArgs) _
        Handles txt_AdminTime.GotFocus
        ''cause the field contents to be selected
        GotFocusTasks(txt_AdminTime)
        DisplayInfo.Text = "The time the medication was administered; double-click to set current time."
    End Sub

    Private Sub txt_AdminTime_PreviewLostKeyboardFocus(ByVal sender As Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) _
        Handles txt_AdminTime.PreviewLostKeyboardFocus
        ''called when the user leaves an Administrative Time field in the program
        ''Get what value the user entered, validate it, and save it
        Static p_fieldEdit As Boolean
        If p_fieldEdit Then Exit Sub
        Try
            p_fieldEdit = True
            If txt_AdminTime.IsReadOnly Then Exit Sub
            Dim i As Integer
            Dim the_Str As String = txt_AdminTime.Text.Trim
            ' A blank time becomes 0. The visit-window check below skips 0.
            If the_Str.Length = 0 Then
                i = 0
            ElseIf Share_Rpts.Date_Chk(the_Str, 2) Then
                i = SharedFns.FmtTime(the_Str)
            Else
                the_Str = "Please enter a valid 'Time Given' (for example 9:30 or 1:15)."
                SharedFns.ShowMsg(the_Str, "Invalid Time Entered")
                txt_AdminTime.Focus()
                Exit Sub
            End If

            ' While the discontinue label is visible, no time is accepted, and the typed text is
            ' left in place.
            If lbl_MedDiscont.Visibility = Windows.Visibility.Visible Then
                the_Str = "The selected medication has reached its discontinue date, so a time will not be accepted."
                SharedFns.ShowMsg(the_Str, "Medication Discontinued")
                Exit Sub
            End If
            Dim vMed As Visit_Med = Me.Get_CurrentMed(True)
            ' Two spaces are appended so Substring(0, 2) always has two characters. For example,
            ' "0" becomes "0 " and is rejected, while "0.5 mg" gives "0." and passes.
            If vMed.Dosage.Length = 0 OrElse (vMed.Dosage & "  ").Substring(0, 2) = "0 " Then
                the_Str = "The selected medication has a dosage of zero (0) and cannot be accepted."
                SharedFns.ShowMsg(the_Str, "Invalid Medication Dose")
                txt_AdminTime.Text = ""
                Exit Sub
            End If
            Dim inStart As String = txt_AdmitTimes_0.Text
            Dim inEnd As String = txt_AdmitTimes_1.Text
            ' The time is checked against the visit window only when both visit times are filled
            ' in and a nonzero time was entered.
            If inStart.Length > 0 AndAlso inEnd.Length > 0 Then
                Dim loc_start As Integer = SharedFns.FmtTime(inStart)
                Dim loc_end As Integer = SharedFns.FmtTime(inEnd)
                If i > 0 AndAlso (i < loc_start OrElse i > loc_end) Then
                    the_Str = "This administration time is outside the entered visit times (" _
                            & SharedFns.FmtTime(loc_start) & " - " & SharedFns.FmtTime(loc_end) & ")." _
                            & CRLF & CRLF
                    the_Str &= " The time will be reset to its former value."
                    SharedFns.ShowMsg(the_Str, "Inconsistent Data")
                    ' On rejection, the box shows the time already stored on the medication again.
                    txt_AdminTime.Text = SharedFns.FmtTime(CInt(vMed.Med_Time))
                    Exit Sub
                End If
            End If
            ' The displayed dose row is found by Med_Key and Med_No. A result of -1 means no
            ' matching row exists.
            Dim lstIndex As Integer = disp_MedDoses.FindIndex(vMed.Med_Key, vMed.Med_No)
            If lstIndex = -1 Then
                the_Str = "The program cannot find the source record." & CRLF & CRLF
                the_Str &= " The time will be reset to its former value."
                SharedFns.ShowMsg(the_Str, "Internal Error")
                txt_AdminTime.Text = SharedFns.FmtTime(CInt(vMed.Med_Time))
                Exit Sub
            End If
            ' When PRN_TimeFrame_OK rejects the time for this frequency, the dose row is unchecked
            ' and the time is cleared.
            If Not SharedFns.PRN_TimeFrame_OK(disp_MedDoses(lstIndex).Frequency, cur_visit.Student_Key _
                   , cur_visit.Visit_Date, CInt(cur_visit.Visit_No), CInt(vMed.Med_Key), vMed.Med_No, i _
                   , cur_stud.FullName(True), True) Then
                disp_MedDoses(lstIndex).IsChecked = False
                txt_AdminTime.Text = ""
                Exit Sub
            End If
            txt_AdminTime.Text = SharedFns.FmtTime(i)
            ' An unchanged time exits before the medication is added to meds_lst or anything is
            ' flagged.
            If vMed.Med_Time = i Then Exit Sub
            ' The Contains check keeps the medication from being added to meds_lst twice.
            If Not meds_lst.Contains(vMed) Then meds_lst.Add(vMed)
            ' The old time is kept before it is overwritten, because the summary text must have it
            ' swapped out.
            Dim oldTime As Short = vMed.Med_Time
            vMed.Med_Time = CShort(i)
            Me("Med") = True

            ' The summary is patched only when it is nonblank and an earlier time existed. For
            ' example, "9:30" inside ShortDescrip becomes "10:15".
            If cur_visit.ShortDescrip.Trim.Length > 0 AndAlso oldTime > 0 Then
                cur_visit.ShortDescrip = cur_visit.ShortDescrip.Replace(SharedFns.FmtTime(CInt(oldTime)), SharedFns.FmtTime(i))
                txt_ShortDescrip.Text = cur_visit.ShortDescrip
            End If

            Set_Buttons()
        Catch ex As Exception
            Put2LogFile("VisitDtl.txt_AdminTime_PreviewLostKeyboardFocus: Error - " & ex.Message)
        Finally
            p_fieldEdit = False
        End Try
    End Sub

    Private Sub txt_Med_Notes_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) _
        Handles txt_Med_Notes.GotFocus
        ''highlight the data in the current field
        GotFocusTasks(txt_Med_Notes, True)
        DisplayInfo.Text = "Enter any notes about what occurred while giving the med."
    End Sub

    Private Sub txt_Med_Notes_PreviewLostKeyboardFocus(ByVal sender As Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_Med_Notes.PreviewLostKeyboardFocus
        ''called when the user leaves the Med Notes field in the program
        ''Get what value the user entered, validate it, and save it
        If txt_Med_Notes.IsReadOnly Then Exit Sub
        ' Notes are saved only when the list has items, a row is selected and that dose is
        ' checked.
        If lv_Medication.Items.Count = 0 Then Exit Sub
        Dim selIndex As Integer = Get_Selected_Med_Proc(0)
        If selIndex = -1 Then Exit Sub
        Dim vMedDose As dispMedDose = disp_MedDoses(selIndex)
        If Not vMedDose.IsChecked Then Exit Sub
        ' Set_CurMed returns the visit medication record for the selected dose, and the notes are
        ' written onto it.
        Dim visMed As Visit_Med = Me.Set_CurMed(vMedDose)
        Dim the_Str As String = txt_Med_Notes.Text.Trim
        If visMed.Notes = the_Str Then Exit Sub
        visMed.Notes = the_Str
        visMed = Nothing
        Me("Med") = True
        Me.Set_Buttons()
    End Sub

    Private Sub txt_Proc_Notes_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) _
        Handles txt_Proc_Notes.GotFocus
        ''highlight the data in the current field
        GotFocusTasks(txt_Proc_Notes, True)
        DisplayInfo.Text = "Enter any notes about what occurred during the procedure."
    End Sub

    Private Sub txt_Proc_Notes_PreviewLostKeyboardFocus(ByVal sender As Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles txt_Proc_Notes.PreviewLostKeyboardFocus
        ''called when the user leaves the Proc Notes field in the program
        ''Get what value the user entered, validate it, and save it
        If txt_Proc_Notes.IsReadOnly Then Exit Sub
        If lv_Procedure.Items.Count = 0 Then Exit Sub
        ' Argument 1 asks for the procedure selection, while argument 0 is used for medications.
        Dim selIndex As Integer = Get_Selected_Med_Proc(1)
        If selIndex = -1 Then Exit Sub
        Dim vProcDtl As dispProcDtl = disp_ProcDtls(selIndex)
        If Not vProcDtl.IsChecked Then Exit Sub
        Dim visProc As Visit_Proc = Me.Set_CurProc(vProcDtl)
        ' Procedure notes are stored as typed, without the trimming applied to medication notes.
        Dim the_Str As String = txt_Proc_Notes.Text
        If visProc.Notes = the_Str Then Exit Sub
        visProc.Notes = the_Str
        visProc = Nothing
        Me("Proc") = True
        Me.Set_Buttons()
    End Sub

    Private Sub txt_ProcTimes_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) _
        Handles txt_ProcStart.GotFocus, txt_ProcEnd.GotFocus
        ''cause the field contents to be selected and displayed
        If CType(eventSender, TextBox).Name = "txt_ProcStart" Then
            GotFocusTasks(txt_ProcStart)
            DisplayInfo.Text = "The time the procedure was started; double-click to set current time."
        Else
            GotFocusTasks(txt_ProcEnd)
            DisplayInfo.Text = "The time the procedure was completed; double-click to set current time."
        End If
    End Sub

#End Region


End Class
