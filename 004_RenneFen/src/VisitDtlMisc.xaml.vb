Option Explicit On
Option Strict On

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media

Imports ProjStuf
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.Error_Handler

Partial Public Class VisitDtl

#Region "      Input Restrictions"
    ''' <summary>
    ''' This sub routine is used when we want to restrict a text box to integers only.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Check_KeyPress_Integer(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles txt_BloodPressure_0.PreviewTextInput, txt_BloodPressure_1.PreviewTextInput, txt_BPPulse.PreviewTextInput, txt_BPResp.PreviewTextInput, txt_PeakFlow_0.PreviewTextInput, txt_PeakFlow_1.PreviewTextInput, txt_PeakFlow_3.PreviewTextInput, txt_PulseOx_0.PreviewTextInput, txt_PulseOx_1.PreviewTextInput, txt_PulseOx_2.PreviewTextInput, txt_POResp.PreviewTextInput
        'This just checks the keystrokes for numbers and the minus sign.
        FldValidation.KeypressValidate_Integer(sender, e)
    End Sub

    ''' <summary>
    ''' This sub routine is used when we want to restrict a text box to integers and reals only.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Check_KeyPress_Real(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles txt_Temperature_0.PreviewTextInput, txt_Temperature_1.PreviewTextInput, txt_BPWeight.PreviewTextInput, txt_CarbCount.PreviewTextInput
        'This just checks the keystrokes for numbers and the minus sign.
        FldValidation.KeypressValidate_Real(sender, e)
    End Sub

    ''' <summary>
    ''' This sub routine is used when we don't want to process keyboard strokes that wouldn't be allowed be a SQL statement. 
    ''' Letters are permitted, however.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Check_KeyPress_Text(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles txt_Student.PreviewTextInput, txt_Explained_0.PreviewTextInput, txt_VitalsNotes.PreviewTextInput, txt_FlowNotes.PreviewTextInput, txt_DiabetesInstr.PreviewTextInput, txt_PulseOxNotes.PreviewTextInput, txt_UrineAmt.PreviewTextInput, txt_OutputNotes.PreviewTextInput, txt_Interventions.PreviewTextInput, txt_Str_Dos.PreviewTextInput, txt_Med_Notes.PreviewTextInput, txt_Proc_Notes.PreviewTextInput, txt_PrivDoc_0.PreviewTextInput, txt_PrivDoc_1.PreviewTextInput, txt_TemplateName.PreviewTextInput
        'This just checks the keystrokes for quotes.
        FldValidation.KeypressValidate_Text(sender, e)
    End Sub

    ''' <summary>
    ''' Only allows numbers, periods, and colons in the textbox.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub Check_KeyPress_Time(sender As Object, e As System.Windows.Input.TextCompositionEventArgs) Handles txt_AdmitTimes_0.PreviewTextInput, txt_AdmitTimes_1.PreviewTextInput, txt_AdminTime.PreviewTextInput, txt_ProcStart.PreviewTextInput, txt_ProcEnd.PreviewTextInput
        'This just checks the keystrokes for quotes.
        FldValidation.KeypressValidate_Time(sender, e)
    End Sub

    ''' <summary>
    ''' Filters typed characters for the visit date box; double-clicking fills in today's date.
    ''' </summary>
    Private Sub Check_KeyPress_Date(ByVal sender As Object, ByVal e As System.Windows.Input.TextCompositionEventArgs) Handles txt_VisitDate.PreviewTextInput
        FldValidation.KeypressValidate_Date(sender, e)
    End Sub

    ''' <summary>
    ''' Used to detect control-alt-S keystroke such that the front most editable text box will accept
    ''' transcibed text from the speech recognizer instance.
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txt_2Speech_KeyUp(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles txt_Explained_0.KeyUp, txt_VitalsNotes.KeyUp, txt_FlowNotes.KeyUp, txt_DiabetesInstr.KeyUp, txt_PulseOxNotes.KeyUp, txt_Interventions.KeyUp, txt_Med_Notes.KeyUp, txt_Proc_Notes.KeyUp, txt_PrivDoc_0.KeyUp, txt_Explained_1.KeyUp, txt_PrivDoc_1.KeyUp
        ' EnterTextViaSpeech logs and shows a failed speech entry; the text is left unchanged.
        Try
            ' Only the Control and Alt bits are tested, so the shortcut also fires with Shift
            ' held.
            If (e.KeyboardDevice.Modifiers And (ModifierKeys.Control Or ModifierKeys.Alt)) = (ModifierKeys.Control Or ModifierKeys.Alt) AndAlso (e.Key = Key.S) Then
                Dim tbx As TextBox = CType(sender, TextBox)
                Generic.EnterTextViaSpeech(tbx)
            End If
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' IsMouseCaptureWithinChanged fires both when capture enters a box and when it leaves, so this
    ''' runs twice per click.
    ''' </summary>
    Private Sub txt_MouseUp(sender As System.Object, e As System.Windows.DependencyPropertyChangedEventArgs) Handles txt_Student.IsMouseCaptureWithinChanged, txt_TemplateName.IsMouseCaptureWithinChanged, txt_VisitDate.IsMouseCaptureWithinChanged, txt_Str_Dos.IsMouseCaptureWithinChanged, txt_PulseOx_2.IsMouseCaptureWithinChanged, txt_PulseOx_1.IsMouseCaptureWithinChanged, txt_Explained_1.IsMouseCaptureWithinChanged, txt_Explained_0.IsMouseCaptureWithinChanged, txt_CarbCount.IsMouseCaptureWithinChanged, txt_DiabetesInstr.IsMouseCaptureWithinChanged, txt_BPWeight.IsMouseCaptureWithinChanged, txt_BPResp.IsMouseCaptureWithinChanged, txt_BPPulse.IsMouseCaptureWithinChanged, txt_BloodSugar_1.IsMouseCaptureWithinChanged, txt_BloodSugar_0.IsMouseCaptureWithinChanged, txt_BloodPressure_1.IsMouseCaptureWithinChanged, txt_BloodPressure_0.IsMouseCaptureWithinChanged, txt_AdmitTimes_1.IsMouseCaptureWithinChanged, txt_AdmitTimes_0.IsMouseCaptureWithinChanged, txt_AdminTime.IsMouseCaptureWithinChanged, txt_PulseOx_0.IsMouseCaptureWithinChanged, txt_UrineAmt.IsMouseCaptureWithinChanged, txt_PulseOxNotes.IsMouseCaptureWithinChanged, txt_POResp.IsMouseCaptureWithinChanged, txt_PeakFlow_4.IsMouseCaptureWithinChanged, txt_PeakFlow_3.IsMouseCaptureWithinChanged, txt_PeakFlow_2.IsMouseCaptureWithinChanged, txt_PeakFlow_1.IsMouseCaptureWithinChanged, txt_PeakFlow_0.IsMouseCaptureWithinChanged, txt_PrivDoc_1.IsMouseCaptureWithinChanged, txt_PrivDoc_0.IsMouseCaptureWithinChanged, txt_OutputNotes.IsMouseCaptureWithinChanged, txt_VitalsNotes.IsMouseCaptureWithinChanged, txt_Temperature_0.IsMouseCaptureWithinChanged, txt_Proc_Notes.IsMouseCaptureWithinChanged, txt_ProcStart.IsMouseCaptureWithinChanged, txt_ProcEnd.IsMouseCaptureWithinChanged, txt_Med_Notes.IsMouseCaptureWithinChanged, txt_Interventions.IsMouseCaptureWithinChanged, txt_FlowNotes.IsMouseCaptureWithinChanged
        'When copying text each text box that is activated sets off this event.  
        Dim tbx As TextBox = CType(sender, TextBox)
        DorvaLor.Share_Rpts.MouseClickInTextbox(tbx)
    End Sub

    Private Sub txt_Date_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles txt_VisitDate.MouseDoubleClick
        Dim tbx As TextBox = DirectCast(sender, TextBox)
        ' Ignored on read-only boxes. The format has no leading zero on the month, a two-digit day
        ' and a two-digit year.
        If Not tbx.IsReadOnly Then tbx.Text = Date.Today.ToString("M/dd/yy")
    End Sub
#End Region

#Region "    Received Privileged Information"

    ''' <summary>
    ''' Cancelling writes no audit record and leaves the visit not editable.
    ''' </summary>
    Private Sub cmd_PrivCancel_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles cmd_PrivCancel.Click
        Set4Cancel()
        is_editable = False
        log_review = False
        Me.Close()
    End Sub

    Private Sub cmd_Continue_Click(eventSender As System.Object, eventArgs As System.EventArgs) Handles cmd_Continue.Click

        Try
            Dim priv_who, priv_why As String

            ' Both who and why are required. Each combines the list selection with the typed text,
            ' and an empty result returns focus to that list.
            priv_who = Get_Combined_Text(disp_SL_PrivWho, txt_PrivDoc_0)
            If priv_who.Length = 0 Then
                ShowMsg("You must specify someone who will be viewing these records.", "Some Data Required")
                lv_PrivDoc_0.Focus()
                Exit Sub
            End If

            priv_why = Get_Combined_Text(disp_SL_PrivWhy, txt_PrivDoc_1)
            If priv_why.Length = 0 Then
                ShowMsg("You must specify a reason for viewing these records.", "Some Data Required")
                lv_PrivDoc_1.Focus()
                Exit Sub
            End If

            OK2Proceed = True
            log_review = True
            ' The "Open" audit row records the nurse's initials, who will view the records and
            ' why, before the rest of the window is shown.
            revs.DB_AddRec_Vals(cur_visit.Student_Key, cur_visit.Visit_No, Now, "Open", NA_Globals.NursesInitials, priv_who, priv_why, cur_visit.School_No)

            cmd_PrivCancel.Visibility = Visibility.Collapsed
            cmd_Continue.Visibility = Visibility.Collapsed
            cmd_Cancel.Visibility = Visibility.Visible
            cmd_Cancel.IsEnabled = is_editable
            cmd_Finished.Visibility = Visibility.Visible
            cmd_Finished.Content = "_Finished"
            cmd_Print.Visibility = Visibility.Visible
            cbo_Reports.Visibility = Visibility.Visible

            'Tabs always appear disabled when they come up the first time.  
            For ix As Integer = 0 To tab_VisDtl.Items.Count - 2
                DirectCast(tab_VisDtl.Items(ix), TabItem).IsEnabled = True
            Next

            ' Equals on a WPF brush is reference equality. Only a background set to the shared
            ' Brushes.Yellow instance matches; a separately created yellow brush does not. Both
            ' branches open the first tab.
            If lv_Type.Background.Equals(Brushes.Yellow) Then
                tab_VisDtl.SelectedIndex = 0
                lbl_Student.Foreground = Brushes.DarkRed
                My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Exclamation)
            Else
                tab_VisDtl.SelectedIndex = 0
            End If

        Catch ex As Exception
            rethrow = errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.MsgBox, 235380,
                            "Error adding visit audit record.", ex,
                            "No remedy is available.", "VisitDtl:VisitDtl_cmd_Continue_Click")

            If rethrow Then Throw
        End Try

    End Sub
#End Region
End Class
