' Option Compare Text makes every =, <> and Select Case string test in this file case-insensitive,
' so contact types, screening types and measures match regardless of case. The code handles
' radio-button and focus events on the student window. A relationship choice loads the matching
' contact of the current student into the contact fields and reshapes the phone labels and address
' checkboxes. Alert, allergy, health-history and comment choices rebuild the list through
' AA2_Checked. Vision, lens and spinal choices edit the current screening and flag Screenz, and
' time-range choices redisplay visits. StartUp_Shutdown, prog_ctrl and static midstream flags keep
' handlers from acting during startup or shutdown, on programmatic changes, or when they re-enter
' themselves.
Option Compare Text

Imports System.Data.OleDb
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Threading
Imports NAV4_DBAcc
Imports DorvaLor
Imports NA_rtfEditor

Partial Public Class StudentInfo
    Inherits Window

    ''' <summary>
    ''' The Content text of the checked button is the contact type. The first contact in
    ''' cur_stud.Contax with that type is shown; if there is none, a blank ContLink of that type is
    ''' shown instead. The blank one is not added to Contax here, and contacts after the first with
    ''' the same type are never shown.
    ''' </summary>
    Private Sub opt_Contacts_Checked(sender As Object, e As RoutedEventArgs) Handles opt_Relation_1.Checked, opt_Relation_2.Checked,
                                                           opt_Relation_3.Checked, opt_Relation_4.Checked, opt_Relation_0.Checked,
                                                           opt_DocType_0.Checked, opt_DocType_1.Checked, opt_DocType_2.Checked,
                                                           opt_DocType_3.Checked, opt_DocType_4.Checked

        Dim idx As Integer
        Dim contactype As String = ""
        Dim Updat_Ct As Boolean
        ' The caller's prog_ctrl value is saved so that the Finally block below restores it
        ' instead of forcing False, which keeps an outer programmatic update suppressed.
        Dim save_flag As Boolean = prog_ctrl

        Dim Ph0Ena As Boolean = True
        Dim Ph2Ena As Boolean = True
        Dim tcnt As ContLink = New ContLink

        If StartUp_Shutdown Then Exit Sub
        Dim RadBttn As RadioButton = Nothing
        ' A result of -1 means the sender could not be resolved to a button. idx is only tested
        ' here and is then reused as the loop counter in the searches below.
        idx = Share_Rpts.ResolveControlIndex(sender, RadBttn)
        If idx = -1 Then Exit Sub
        Try
            ' If RadBttn was not filled in, this line throws and the outer Catch reports the
            ' error.
            contactype = RadBttn.Content.ToString
            gb_ContactType.Header = contactype

            ' Have to put this here to ensure that the home and cell phone # fields are enabled when the work phone is.
            txt_RelPhone_0.IsEnabled = txt_RelPhone_1.IsEnabled
            txt_RelPhone_2.IsEnabled = txt_RelPhone_1.IsEnabled
            ' The labels go back to Home/Work/Cell/Pager on every change, so the Hospital captions
            ' set below do not carry over to the next type chosen.
            lbl_RelPhone_0.Content = "Home"
            lbl_RelPhone_0.IsEnabled = True
            lbl_RelPhone_1.Content = "Work"
            lbl_RelPhone_2.Content = "Cell"
            lbl_RelPhone_2.IsEnabled = True
            lbl_RelPhone_3.Content = "Pager"
            ' Mother and Father get both checkboxes, with the same-address text naming the other
            ' parent. Guardian gets only lives-here. Hospital renames the phone labels. Emergency,
            ' Emergency+ and Other hide both checkboxes. Any other type also disables home and
            ' cell, and Ph0Ena/Ph2Ena then blank those two fields further down.
            If contactype = "Mother" Then
                chk_LivesHere.Visibility = Visibility.Visible
                chk_SameAddr.Content = "Same as Father's Address"
                chk_SameAddr.Visibility = Visibility.Visible
            ElseIf contactype = "Father" Then
                chk_LivesHere.Visibility = Visibility.Visible
                chk_SameAddr.Content = "Same as Mother's Address"
                chk_SameAddr.Visibility = Visibility.Visible
            ElseIf contactype = "Guardian" Then
                chk_LivesHere.Visibility = Visibility.Visible
                chk_SameAddr.Visibility = Visibility.Collapsed
            ElseIf contactype = "Hospital" Then
                chk_LivesHere.Visibility = Visibility.Collapsed
                chk_SameAddr.Visibility = Visibility.Collapsed
                lbl_RelPhone_0.Content = "Main"
                lbl_RelPhone_1.Content = "Business"
                lbl_RelPhone_2.Content = "Other(1)"
                lbl_RelPhone_3.Content = "Other(2)"
            ElseIf contactype = "Emergency" OrElse contactype = "Emergency+" OrElse contactype = "Other" Then
                chk_LivesHere.Visibility = Visibility.Collapsed
                chk_SameAddr.Visibility = Visibility.Collapsed
            Else
                chk_LivesHere.Visibility = Visibility.Collapsed
                chk_SameAddr.Visibility = Visibility.Collapsed
                txt_RelPhone_0.IsEnabled = False
                txt_RelPhone_2.IsEnabled = False
                lbl_RelPhone_0.IsEnabled = False
                lbl_RelPhone_2.IsEnabled = False
                Ph0Ena = False
                Ph2Ena = False
            End If

            ' See if this student currently has any contacts with this relationship.

            Updat_Ct = False
            ' With no current student, the search is skipped and the blank contact below is used.
            If Not cur_stud Is Nothing Then
                For idx = 0 To cur_stud.Contax.Count - 1
                    If cur_stud.Contax(idx).Contact_Type = contactype Then
                        tcnt = cur_stud.Contax(idx)
                        Updat_Ct = True
                        Exit For
                    End If
                Next
            End If

            If Not Updat_Ct Then
                tcnt = New ContLink
                tcnt.Contact_Type = contactype
            End If

            Try
                ' prog_ctrl is raised while the checkboxes and name fields are set, so handlers
                ' that test it, as several in this file do, treat these changes as programmatic.
                prog_ctrl = True
                With tcnt.ContactData
                    ' if it's marked "Parent has the same address as the student (i.e., they live together)
                    ' and the last name is missing, we need to pull the correct last name over
                    If .Last_Name.Length = 0 AndAlso chk_SameAddr.Visibility = Visibility.Visible Then
                        If Not cur_stud Is Nothing Then
                            .Last_Name = cur_stud.Last_Name
                        End If
                    End If

                    txt_RelName_0.Text = .Last_Name
                    txt_RelName_1.Text = .First_Name
                    txt_RelName_2.Text = .Middle_Initial
                    chk_LivesHere.IsChecked = .LivesWith
                    txt_ContactNotes.Text = .Notes
                End With

                ' The second pass keeps the same-address box only when the other parent is on
                ' file. For Mother, a Father contact must exist, and the reverse for Father.
                ' Is_Same_Addr over the whole contact list then sets the tick.
                If chk_SameAddr.Visibility = Visibility.Visible Then
                    Updat_Ct = False                ' make sure this flag is set to false

                    If Not cur_stud Is Nothing Then
                        For idx = 0 To cur_stud.Contax.Count - 1
                            If contactype = "Mother" AndAlso cur_stud.Contax(idx).Contact_Type = "Father" Then
                                Updat_Ct = True
                                Exit For
                            End If
                            If contactype = "Father" AndAlso cur_stud.Contax(idx).Contact_Type = "Mother" Then
                                Updat_Ct = True
                                Exit For
                            End If
                        Next
                    End If

                    If Updat_Ct Then            ' if there is a contact with the complementary relationship.
                        ' The checkbox is already visible at this point. Setting it again leaves
                        ' the visible branch explicit next to the collapsed one.
                        chk_SameAddr.Visibility = Visibility.Visible
                        Updat_Ct = Is_Same_Addr(cur_stud.Contax)
                        If Updat_Ct Then
                            chk_SameAddr.IsChecked = True
                        Else
                            chk_SameAddr.IsChecked = False
                        End If
                    Else            ' if there is no "complementary" contact.
                        chk_SameAddr.Visibility = Visibility.Collapsed
                        chk_SameAddr.IsChecked = False
                    End If
                Else
                    ' The checkbox is hidden for this type, so it is also unticked to keep a stale
                    ' tick from an earlier type from remaining.
                    chk_SameAddr.IsChecked = False
                End If
            Catch ex As Exception
            Finally
                prog_ctrl = save_flag
            End Try

            ' Move the data from the temp contact object to the screen.
            With tcnt.ContactData
                txt_RelAddr_0.Text = .Address1
                txt_RelAddr_1.Text = .Address2
                txt_RelAddr_2.Text = .City
                ' A blank state is defaulted to the school's state, and that value is stored in
                ' the contact data as well as shown.
                If .State.Length = 0 Then .State = Lcl_School.State
                txt_RelAddr_3.Text = .State
                txt_RelAddr_4.Text = .Zip
                txt_RelAddr_5.Text = .Email

                ' For types with the home and cell fields disabled, the fields are cleared on
                ' screen but the stored numbers are left in the contact data.
                If Ph0Ena Then txt_RelPhone_0.Text = .Home_Phone Else txt_RelPhone_0.Text = ""
                txt_RelPhone_1.Text = .Office_Phone
                If Ph2Ena Then txt_RelPhone_2.Text = .Cell_Phone Else txt_RelPhone_2.Text = ""
                txt_RelPhone_3.Text = .Pager
                txt_RelPhone_4.Text = .Fax
                txt_RelPhone_5.Text = .Office_Phone_ext
            End With

        Catch ex As Exception
            ' The error handler is told to resume. Its return value decides whether the exception
            ' is re-thrown to the caller.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Resume_Next, 235366, "Error updating contact data.", ex, "No remedy is available.",
                                           "StudentInfo:opt_Relation_CheckedChanged")
            If rethrow Then Throw
        End Try
    End Sub


    ''' <summary>
    ''' The same hint is shown for both the relationship buttons and the document-type buttons.
    ''' </summary>
    Private Sub opt_Contacts_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles opt_Relation_1.GotFocus,
                                                                           opt_Relation_2.GotFocus, opt_Relation_3.GotFocus,
                                                                           opt_Relation_4.GotFocus, opt_Relation_0.GotFocus,
                                                                           opt_DocType_0.GotFocus, opt_DocType_1.GotFocus,
                                                                           opt_DocType_2.GotFocus, opt_DocType_3.GotFocus,
                                                                           opt_DocType_4.GotFocus
        DisplayInfo.Text = "Select the type of person for which you want to enter contact information (below)."
    End Sub

    ''' <summary>
    ''' Rebuilds the alerts/allergies list and its controls for typ, which is one of "Alerts",
    ''' "Allergies", "Health History" or "Comments". Static midstream blocks re-entry. Checking an
    ''' opt_AA2 button inside this method raises that button's Checked handler, which calls back
    ''' here and returns at once. That handler's own selection reset and sort reset still run first.
    ''' </summary>
    Private Sub AA2_Checked(typ As String)
        Static midstream As Boolean = False
        Dim idx As Integer, lstNdx As Short
        Dim idxstr As String

        If prog_ctrl Then Exit Sub
        If midstream Then Exit Sub
        Try
            midstream = True
            ' The Proc_No of the selected row is kept so the same entry can be selected again
            ' after the list is refilled. -1 is used when nothing is selected.
            idx = lv_AA2sList.SelectedIndex
            If idx >= 0 Then
                With disp_AlertsAllergies(idx)
                    Dim Nm As String = .Proc_Name
                    lstNdx = .Proc_No
                End With
            Else
                lstNdx = -1
            End If
            ' Health History and Comments make the description grid read-only. This method never
            ' makes it editable again.
            If typ.ToUpper = "HEALTH HISTORY" OrElse typ.ToUpper = "COMMENTS" Then dg_AA2_Descrip.IsReadOnly = True
            Fill_AA2slv(lstNdx, False)
            ' The change button is only shown when the PE-excused box is enabled, and it is never
            ' hidden here.
            If chk_PE_Excused.IsEnabled Then cmd_AA2Chg.Visibility = Visibility.Visible
            If chk_ShowAllAA2s.IsChecked = True Then
                lvCol_AA2Name.Header = " All types "
            Else
                lvCol_AA2Name.Header = " " & typ & " "
            End If
            lbl_AA2_Type.Content = typ
            ' The combo's current text is read before Items.Clear. For Alerts and Allergies it is
            ' looked up again after the items are reloaded from the INI list. For Health History
            ' and Comments the combo stays empty.
            idxstr = Get_cbo_SelectedText(cbo_AA2)
            cbo_AA2.Items.Clear()

            Select Case typ.ToUpper
                Case "ALERTS"
                    sp_AlertList.Visibility = Visibility.Visible
                    ' Column 0 gets 11 star units where the type column is wanted. It gets 0 to
                    ' hide it for Health History and Comments unless all types are shown.
                    grd_AA2.ColumnDefinitions(0).Width = New GridLength(11, GridUnitType.Star)
                    cbo_ShowAA2s.Visibility = Visibility.Visible
                    dp_AA2_Dates.Visibility = Visibility.Visible
                    chk_PE_Excused.Visibility = Visibility.Visible
                    cbo_Load_from_INI(INILists.GetSource("Alert_Type"), cbo_AA2, "Alert_Type", True)
                    cbo_AA2.SelectedIndex = Get_cbo_index(cbo_AA2, idxstr, False, "", True)
                    ' With "show all" ticked, the button for this type is checked so that it
                    ' matches the header. This reaches this method again only through the
                    ' midstream guard.
                    If chk_ShowAllAA2s.IsChecked = True Then opt_AA2_Alert.IsChecked = True
                Case "ALLERGIES"
                    sp_AlertList.Visibility = Visibility.Visible
                    grd_AA2.ColumnDefinitions(0).Width = New GridLength(11, GridUnitType.Star)
                    cbo_ShowAA2s.Visibility = Visibility.Visible
                    dp_AA2_Dates.Visibility = Visibility.Visible
                    chk_PE_Excused.Visibility = Visibility.Visible
                    cbo_Load_from_INI(INILists.GetSource("Allergies"), cbo_AA2, "Allergies", True)
                    cbo_AA2.SelectedIndex = Get_cbo_index(cbo_AA2, idxstr, False, "", True)
                    If chk_ShowAllAA2s.IsChecked = True Then opt_AA2_Allergy.IsChecked = True
                Case "HEALTH HISTORY"
                    sp_AlertList.Visibility = Visibility.Collapsed
                    If chk_ShowAllAA2s.IsChecked = True Then
                        grd_AA2.ColumnDefinitions(0).Width = New GridLength(11, GridUnitType.Star)
                        cbo_ShowAA2s.Visibility = Visibility.Visible
                    Else
                        grd_AA2.ColumnDefinitions(0).Width = New GridLength(0, GridUnitType.Star)
                        cbo_ShowAA2s.Visibility = Visibility.Collapsed
                    End If
                    dp_AA2_Dates.Visibility = Visibility.Collapsed
                    chk_PE_Excused.Visibility = Visibility.Collapsed
                    If chk_ShowAllAA2s.IsChecked = True Then opt_AA2_HH.IsChecked = True
                Case "COMMENTS"
                    sp_AlertList.Visibility = Visibility.Collapsed
                    If chk_ShowAllAA2s.IsChecked = True Then
                        grd_AA2.ColumnDefinitions(0).Width = New GridLength(11, GridUnitType.Star)
                        cbo_ShowAA2s.Visibility = Visibility.Visible
                    Else
                        grd_AA2.ColumnDefinitions(0).Width = New GridLength(0, GridUnitType.Star)
                        cbo_ShowAA2s.Visibility = Visibility.Collapsed
                    End If
                    dp_AA2_Dates.Visibility = Visibility.Collapsed
                    chk_PE_Excused.Visibility = Visibility.Collapsed
                    If chk_ShowAllAA2s.IsChecked = True Then opt_AA2_Comments.IsChecked = True
            End Select
            ' The first choice is the remembered Proc_No, with the bounds test guarding against an
            ' index past the refilled list. Otherwise the first row whose FldColor equals the
            ' foreground brush of the checked type button is selected, falling back to the Alert
            ' brush. If no row matches, the selection is left unchanged.
            idx = disp_AlertsAllergies.FindIndex(lstNdx)
            If idx > -1 AndAlso idx < lv_AA2sList.Items.Count Then
                lv_AA2sList.SelectedIndex = idx
            Else
                Dim typeBrush As SolidColorBrush
                If opt_AA2_Alert.IsChecked = True Then
                    typeBrush = opt_AA2_Alert.Foreground
                ElseIf opt_AA2_Allergy.IsChecked = True Then
                    typeBrush = opt_AA2_Allergy.Foreground
                ElseIf opt_AA2_HH.IsChecked = True Then
                    typeBrush = opt_AA2_HH.Foreground
                ElseIf opt_AA2_Comments.IsChecked = True Then
                    typeBrush = opt_AA2_Comments.Foreground
                Else
                    typeBrush = opt_AA2_Alert.Foreground
                End If
                For idx = 0 To disp_AlertsAllergies.Count - 1
                    If disp_AlertsAllergies(idx).FldColor.Equals(typeBrush) Then
                        lv_AA2sList.SelectedIndex = idx
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
        Finally
            ' midstream is cleared in Finally, so an exception, which the empty Catch swallows,
            ' cannot leave later calls blocked.
            midstream = False
        End Try
    End Sub

    Private Sub opt_AA2_GotFocus(sender As Object, e As RoutedEventArgs) Handles opt_AA2_Alert.GotFocus, opt_AA2_Allergy.GotFocus
        DisplayInfo.Text = "Select the type of entry you want to make (Alert, Allergy, Health History or Comment)."
    End Sub

    ''' <summary>
    ''' Each type handler clears the list selection and resets LastFldSorted before calling
    ''' AA2_Checked. As a result, AA2_Checked always starts with lstNdx = -1 and selects by colour.
    ''' </summary>
    Private Sub opt_AA2_Alert_Checked(sender As Object, e As RoutedEventArgs) Handles opt_AA2_Alert.Checked
        lv_AA2sList.SelectedIndex = -1
        disp_AlertsAllergies.LastFldSorted = "0|XXX"
        AA2_Checked("Alerts")
    End Sub

    Private Sub opt_AA2_Allergy_Checked(sender As Object, e As RoutedEventArgs) Handles opt_AA2_Allergy.Checked
        lv_AA2sList.SelectedIndex = -1
        disp_AlertsAllergies.LastFldSorted = "0|XXX"
        AA2_Checked("Allergies")
    End Sub

    Private Sub opt_AA2_Comments_Checked(sender As Object, e As RoutedEventArgs) Handles opt_AA2_Comments.Checked
        lv_AA2sList.SelectedIndex = -1
        disp_AlertsAllergies.LastFldSorted = "0|XXX"
        AA2_Checked("Comments")
        ' Comments and Health History also refresh the alert counts after the list is rebuilt.
        ' Alerts and Allergies do not.
        Set_AlertCounts()
    End Sub

    Private Sub opt_AA2_HH_Checked(sender As Object, e As RoutedEventArgs) Handles opt_AA2_HH.Checked
        lv_AA2sList.SelectedIndex = -1
        disp_AlertsAllergies.LastFldSorted = "0|XXX"
        AA2_Checked("Health History")
        Set_AlertCounts()
    End Sub

    ''' <summary>
    ''' Index 0 is Near, 1 is Far and 2 is Color. Color hides the near/far grid but keeps its layout
    ''' space (Hidden), and collapses the cover/uncover group and the auto-screening device
    ''' controls. The layout changes even when the screening turns out not to be Vision.
    ''' </summary>
    Private Sub Opt_Distance_Checked(sender As Object, e As RoutedEventArgs) Handles Opt_Distance_0.Checked, Opt_Distance_1.Checked,
                                                                                        Opt_Distance_2.Checked
        Static midstream As Boolean
        If StartUp_Shutdown OrElse prog_ctrl OrElse midstream Then Exit Sub
        ' midstream is set before the Try. Every Exit Sub below still runs the Finally block that
        ' clears it.
        midstream = True
        Dim bttn As RadioButton = Nothing
        Try
            ' These variables are used if there is already a vision screening on the current date (which should be unusual).
            Dim idx As Integer, scrnCnt As Integer
            Dim alertmsg As String, dstnc As String
            Dim idex As Integer = Share_Rpts.ResolveControlIndex(sender, bttn)
            If idex = -1 Then Exit Sub
            If idex = 0 Then
                grd_NearFarData.Visibility = Visibility.Visible
                gb_Cover_Uncover.Visibility = Visibility.Visible
                lbl_AutoScrnDev.Visibility = Visibility.Visible
                cbo_AutoScrnDev.Visibility = Visibility.Visible
                dstnc = "Near"
            ElseIf idex = 1 Then
                grd_NearFarData.Visibility = Visibility.Visible
                gb_Cover_Uncover.Visibility = Visibility.Visible
                lbl_AutoScrnDev.Visibility = Visibility.Visible
                cbo_AutoScrnDev.Visibility = Visibility.Visible
                dstnc = "Far"
            ElseIf idex = 2 Then
                grd_NearFarData.Visibility = Visibility.Hidden
                gb_Cover_Uncover.Visibility = Visibility.Collapsed
                lbl_AutoScrnDev.Visibility = Visibility.Collapsed
                cbo_AutoScrnDev.Visibility = Visibility.Collapsed
                dstnc = "Color"
            Else
                Exit Sub
            End If

            With Get_CurrentScreening()
                If .Screening_Type <> "Vision" Then
                    e.Handled = True
                    Exit Sub
                End If
                ' The comparison uses the stored measure. A stored "Far+" differs from "Far", so
                ' choosing Far again in that case goes on to the duplicate check.
                If .Screening_Measure = dstnc Then Exit Sub        ' If they didn't change, we don't have to do anything.
                ' Counts the student's screenings of this type and distance on the current
                ' screening's date. If there are any, the user must approve one more record for
                ' that day.
                scrnCnt = NumScreensOnDay(cur_stud.Screenz, .Screening_Type, dstnc, .Screening_Date)
                If scrnCnt > 0 Then
                    alertmsg = "There already is a Vision screening of this type on that date." & CRLF
                    alertmsg &= "If you want to create a " & numberth(scrnCnt + 1).ToLower & " screening for this date, press 'Yes'." & CRLF
                    alertmsg &= "If you do not want to create another record on this date, press 'No'." & CRLF
                    alertmsg &= "If you want to select an existing screening on this date and modify it, press 'Cancel'."
                    ' Cancel is the default button, and any answer other than Yes is handled like
                    ' No. Near switches the buttons to Far, Far switches them to Near, and Color
                    ' re-checks Color. Because midstream is still set, those re-checks do not
                    ' rerun this logic, and the measure is left unchanged.
                    If MessageBox.Show(alertmsg, "Screening already entered", MessageBoxButton.YesNoCancel, MessageBoxImage.Question,
                                       MessageBoxResult.Cancel) <> MessageBoxResult.Yes Then
                        If idex = 0 Then
                            Opt_Distance_1.IsChecked = True
                        ElseIf idex = 1 Then
                            Opt_Distance_0.IsChecked = True
                        Else
                            Opt_Distance_2.IsChecked = True
                        End If
                        Exit Sub
                    Else
                        ' Each earlier screening of this kind adds one "+". With scrnCnt = 2, "Far"
                        ' is stored as "Far++".
                        dstnc = dstnc.Replace("+", "")
                        For idx = 1 To scrnCnt
                            dstnc &= "+"
                        Next
                    End If
                End If
                ' The new measure is written to the current screening before the student check. It
                ' is added, shown in the history grid and flagged under Screenz only when a
                ' student is selected.
                .Screening_Measure = dstnc
            End With
            If StudentSelected() Then
                Add_Scrn_If_New()
                Update_ScreeningHistoryGrid()
                Me("Screenz") = True
            End If
        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Resume_Next, 235365, "Error selectiong the vision distance indicator.", ex,
                                          "No remedy is available.", "StudentInfo:opt_Distance_CheckedChanged")
            If rethrow Then Throw
        Finally
            midstream = False
        End Try
    End Sub

    ''' <summary>
    ''' Marking the event handled stops the focus event from routing further once the hint is shown.
    ''' </summary>
    Private Sub Opt_Distance_GotKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles Opt_Distance_0.GotKeyboardFocus,
                                                                                                             Opt_Distance_1.GotKeyboardFocus,
                                                                                                             Opt_Distance_2.GotKeyboardFocus
        DisplayInfo.Text = "Indicate whether the test is for near, far or color vision."
        e.Handled = True
    End Sub

    ''' <summary>
    ''' The Content text of the chosen button becomes the screening's Condition. It is only written
    ''' for Vision screenings and only when it differs, which also avoids flagging Screenz
    ''' needlessly. The history grid is not refreshed here.
    ''' </summary>
    Private Sub Opt_Lens_Checked(sender As Object, e As RoutedEventArgs) Handles Opt_Lens_0.Checked, Opt_Lens_1.Checked,
                                                                                 Opt_Lens_2.Checked
        Dim idx As Integer
        Dim lblctnt As String

        If StartUp_Shutdown Then Exit Sub
        If prog_ctrl Then Exit Sub
        If Not StudentSelected() Then Exit Sub
        Dim RadBttn As RadioButton = Nothing
        idx = Share_Rpts.ResolveControlIndex(sender, RadBttn)
        If idx = -1 Then Exit Sub
        lblctnt = RadBttn.Content.ToString
        With Get_CurrentScreening()
            If .Screening_Type <> "Vision" Then
                e.Handled = True
                Exit Sub
            End If
            If .Condition <> lblctnt Then
                .Condition = lblctnt
                Add_Scrn_If_New()
                Me("Screenz") = True
            End If
        End With
    End Sub

    Private Sub Opt_Lens_GotKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles Opt_Lens_0.GotKeyboardFocus,
                                                                                                        Opt_Lens_1.GotKeyboardFocus,
                                                                                                        Opt_Lens_2.GotKeyboardFocus
        ' No hint is written during startup or shutdown. The event is still marked handled only
        ' when the hint is shown.
        If StartUp_Shutdown Then Exit Sub
        DisplayInfo.Text = "Indicate if the test was conducted with corrective lenses."
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Index 0 records "Prior Treatment" and forces the result to "Fail". Index 1 records
    ''' "Scoliometer" and leaves whatever result is already stored.
    ''' </summary>
    Private Sub Opt_Spinal_Checked(sender As Object, e As RoutedEventArgs) Handles Opt_Spinal_0.Checked, Opt_Spinal_1.Checked
        Dim scrnMeasure As String = ""
        Dim idx As Integer

        If StartUp_Shutdown Then Exit Sub
        If prog_ctrl Then Exit Sub
        If Not StudentSelected() Then Exit Sub
        Dim RadBttn As RadioButton = Nothing
        idx = Share_Rpts.ResolveControlIndex(sender, RadBttn)
        If idx = -1 Then Exit Sub
        If idx = 0 Then
            scrnMeasure = "Prior Treatment"
        Else
            scrnMeasure = "Scoliometer"
        End If
        With Get_CurrentScreening()
            ' Spinal buttons only act on a Spinal screening. For any other type, the event is
            ' marked handled and nothing changes.
            If .Screening_Type <> "Spinal" Then
                e.Handled = True
                Exit Sub
            End If
            If .Screening_Measure <> scrnMeasure Then
                .Screening_Measure = scrnMeasure
                If scrnMeasure = "Prior Treatment" Then
                    .Result = "Fail"
                End If
                Add_Scrn_If_New()
                Update_ScreeningHistoryGrid()
                Me("Screenz") = True
            End If
        End With
    End Sub

    ''' <summary>
    ''' The hint depends on which spinal button took focus. An unresolved sender (-1) shows nothing.
    ''' </summary>
    Private Sub Opt_Spinal_GotKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles Opt_Spinal_0.GotKeyboardFocus,
                                                                                                          Opt_Spinal_1.GotKeyboardFocus
        Dim idx As Integer
        Dim rdbtn As RadioButton = Nothing
        idx = Share_Rpts.ResolveControlIndex(sender, rdbtn)
        If idx = -1 Then Exit Sub
        If idx = 0 Then
            DisplayInfo.Text = "Selecting this option indicates the student is already under treatment."
        Else
            DisplayInfo.Text = "Indicate the results of the spinal screening from the selections provided."
        End If
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Indexes 0 to 7 clear both visit-date boxes before the visits are redisplayed. Index 8 keeps
    ''' whatever dates are in the boxes. The test reads cur_stud.Student_Key, so it needs a current
    ''' student object.
    ''' </summary>
    Private Sub opt_Time_Checked(sender As Object, e As RoutedEventArgs) Handles opt_Time_0.Checked,
                                                                                 opt_Time_1.Checked, opt_Time_2.Checked,
                                                                                 opt_Time_3.Checked, opt_Time_4.Checked,
                                                                                 opt_Time_5.Checked, opt_Time_6.Checked,
                                                                                 opt_Time_7.Checked, opt_Time_8.Checked
        If StartUp_Shutdown OrElse cur_stud.Student_Key < 1 Then Exit Sub
        Dim radb As RadioButton = Nothing
        Dim idx As Integer = Share_Rpts.ResolveControlIndex(sender, radb)
        If idx = -1 Then Exit Sub
        If idx < 8 Then
            txt_VisitDates_0.Text = ""
            txt_VisitDates_1.Text = ""
        End If
        DisplayVisits()
    End Sub

    ''' <summary>
    ''' Only buttons 0 to 7 show this hint. Button 8 has no focus handler here.
    ''' </summary>
    Private Sub opt_Time_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles opt_Time_0.GotFocus, opt_Time_1.GotFocus,
                                                                                               opt_Time_2.GotFocus, opt_Time_3.GotFocus,
                                                                                               opt_Time_4.GotFocus, opt_Time_5.GotFocus,
                                                                                               opt_Time_6.GotFocus, opt_Time_7.GotFocus
        DisplayInfo.Text = "Select a common date range for which you want to display this student's visit log."
    End Sub

    ''' <summary>
    ''' Opens the EAP combo for editing and tries to select the current IHP name. The lookup first
    ''' runs with "-" as the fourth argument. If that returns -1, it retries with an empty string.
    ''' The label, display button and rich-text editor are then switched to free-form EAP entry.
    ''' </summary>
    Private Sub opt_EAPFreeForm_Checked(sender As Object, e As RoutedEventArgs) Handles opt_EAPFreeForm.Checked
        Dim nm As String
        cbo_IsReadOnly(cbo_EAP, False)
        nm = Get_CurrentIHP.IHP_Name
        cbo_EAP.SelectedIndex = Get_cbo_index(cbo_EAP, nm, False, "-", True)
        If cbo_EAP.SelectedIndex = -1 Then
            cbo_EAP.SelectedIndex = Get_cbo_index(cbo_EAP, nm, False, "", True)
        End If

        lbl_IHPName.Content = "EAP Name"
        cmd_IHPDisplay.Visibility = Visibility.Collapsed
        rtb_EAP.Visibility = Visibility.Visible
        rtb_EAP.IsReadonly = False
        ' When UseNicNoc is set, the IHP combo is locked and cleared, so only the EAP selection
        ' stays active.
        If NA_Globals.UseNicNoc Then
            cbo_IsReadOnly(cbo_IHP, True)
            cbo_IHP.SelectedIndex = -1
        End If
    End Sub

    ''' <summary>
    ''' No hint is written while the window is starting up or shutting down.
    ''' </summary>
    Private Sub Opt_EAPFreeForm_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles opt_EAPFreeForm.GotFocus
        If StartUp_Shutdown Then Exit Sub
        DisplayInfo.Text = "Indicate that you want to use an EAP from the list of free form templates."
    End Sub

End Class
