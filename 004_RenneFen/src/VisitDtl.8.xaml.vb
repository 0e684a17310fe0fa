' Handles the combo boxes and list views of the visit detail window. Each selection is written
' into the in-memory visit, special-measure, medication or procedure records, and the matching
' section flag ("Spcl", "Log", "Med" or "Proc") is set through the window's default indexer. The
' bowel, urine and ketone handlers share one path: skip if the combo is read-only or the value is
' unchanged, store the trimmed text or number on the record from Get_Spcl, set the flag, then call
' Set_Buttons and Add_Spcl_If_Needed. A busy flag for each control, cleared in Finally, blocks
' re-entry while those calls run. GotFocus handlers write a hint into DisplayInfo, and the list
' view handlers route clicks on headers, buttons and check boxes to sorting, row show/hide and the
' check-change routines. Option Compare Text makes string comparisons with = and Select Case in
' this file case-insensitive.
Option Compare Text

Imports ENums = RenneFen.Share_Enums

Imports NA_rtfEditor
Imports NAV4_DBAcc
Imports DorvaLor
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Net.Mime.MediaTypeNames
Imports System.Media
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Threading
Imports System.Runtime.Remoting.Contexts

Partial Public Class VisitDtl
    Inherits System.Windows.Window

#Region " Control Handlers: "

    ''' <summary>
    ''' Each GotFocus handler writes a one-line hint for the focused control into DisplayInfo, the
    ''' same help area that the list view mouse-capture handler further down also writes to.
    ''' </summary>
    Private Sub cbo_BowelColor_GotFocus(sender As Object, e As RoutedEventArgs) Handles cbo_BowelColor.GotFocus
        DisplayInfo.Text = "Select the color that best describes the stool collected."
    End Sub
    Private Sub cbo_BowelConsist_GotFocus(sender As Object, e As RoutedEventArgs) Handles cbo_BowelConsist.GotFocus
        DisplayInfo.Text = "Select the description that best represents the stool consistency."
    End Sub
    Private Sub cbo_BowelOther_GotFocus(sender As Object, e As RoutedEventArgs) Handles cbo_BowelOther.GotFocus
        DisplayInfo.Text = "Select the item that gives additional info about the stool collected."
    End Sub
    Private Sub cbo_UrineClarity_GotFocus(sender As Object, e As RoutedEventArgs) Handles cbo_UrineClarity.GotFocus
        DisplayInfo.Text = "Select the description that best describes the urine's clarity."
    End Sub
    Private Sub cbo_UrineColor_GotFocus(sender As Object, e As RoutedEventArgs) Handles cbo_UrineColor.GotFocus
        DisplayInfo.Text = "Select the description that best describes the urine's color."
    End Sub

    Private Sub cbo_FormLetter_GotFocus(eventSender As Object, eventArgs As System.Windows.RoutedEventArgs) Handles cbo_FormLetter.GotFocus
        DisplayInfo.Text = "Select a notice TO BE SENT from this list of notices."
    End Sub
    Private Sub cbo_FormLettersSent_GotFocus(eventSender As Object, eventArgs As System.Windows.RoutedEventArgs) _
        Handles cbo_FormLettersSent.GotFocus
        DisplayInfo.Text = "Select a notice that HAS BEEN SENT from this list of notices."
    End Sub
    Private Sub cbo_MedCode_GotFocus(eventSender As Object, eventArgs As System.Windows.RoutedEventArgs) Handles cbo_MedCode.GotFocus
        DisplayInfo.Text = "Select an appropiate medical code from the list provided."
    End Sub
    Private Sub cbo_ProcAssisted_GotFocus(sender As Object, e As RoutedEventArgs) Handles cbo_ProcAssisted.GotFocus
        DisplayInfo.Text = "Select whether you assisted the student with this procedure this procedure."
    End Sub
    Private Sub cbo_ProcPerformer_GotFocus(sender As Object, e As RoutedEventArgs) Handles cbo_ProcPerformer.GotFocus
        DisplayInfo.Text = "Select the person who performed this procedure."
    End Sub

    ''' <summary>
    ''' bowelAmtBusy keeps this handler from running again while it is still working. Set_Buttons or
    ''' Add_Spcl_If_Needed can change the selection and raise this event again. The flag is cleared
    ''' in Finally, so an early Exit Sub inside the Try still resets it.
    ''' </summary>
    Private Sub cbo_BowelAmt_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_BowelAmt.SelectionChanged
        ' Marking the routed SelectionChanged event handled stops it from bubbling on to handlers
        ' on parent elements; most selection handlers below do the same first.
        e.Handled = True
        If bowelAmtBusy Then Exit Sub
        bowelAmtBusy = True

        Try
            ' A read-only combo still raises SelectionChanged when its selection is set from code,
            ' so returning here leaves the record untouched; Finally still clears the busy flag.
            If cbo_BowelAmt.IsReadOnly Then Exit Sub

            Dim NewFld As String = cbo_BowelAmt.Get_cbo_SelectedText.Trim
            Dim spcl As Visit_Spcl = Get_Spcl("Bowel")
            ' Bowel amount lives in ExtraInfo of the "Bowel" record. The comparison ignores case
            ' and the stored value's outer spaces, so picking "Large" while "large " is stored
            ' counts as no change and sets no flag.
            If String.Compare(spcl.ExtraInfo.Trim, NewFld, True) = 0 Then Exit Sub
            spcl.ExtraInfo = NewFld
            Me("Spcl") = True
            Call Set_Buttons()
            Call Add_Spcl_If_Needed(spcl)
        Catch ex As Exception
            DorvaLor.Put2LogFile("VisitDtl.cbo_BowelAmt_SelectionChanged: Error - " & ex.Message)
        Finally
            bowelAmtBusy = False
        End Try
    End Sub
    Private Sub cbo_BowelColor_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_BowelColor.SelectionChanged
        e.Handled = True
        If bowelColorBusy Then Exit Sub
        bowelColorBusy = True

        Try
            ' Color is kept in MoreData of the same "Bowel" record that holds amount, consistency
            ' and other info, so these four combos all edit one Visit_Spcl.
            If cbo_BowelColor.IsReadOnly Then Exit Sub

            Dim NewFld As String = cbo_BowelColor.Get_cbo_SelectedText.Trim
            Dim spcl As Visit_Spcl = Get_Spcl("Bowel")
            If String.Compare(spcl.MoreData.Trim, NewFld, True) = 0 Then Exit Sub
            spcl.MoreData = NewFld
            Me("Spcl") = True
            Call Set_Buttons()
            Call Add_Spcl_If_Needed(spcl)
        Catch ex As Exception
            DorvaLor.Put2LogFile("VisitDtl.cbo_BowelColor_SelectionChanged: Error - " & ex.Message)
        Finally
            bowelColorBusy = False
        End Try
    End Sub
    Private Sub cbo_BowelConsist_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_BowelConsist.SelectionChanged
        e.Handled = True
        If bowelConsistBusy Then Exit Sub
        bowelConsistBusy = True

        Try
            If cbo_BowelConsist.IsReadOnly Then Exit Sub

            ' Consistency is stored as a number, not as text: only the leading digits that
            ' GetLeadingNos returns are kept.
            Dim FldStr As String = cbo_BowelConsist.Get_cbo_SelectedText.Trim
            FldStr = DorvaLor.GetLeadingNos(FldStr, True).Trim
            ' The "0" prefix keeps the parse from failing on an empty result. Example: digits "3"
            ' become "03" and give 3; no digits gives "0" and stores 0.
            Dim NewFld As Integer = ParseInt("0" & FldStr, 0)
            Dim spcl As Visit_Spcl = Get_Spcl("Bowel")

            ' The comparison is on the integer, so two entries with the same leading number count
            ' as the same choice.
            If NewFld = spcl.Measure_2 Then Exit Sub
            spcl.Measure_2 = NewFld
            Me("Spcl") = True
            Call Set_Buttons()
            Call Add_Spcl_If_Needed(spcl)
        Catch ex As Exception
            DorvaLor.Put2LogFile("VisitDtl.cbo_BowelConsist_SelectionChanged: Error - " & ex.Message)
        Finally
            bowelConsistBusy = False
        End Try
    End Sub
    Private Sub cbo_BowelOther_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_BowelOther.SelectionChanged
        e.Handled = True
        If bowelOtherBusy Then Exit Sub
        bowelOtherBusy = True

        Try
            If cbo_BowelOther.IsReadOnly Then Exit Sub

            ' Other info goes to MoreData2, with the same case-insensitive, trimmed comparison
            ' used for amount and color.
            Dim NewFld As String = cbo_BowelOther.Get_cbo_SelectedText.Trim
            Dim spcl As Visit_Spcl = Get_Spcl("Bowel")
            If String.Compare(spcl.MoreData2.Trim, NewFld, True) = 0 Then Exit Sub
            spcl.MoreData2 = NewFld
            Me("Spcl") = True
            Call Set_Buttons()
            Call Add_Spcl_If_Needed(spcl)
        Catch ex As Exception
            DorvaLor.Put2LogFile("VisitDtl.cbo_BowelOther_SelectionChanged: Error - " & ex.Message)
        Finally
            bowelOtherBusy = False
        End Try
    End Sub
    Private Sub cbo_Ketones_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles cbo_Ketones.GotFocus
        DisplayInfo.Text = "Select the current ketone reading for this visit."
    End Sub
    Private Sub cbo_Ketones_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_Ketones.SelectionChanged
        e.Handled = True
        If ketonesBusy Then Exit Sub
        ketonesBusy = True

        Try
            If cbo_Ketones.IsReadOnly Then Exit Sub

            Dim NewFld As String = cbo_Ketones.Get_cbo_SelectedText.Trim
            ' The ketone reading is kept in ExtraInfo of the "Diabetes" record, not on the visit
            ' itself.
            Dim spcl As Visit_Spcl = Get_Spcl("Diabetes")
            If String.Compare(spcl.ExtraInfo.Trim, NewFld, True) = 0 Then Exit Sub
            spcl.ExtraInfo = NewFld
            Me("Spcl") = True
            Call Set_Buttons()
            Call Add_Spcl_If_Needed(spcl)
        Catch ex As Exception
            ' The Ketones error is shown to the user and may be rethrown. The Finally block still
            ' clears ketonesBusy either way.
            rethrow = ErrHdlr.HandleError(Error_Handler.ErrActions.UsrMsg_N_Log, 235526, "Error specifying Ketones field.",
                                          ex, "No remedy is available.", "VisitDtl:cbo_Ketones_SelectionChanged")
            If rethrow = True Then Throw
        Finally
            ketonesBusy = False
        End Try
    End Sub
    Private Sub cbo_PainLevel_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles cbo_PainLevel_0.GotFocus, cbo_PainLevel_1.GotFocus
        Dim ctl As ComboBox = Nothing
        ' ResolveControlIndex returns the sender's index among the paired controls and hands the
        ' control back in ctl. -1 means no match, and any index other than 0 gets the
        ' leaving-clinic hint.
        Dim ndx As Integer = ResolveControlIndex(eventSender, ctl)
        If ndx = -1 Then Exit Sub

        If ndx = 0 Then
            DisplayInfo.Text = "Select the closest pain level felt by the student when he/she entered the clinic."
        Else
            DisplayInfo.Text = "Select the closest pain level felt by the student when he/she left the clinic."
        End If
    End Sub
    Private Sub cbo_PainLevel_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_PainLevel_0.SelectionChanged, cbo_PainLevel_1.SelectionChanged

        e.Handled = True
        Dim ctl As ComboBox = Nothing
        Dim ndx As Integer = ResolveControlIndex(sender, ctl)
        If ndx = -1 Then Exit Sub

        ' The list position itself is the stored pain level, so item order in the combo must
        ' follow the level scale; choosing the fourth item stores 3. SelectedIndex -1, when
        ' nothing is selected, is skipped so a cleared combo never overwrites a saved level.
        Dim new_indx As Integer = ctl.SelectedIndex
        If new_indx >= 0 Then
            If ndx = 0 Then
                If cur_visit.Pain_Level_In = new_indx Then Exit Sub
                cur_visit.Pain_Level_In = new_indx
            Else
                If cur_visit.Pain_Level_Out = new_indx Then Exit Sub
                cur_visit.Pain_Level_Out = new_indx
            End If
            ' Pain levels are fields of cur_visit, so this sets the "Log" flag rather than "Spcl".
            ' Unlike the other combos there is no read-only check or busy flag here.
            Me("Log") = True
            Call Set_Buttons()
        End If
    End Sub
    Private Sub cbo_Temp_HowTaken_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles cbo_Temp_HowTaken_0.GotFocus, cbo_Temp_HowTaken_1.GotFocus
        DisplayInfo.Text = "Select the method used when taking the temperature."
    End Sub
    Private Sub cbo_Temp_HowTaken_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_Temp_HowTaken_0.SelectionChanged, cbo_Temp_HowTaken_1.SelectionChanged
        e.Handled = True
        ' tempHowTakenBusy is only set inside the Try, so the early exits above it leave nothing to reset.
        If tempHowTakenBusy Then Exit Sub

        Dim ctl As ComboBox = Nothing
        Dim ndx As Integer = ResolveControlIndex(sender, ctl)
        If ndx = -1 Then Exit Sub

        If ctl.IsReadOnly Then Exit Sub

        Try
            tempHowTakenBusy = True
            Dim FldStr As String = ctl.Get_cbo_SelectedText.Trim

            Dim newFld As String
            ' Both temperature methods are stored on the "Blood Pressure" record, index 0 in
            ' MoreData2 and index 1 in MoreData, each as the reading followed by the method.
            ' Example: "98.6" with "Oral" gives "98.6 Oral"; an empty reading gives just "Oral"
            ' because of the outer Trim.
            Dim spcl As Visit_Spcl = Get_Spcl("Blood Pressure")
            If ndx = 0 Then
                newFld = (txt_Temperature_0.Text.Trim & " " & FldStr).Trim
                ' Plain = is case-insensitive under Option Compare Text, and this Exit Sub still
                ' runs Finally, so the busy flag is reset.
                If spcl.MoreData2 = newFld Then Exit Sub
                spcl.MoreData2 = newFld
            ElseIf ndx = 1 Then
                newFld = (txt_Temperature_1.Text.Trim & " " & FldStr).Trim
                If spcl.MoreData = newFld Then Exit Sub
                spcl.MoreData = newFld
            End If

            ' A method change touches both the special record and the visit log, so both flags are
            ' set before Set_Buttons runs.
            Me("Spcl") = True
            Call Add_Spcl_If_Needed(spcl)

            Me("Log") = True
            Call Set_Buttons()
        Catch ex As Exception
            DorvaLor.Put2LogFile("VisitDtl.cbo_Temp_HowTaken_SelectionChanged: Error - " & ex.Message)
        Finally
            tempHowTakenBusy = False
        End Try
    End Sub
    Private Sub cbo_UrineClarity_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_UrineClarity.SelectionChanged
        e.Handled = True
        If urineClarityBusy Then Exit Sub
        urineClarityBusy = True

        Try
            If cbo_UrineClarity.IsReadOnly Then Exit Sub

            Dim NewFld As String = cbo_UrineClarity.Get_cbo_SelectedText.Trim
            Dim spcl As Visit_Spcl = Get_Spcl("Urinary")
            If String.Compare(spcl.MoreData2.Trim, NewFld, True) = 0 Then Exit Sub
            spcl.MoreData2 = NewFld
            Me("Spcl") = True
            Call Set_Buttons()
            Call Add_Spcl_If_Needed(spcl)
        Catch ex As Exception
            DorvaLor.Put2LogFile("VisitDtl.cbo_UrineClarity_SelectionChanged: Error - " & ex.Message)
        Finally
            urineClarityBusy = False
        End Try
    End Sub
    Private Sub cbo_UrineColor_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_UrineColor.SelectionChanged
        e.Handled = True
        If urineColorBusy Then Exit Sub
        urineColorBusy = True

        Try
            If cbo_UrineColor.IsReadOnly Then Exit Sub

            Dim NewFld As String = cbo_UrineColor.Get_cbo_SelectedText.Trim
            Dim spcl As Visit_Spcl = Get_Spcl("Urinary")
            If String.Compare(spcl.MoreData.Trim, NewFld, True) = 0 Then Exit Sub
            spcl.MoreData = NewFld
            Me("Spcl") = True
            Call Set_Buttons()
            Call Add_Spcl_If_Needed(spcl)
        Catch ex As Exception
            DorvaLor.Put2LogFile("VisitDtl.cbo_UrineColor_SelectionChanged: Error - " & ex.Message)
        Finally
            urineColorBusy = False
        End Try
    End Sub

    Private Sub cbo_FormLetter_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_FormLetter.SelectionChanged
        Dim schlNo As Short = -1
        Dim who As String = cbo_FormLetter.Get_cbo_SelectedText
        If who.Length = 0 Then Exit Sub         ' Perform function when combobox is not empty. 
        If who = "<Select NEW Form Letter>" Then Exit Sub

        ' Picking a letter to send resets the sent list to its first entry. That raises
        ' cbo_FormLettersSent_SelectionChanged, which returns at once because its index is then 0.
        cbo_FormLettersSent.SelectedIndex = 0  ' Unselect "sent" selection.
        ' rtb_Msg is made editable so the letter text can be changed before it is sent.
        rtb_Msg.IsReadonly = False
        ' Letter entries may have the form "number-name", for example "12-Absence", which gives
        ' schlNo 12 and the name "Absence". Only a dash after position 0 counts. Without one, schlNo
        ' stays -1 and the whole text is the name.
        Dim index As Integer = who.IndexOf("-"c)
        If index > 0 Then
            schlNo = ParseInt(who.Substring(0, index), -1)
            ' A dash as the last character, as in "12-", leaves no name, so nothing is loaded into
            ' the message box.
            If who.Length <= index + 1 Then Exit Sub
            who = who.Substring(index + 1).Trim
            If who.Length = 0 Then Exit Sub
        End If

        ' FormLetters.Fetch looks up the letter by school number and name for the "Visit Notice"
        ' kind and the current database type; RTF_Control_Fill then puts the result into rtb_Msg.
        Generic.RTF_Control_Fill(New FormLetters().Fetch(schlNo, who, "Visit Notice", NA_Globals.DBType), rtb_Msg)
    End Sub
    Private Sub cbo_FormLettersSent_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_FormLettersSent.SelectionChanged
        ' cb_item is an item in the "sent" combobox.
        Dim cb_item As Integer = cbo_FormLettersSent.SelectedIndex
        ' Index 0 is the placeholder entry and -1 means no selection; both leave the message box
        ' as it is.
        If cb_item <= 0 Then Exit Sub

        ' Mirrors the reset in cbo_FormLetter_SelectionChanged. rtb_Msg becomes read-only because
        ' a sent notice is only displayed.
        cbo_FormLetter.SelectedIndex = 0    ' Unselect "to be sent" selection.
        rtb_Msg.IsReadonly = True
        ' The combo is offset by one from NoticesSent: item 1 shows NoticesSent(0), item 3 shows
        ' NoticesSent(2). An item past the end clears the box instead of indexing out of range.
        If cb_item > NoticesSent.Count Then
            rtb_Msg.Clear()
            Exit Sub
        End If

        Dim notsnt As ImmuNotc = NoticesSent(cb_item - 1)
        Generic.RTF_Control_Fill(notsnt.Additional_Text, rtb_Msg)
    End Sub

    Private Sub cbo_MedCode_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_MedCode.SelectionChanged
        e.Handled = True
        Dim txt1 As String = cbo_MedCode.Get_cbo_SelectedText
        ' The code is only the first word of the trimmed entry, as First_Word returns it; the rest
        ' of the entry is descriptive text.
        Dim new_code As String = GenTools.First_Word(txt1.Trim)

        Dim msg_rec As Visit_Med = Get_CurrentMed(False)
        ' Get_CurrentMed(False) supplies the record being edited; if its code already matches,
        ' nothing is changed or flagged.
        If msg_rec.Spec_Code = new_code Then Exit Sub

        ' The new code is copied to every medication entry whose Revision_No equals visit_revno,
        ' so all doses of the current revision share one code. Entries from other revisions keep
        ' theirs.
        For x As Integer = 0 To meds_lst.Count - 1
            Dim q As Visit_Med = meds_lst(x)
            If q.Revision_No = visit_revno Then q.Spec_Code = new_code
            q = Nothing
        Next x

        msg_rec.Spec_Code = new_code
        ' An empty meds_lst means the current record is new. It gets the student key, visit number
        ' and NA_Globals.NursesInitials before being added, and so becomes the only entry.
        If meds_lst.Count = 0 Then
            msg_rec.Student_Key = vstr_key
            msg_rec.Visit_No = visit_key
            msg_rec.Administer_By = NA_Globals.NursesInitials
            meds_lst.Add(msg_rec)
        End If
        Me("Med") = True
        Call Set_Buttons()
    End Sub

    Private Sub cbo_ProcAssisted_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_ProcAssisted.SelectionChanged
        e.Handled = True
        ' While prog_ctrl is True the change is ignored, and no record or flag is touched.
        If prog_ctrl Then Exit Sub
        If lv_Procedure.Items.Count = 0 Then Exit Sub
        '* Does the procedure already exist?  If yes, set it to current procedure record.
        Dim ndx As Integer = Get_Selected_Med_Proc(1)
        If ndx = -1 Then Exit Sub

        Dim prc As dispProcDtl = disp_ProcDtls(ndx)
        If prc.IsChecked = False Then Exit Sub
        ' Just in case we haven't already done this.

        Dim pr As Visit_Proc = Set_CurProc(prc)

        Dim FldStr As String = cbo_ProcAssisted.Get_cbo_SelectedText.Trim

        ' Plain = is case-insensitive here, so a change only in letter case is not stored.
        ' Do_Events lets pending window messages run before the record is updated.
        If pr.Assisted = FldStr Then Exit Sub
        SafeNativeMethods.Do_Events()

        pr.Assisted = FldStr
        pr = Nothing
        ' Only the "Proc" flag is set in this handler.
        Me("Proc") = True
    End Sub
    Private Sub cbo_ProcPerformer_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles cbo_ProcPerformer.SelectionChanged
        e.Handled = True
        If prog_ctrl Then Exit Sub
        '* Does the procedure already exist?  If yes, set it to current procedure record.
        If lv_Procedure.Items.Count = 0 Then Exit Sub
        Dim ndx As Integer = Get_Selected_Med_Proc(1)
        If ndx = -1 Then Exit Sub

        Dim prc As dispProcDtl = disp_ProcDtls(ndx)
        If prc.IsChecked = False Then Exit Sub
        ' Just in case we haven't already done this.

        Dim pr As Visit_Proc = Set_CurProc(prc)

        Dim FldStr As String = cbo_ProcPerformer.Get_cbo_SelectedText.Trim

        ' Administer_By is compared with and stores only the text that GetLeadingText returns for
        ' the "-" separator, not the whole entry.
        FldStr = GenTools.GetLeadingText(FldStr, "-"c)
        If pr.Administer_By = FldStr Then Exit Sub
        SafeNativeMethods.Do_Events()

        pr.Administer_By = FldStr
        pr = Nothing
        Me("Proc") = True
    End Sub

    Private Sub Listview_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        e.Handled = True
        ' Dispatch is by the class name of the element actually clicked (OriginalSource), matched
        ' by suffix. A header click sorts, a button click shows or hides rows, and a check box
        ' click re-sorts and runs the matching change routine.
        If e.Source Is Nothing Then Exit Sub
        Dim lsttype As String = e.OriginalSource.GetType.ToString
        If lsttype.EndsWith("GridViewColumnHeader") Then
            ListViewSort(sender, e)
        ElseIf lsttype.EndsWith(".Button") Then
            Dim lst As String = DirectCast(sender, ListView).Name
            ' For appointment visits the Interventions button toggles grid row 2 between 0 and 5
            ' star heights; lv_Listview_GotMouseCapture collapses it again.
            If lst = "lv_Interventions" AndAlso vstr_typ = VisitStr.Appt Then
                If grd_Interventions.RowDefinitions(2).Height.Value = 0 Then
                    grd_Interventions.RowDefinitions(2).Height = New GridLength(5, GridUnitType.Star)
                Else
                    grd_Interventions.RowDefinitions(2).Height = New GridLength(0, GridUnitType.Star)
                End If
            ElseIf lst = "lv_Complaints_0" AndAlso vstr_typ <> VisitStr.Staff Then
                ' A collapsed complaint detail row (height 0) gives focus to the explanation box;
                ' otherwise set_Complaints_Btn(..., 1) runs. Any other button click, including
                ' Interventions outside appointments, reaches the last branch and acts on the
                ' second complaints grid when the visit is not Staff.
                If grd_Complaints_0.RowDefinitions(1).Height.Value = 0 Then
                    txt_Explained_0.Focus()
                Else
                    Call set_Complaints_Btn(0, 1)
                End If
            ElseIf vstr_typ <> VisitStr.Staff Then
                If grd_Complaints_1.RowDefinitions(1).Height.Value = 0 Then
                    txt_Explained_1.Focus()
                Else
                    Call set_Complaints_Btn(1, 1)
                End If
            End If
        ElseIf lsttype.EndsWith("CheckBox") Then
            Dim lst As String = DirectCast(sender, ListView).Name
            If lst = "lv_Complaints_0" Then
                ' Checked items are moved to the top before the selection routine reads the list.
                ' For lv_VisitRes the order is reversed: the routine runs first and the sort after
                ' it.
                Call lv_Sort(lv_Complaints_0, "Put_Checks2Top")
                lv_Complaint_SelectionChanged(0)
            ElseIf lst = "lv_Complaints_1" Then
                Call lv_Sort(lv_Complaints_1, "Put_Checks2Top")
                lv_Complaint_SelectionChanged(1)
            ElseIf lst = "lv_Interventions" Then
                Call lv_Sort(lv_Interventions, "Put_Checks2Top")
                lv_Interventions_SelectionChanged()
            ElseIf lst = "lv_Medication" Then
                ' The check box's DataContext is the row's display record, so the clicked dose is
                ' passed on directly without looking up the selected row.
                Dim mdl As dispMedDose = DirectCast(DirectCast(e.OriginalSource, CheckBox).DataContext, dispMedDose)
                Call lv_Medication_CheckChgd(mdl)
            ElseIf lst = "lv_Procedure" Then
                Dim prc As dispProcDtl = DirectCast(DirectCast(e.OriginalSource, CheckBox).DataContext, dispProcDtl)
                Call lv_Procedure_CheckChgd(prc)
            ElseIf lst = "lv_PrivDoc_0" Then
                ' The privacy lists only set PrivChanged and re-sort; none of the section flags is
                ' set here.
                PrivChanged = True
                Call lv_Sort(lv_PrivDoc_0, "Put_Checks2Top")
            ElseIf lst = "lv_PrivDoc_1" Then
                PrivChanged = True
                Call lv_Sort(lv_PrivDoc_1, "Put_Checks2Top")
            ElseIf lst = "lv_VisitRes" Then
                lv_VisitRes_SelectionChanged()
                Call lv_Sort(lv_VisitRes, "Put_Checks2Top")
            End If
        End If
    End Sub
    Private Sub ListViewSort(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        If e Is Nothing Then Exit Sub

        Dim columnHeader As GridViewColumnHeader = TryCast(e.OriginalSource, GridViewColumnHeader)
        If columnHeader Is Nothing Then Exit Sub

        Dim myListView As ListView = TryCast(sender, ListView)
        If myListView Is Nothing Then Exit Sub    '* Probably clicked on button.

        ' For these lists the clicked column is not used at all; they are re-sorted by "Text" and
        ' then by checked state.
        If (myListView.Name.StartsWith("lv_Complaints_") OrElse myListView.Name = "lv_Interventions" _
        OrElse myListView.Name.StartsWith("lv_PrivDoc_") OrElse myListView.Name = "lv_VisitRes") _
        OrElse myListView.Name = "lv_Medication" OrElse myListView.Name = "lv_Procedure" Then
            ' The line below causes any previously sorted fields to be resorted in their previous
            ' order.  This is done so that the "sort field [5]" does not change order when sub-sorted.
            Call lv_Sort(myListView, "Text")

            ' The line below sorts all checked fields to top.  It is done after the sort described 
            ' above so that this sort can be supervening.
            Call lv_Sort(myListView, "Put_Checks2Top")

        Else
            ' Other lists sort by the path of the column's DisplayMemberBinding. A column shown
            ' another way, such as through a cell template, has no such Binding, so the click only
            ' beeps.
            Dim binding = TryCast(columnHeader.Column.DisplayMemberBinding, System.Windows.Data.Binding)
            If binding Is Nothing Then Call SoundBeep() : Exit Sub

            Call lv_Sort(myListView, binding.Path.Path)
        End If

    End Sub
    ''' <summary>
    ''' Maps each ListView, by name, to the display collection behind it and calls SortByField on it
    ''' with colName and False. Besides column paths, colName may be "Text" or "Put_Checks2Top".
    ''' Neither ByRef argument is changed here.
    ''' </summary>
    Private Sub lv_Sort(ByRef lv As ListView, ByRef colName As String)

        ' Under Option Compare Text these name matches ignore case. An unknown name only beeps,
        ' and the refresh below still runs.
        Select Case lv.Name
            Case "lv_Complaints_1" : disp_SL_Subjective.SortByField(colName, False)
            Case "lv_Complaints_0" : disp_SL_Objective.SortByField(colName, False)
            Case "lv_Interventions" : disp_SL_Interventions.SortByField(colName, False)
            Case "lv_PrivDoc_0" : disp_SL_PrivWho.SortByField(colName, False)
            Case "lv_PrivDoc_1" : disp_SL_PrivWhy.SortByField(colName, False)
            Case "lv_VisitRes" : disp_SL_VisitResult.SortByField(colName, False)
            Case "lv_IHPsList" : disp_IHPs.SortByField(colName, False)
            Case "lv_Medication" : disp_MedDoses.SortByField(colName, False)
            Case "lv_PrivRecs" : disp_Privs.SortByField(colName, False)
            Case "lv_Procedure" : disp_ProcDtls.SortByField(colName, False)
            Case "lv_Type" : disp_AuxInfo.SortByField(colName, False)
            Case Else
                Call SoundBeep()
        End Select

        ' Refresh makes the ListView rebuild its rows, so the display follows the new order of the
        ' collection.
        lv.Items.Refresh()
    End Sub
    Private Sub lv_Listview_GotMouseCapture(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs) _
    Handles _
        lv_Interventions.GotMouseCapture, lv_Complaints_0.GotMouseCapture, lv_Complaints_1.GotMouseCapture, lv_VisitRes.GotMouseCapture

        ' Capturing the mouse on one of these lists sets its hint and adjusts rows. For
        ' appointments this closes the Interventions row 2 that the list's button opens in
        ' Listview_Click.
        Select Case DirectCast(sender, ListView).Name
            Case "lv_Interventions"
                If vstr_typ = VisitStr.Appt Then
                    grd_Interventions.RowDefinitions(2).Height = New GridLength(0, GridUnitType.Star)
                End If
                DisplayInfo.Text = "A list of common interventions for the clinic. These may be changed in the 'Lists' portion of the Administrative area."
            Case "lv_Complaints_0"
                Call set_Complaints_Btn(0, 1)
                DisplayInfo.Text = "Select one or more assessment observations."
            Case "lv_Complaints_1"
                Call set_Complaints_Btn(1, 1)
                If vstr_typ = VisitStr.Group Then
                    DisplayInfo.Text = "Select from these Task Types. These may be changed in Administrivia > Lists."
                Else
                    DisplayInfo.Text = "Select from these student complaints. These may be changed in Administrivia > Lists."
                End If
            Case Else
                ' lv_VisitRes is the only other list wired to this handler. It hides grd_General
                ' row 7 and gives row 5 a height of 1 star.
                grd_General.RowDefinitions(7).Height = New GridLength(0, GridUnitType.Star)
                grd_General.RowDefinitions(5).Height = New GridLength(1, GridUnitType.Star)
        End Select
    End Sub

#End Region

End Class
