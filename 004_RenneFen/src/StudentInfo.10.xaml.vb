' Handles keyboard, focus, sizing and selection events for the student window's list views. Space
' toggles the checked state of list rows, and Tab out of the four custom lists is routed to the
' next visible list or the notes box. Checked custom-list values are written back to the student
' record, alerts and allergies are deleted with Shift+Del, and the procedure option list is kept
' in step with the current procedure. prog_ctrl is shared state: handlers leave it alone or set it
' themselves so that programmatic updates do not re-run them. lvTabWasLastKey is set in
' PreviewKeyDown and read, then cleared, in PreviewLostKeyboardFocus. Option Compare Text makes
' every String = and <> test here case-insensitive, but not Contains or EndsWith.
Option Compare Text

Imports System.Collections.Generic
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media

Imports RenneFen.ProjStuf
Imports NAV4_DBAcc
Imports DorvaLor

Partial Public Class StudentInfo
    Inherits System.Windows.Window

    ''' <summary>
    ''' One preview handler for every list. Space is consumed before the ListView sees it, and for
    ''' the checkable lists it flips the selected row's check. Tab only records a flag for the
    ''' focus-loss handler. Every other key goes to lv_Process_NavigationKeys.
    ''' </summary>
    Private Sub lv_PreviewKeyDown(sender As Object, e As System.Windows.Input.KeyEventArgs) _
    Handles lv_CustomList_0.PreviewKeyDown, _
            lv_CustomList_1.PreviewKeyDown, _
            lv_CustomList_2.PreviewKeyDown, _
            lv_CustomList_3.PreviewKeyDown, _
            lv_AA2sList.PreviewKeyDown, _
            lv_MedsList.PreviewKeyDown, _
            lv_ProcsList.PreviewKeyDown, _
            lv_SignsSymptoms.PreviewKeyDown, _
            lv_ObsrvListHL.PreviewKeyDown, _
            lv_ObsrvListDental.PreviewKeyDown, _
            lv_Visits.PreviewKeyDown, _
            lv_IHPsList.PreviewKeyDown

        If (e.Key = Key.Space) Then
            ' Handled is set before the list is identified, so Space is swallowed for every
            ' attached list, including those with no branch below (alerts, meds, procs, IHPs).
            e.Handled = True
            ' The sender's Name picks the branch, and the compare is case-insensitive under Option
            ' Compare Text. A disabled row exits without any change, but Space has already been
            ' consumed.
            Dim lvName As String = CType(sender, ListView).Name

            If lvName = "lv_CustomList_0" Then
                If lv_CustomList_0.SelectedIndex > -1 Then
                    With CType(lv_CustomList_0.SelectedItem, dispSimpleItem)
                        If .IsEnabled Then
                            .IsChecked = Not .IsChecked
                        Else
                            Exit Sub
                        End If
                    End With
                    ' The record update runs after the toggle so it reads the new check state.
                    ' Lv_Sort with "Put_Checks2Top" then reorders the rows, and Items.Refresh
                    ' redraws them so both the toggled box and the new order appear.
                    lv_CustomList_SelectionChanged(0)
                    Lv_Sort(lv_CustomList_0, "Put_Checks2Top")
                    lv_CustomList_0.Items.Refresh()
                End If

            ElseIf lvName = "lv_CustomList_1" Then
                If lv_CustomList_1.SelectedIndex > -1 Then
                    With CType(lv_CustomList_1.SelectedItem, dispSimpleItem)
                        If .IsEnabled Then
                            .IsChecked = Not .IsChecked
                        Else
                            Exit Sub
                        End If
                    End With
                    lv_CustomList_SelectionChanged(1)
                    Lv_Sort(lv_CustomList_1, "Put_Checks2Top")
                    lv_CustomList_1.Items.Refresh()
                End If

            ElseIf lvName = "lv_CustomList_2" Then
                If lv_CustomList_2.SelectedIndex > -1 Then
                    With CType(lv_CustomList_2.SelectedItem, dispSimpleItem)
                        If .IsEnabled Then
                            .IsChecked = Not .IsChecked
                        Else
                            Exit Sub
                        End If
                    End With
                    lv_CustomList_SelectionChanged(2)
                    Lv_Sort(lv_CustomList_2, "Put_Checks2Top")
                    lv_CustomList_2.Items.Refresh()
                End If

            ElseIf lvName = "lv_CustomList_3" Then
                If lv_CustomList_3.SelectedIndex > -1 Then
                    With CType(lv_CustomList_3.SelectedItem, dispSimpleItem)
                        If .IsEnabled Then
                            .IsChecked = Not .IsChecked
                        Else
                            Exit Sub
                        End If
                    End With
                    lv_CustomList_SelectionChanged(3)
                    Lv_Sort(lv_CustomList_3, "Put_Checks2Top")
                    lv_CustomList_3.Items.Refresh()
                End If

            ElseIf lvName = "lv_SignsSymptoms" Then
                If lv_SignsSymptoms.SelectedIndex > -1 Then
                    With CType(lv_SignsSymptoms.SelectedItem, dispSimpleItem)
                        If .IsEnabled Then
                            .IsChecked = Not .IsChecked
                        Else
                            Exit Sub
                        End If
                    End With
                    ' Signs/symptoms follow the custom-list pattern: store the value, move checked
                    ' rows to the top, redraw.
                    lv_SignsSymptoms_SelectionChanged()
                    Lv_Sort(lv_SignsSymptoms, "Put_Checks2Top")
                    lv_SignsSymptoms.Items.Refresh()
                End If

            ElseIf lvName = "lv_ObsrvListDental" Then
                If lv_ObsrvListDental.SelectedIndex > -1 Then
                    With CType(lv_ObsrvListDental.SelectedItem, dispSimpleItem)
                        If .IsEnabled Then
                            .IsChecked = Not .IsChecked
                        Else
                            Exit Sub
                        End If
                    End With
                    ' The observation lists are not re-sorted after a toggle, so their rows keep
                    ' their positions.
                    lv_ObsrvListDental_SelectionChanged()
                    lv_ObsrvListDental.Items.Refresh()
                End If

            ElseIf lvName = "lv_ObsrvListHL" Then
                If lv_ObsrvListHL.SelectedIndex > -1 Then
                    With CType(lv_ObsrvListHL.SelectedItem, dispSimpleItem)
                        If .IsEnabled Then
                            .IsChecked = Not .IsChecked
                        Else
                            Exit Sub
                        End If
                    End With
                    lv_ObsrvListHL_SelectionChanged()
                    lv_ObsrvListHL.Items.Refresh()
                End If
            ElseIf lvName = "lv_Visits" Then
                If lv_Visits.SelectedIndex > -1 Then
                    ' Visits act as a single choice. Checking one row first clears every entry in
                    ' disp_Visits, while unchecking clears only that row. Example: A checked,
                    ' Space on B leaves only B checked, and Space on B again leaves none checked.
                    With CType(lv_Visits.SelectedItem, dispVisit)
                        If .IsEnabled Then
                            ' The target state is captured before the clearing loop, because that
                            ' loop also resets the selected row itself.
                            Dim Checking As Boolean = Not .IsChecked
                            If Checking Then
                                For i As Integer = 0 To disp_Visits.Count - 1
                                    disp_Visits(i).IsChecked = False
                                Next
                            End If
                            .IsChecked = Checking
                        Else
                            Exit Sub
                        End If
                    End With
                    lv_Visits.Items.Refresh()
                End If
            End If

        Else
            ' The Tab flag tells lv_PreviewLostKeyboardFocus that the coming focus loss came from
            ' the keyboard, so it applies the custom tab order. Any other key clears the flag.
            If e.Key = Key.Tab Then
                lvTabWasLastKey = True
            Else
                lvTabWasLastKey = False
                lv_Process_NavigationKeys(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Decides whether a list may give up focus and, on Tab out of a custom list, where focus goes
    ''' next. Handling a PreviewLostKeyboardFocus event cancels the focus move, and this is how both
    ''' blocking and redirecting work here.
    ''' </summary>
    Private Sub lv_PreviewLostKeyboardFocus(ByVal sender As Object, ByVal e As System.Windows.Input.KeyboardFocusChangedEventArgs) _
    Handles lv_CustomList_0.PreviewLostKeyboardFocus, _
            lv_CustomList_1.PreviewLostKeyboardFocus, _
            lv_CustomList_2.PreviewLostKeyboardFocus, _
            lv_CustomList_3.PreviewLostKeyboardFocus, _
            lv_AA2sList.PreviewLostKeyboardFocus, _
            lv_MedsList.PreviewLostKeyboardFocus, _
            lv_ProcsList.PreviewLostKeyboardFocus, _
            lv_SignsSymptoms.PreviewLostKeyboardFocus, _
            lv_ObsrvListHL.PreviewLostKeyboardFocus, _
            lv_ObsrvListDental.PreviewLostKeyboardFocus, _
            lv_IHPsList.PreviewLostKeyboardFocus

        ' The static flag stops re-entry, since Focus() and MoveFocus below raise this same event
        ' again on the list being left.
        Static inProc As Boolean
        If inProc Then Exit Sub

        Try
            inProc = True

            ' When focus is neither tabbed away nor confirmed lost by lv_HasLostFocus, the Else
            ' branch marks the event handled, so the list keeps focus.
            If lvTabWasLastKey OrElse lv_HasLostFocus(sender, e) Then
                Dim previous As ListView = TryCast(sender, ListView)
                If previous IsNot Nothing Then

                    ' The list being left is scrolled back to its first row.
                    lv_Scroll2Index(previous, 0)

                    ' Heights reset with -1 only when focus leaves the custom-list group or goes
                    ' to a non-ListView. Moving between custom lists leaves sizing to
                    ' lv_CustomList_GotFocus.
                    If previous.Name.Contains("lv_CustomList_") Then
                        Dim current As ListView = TryCast(e.NewFocus, ListView)
                        If current Is Nothing Then
                            lvSetHeights(-1)

                        ElseIf Not current.Name.Contains("lv_CustomList_") Then
                            lvSetHeights(-1)
                        End If

                        ' Shift+Tab uses normal backward traversal. Tab goes to the next custom
                        ' list if it is visible, else to txt_Notes. Example: Tab from list 1 while
                        ' list 2 is hidden lands in txt_Notes.
                        If lvTabWasLastKey Then
                            ' This is an exact match, so Ctrl+Shift+Tab does not equal Shift and
                            ' takes the forward branch.
                            If e.KeyboardDevice.Modifiers = ModifierKeys.Shift Then
                                previous.MoveFocus(New System.Windows.Input.TraversalRequest(System.Windows.Input.FocusNavigationDirection.Previous))

                            Else
                                Select Case previous.Name

                                    Case "lv_CustomList_0"
                                        If lv_CustomList_1.Visibility = Visibility.Visible Then
                                            lv_CustomList_1.Focus()
                                        Else
                                            txt_Notes.Focus()
                                        End If

                                    Case "lv_CustomList_1"
                                        If lv_CustomList_2.Visibility = Visibility.Visible Then
                                            lv_CustomList_2.Focus()
                                        Else
                                            txt_Notes.Focus()
                                        End If

                                    Case "lv_CustomList_2"
                                        If lv_CustomList_3.Visibility = Visibility.Visible Then
                                            lv_CustomList_3.Focus()
                                        Else
                                            txt_Notes.Focus()
                                        End If

                                    Case "lv_CustomList_3"
                                        txt_Notes.Focus()

                                End Select
                            End If
                            ' Handling cancels the focus target WPF had chosen, so the explicit
                            ' Focus/MoveFocus call above decides where focus lands.
                            e.Handled = True

                        End If

                    End If
                End If
            Else
                e.Handled = True
            End If

            ' The flag is cleared after each pass so a later mouse-driven focus change is not
            ' treated as a Tab.
            lvTabWasLastKey = False

        Catch ex As Exception
            ' Errors are logged, not rethrown, and the Finally block clears inProc so the guard
            ' cannot stay set.
            Put2LogFile("StudentInfo.lv_PreviewLostKeyboardFocus: Error - " & ex.Message)

        Finally
            inProc = False

        End Try
    End Sub

    Private Sub lv_SizeChanged(sender As Object, e As System.Windows.SizeChangedEventArgs) _
    Handles lv_CustomList_0.SizeChanged, _
            lv_CustomList_1.SizeChanged, _
            lv_CustomList_2.SizeChanged, _
            lv_CustomList_3.SizeChanged, _
            lv_ObsrvListHL.SizeChanged, _
            lv_ObsrvListDental.SizeChanged, _
            lv_Visits.SizeChanged, _
            lv_IHPsList.SizeChanged

        ' These lists use lv_Resize's default behaviour.
        lv_Resize(sender, e)
    End Sub

    Private Sub lv_SizeChanged_Prop(sender As Object, e As System.Windows.SizeChangedEventArgs) _
    Handles lv_AA2sList.SizeChanged, _
            lv_MedsList.SizeChanged, _
            lv_ProcsList.SizeChanged

        ' The alerts, meds and procs lists pass False as lv_Resize's third argument.
        lv_Resize(sender, e, False)
    End Sub

    ''' <summary>
    ''' Runs tabSelect only when the selected tab really changes. SelectionChanged from lists inside
    ''' the tabs bubbles up to this TabControl, so comparing the TabItem name filters those events
    ''' out.
    ''' </summary>
    Private Sub tab_SI_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles tab_SI.SelectionChanged
        ' The initial value matches no tab, so the first user selection always triggers tabSelect.
        Static LastSelection As String = "InitializedTab"

        ' During startup/shutdown or programmatic updates LastSelection is not updated, so the
        ' next user selection is compared with the last user-driven tab.
        If StartUp_Shutdown OrElse prog_ctrl Then Exit Sub

        'contains both tabcontrol AND tabitems
        Dim tc As TabControl = CType(sender, TabControl)
        If tc.SelectedItem Is Nothing Then Exit Sub

        Dim ti As TabItem = CType(tc.SelectedItem, TabItem)
        If ti.Name <> LastSelection Then
            LastSelection = ti.Name
            tabSelect()
        End If

        ti = Nothing : tc = Nothing
        ' Marking it handled stops the event bubbling further up the window.
        e.Handled = True

    End Sub

    ''' <summary>
    ''' Shows the hint for the focused custom list and handles a click on a row's CheckBox, which
    ''' arrives here as bubbled GotFocus. ResolveControlIndex returns 0–3, or -1 for an unknown
    ''' sender, which is ignored. prog_ctrl is held True during the work and restored from its saved
    ''' value in Finally.
    ''' </summary>
    Private Sub lv_CustomList_GotFocus( _
      ByVal eventSender As Object, ByVal eventArgs As System.Windows.RoutedEventArgs) _
    Handles lv_CustomList_0.GotFocus, _
            lv_CustomList_1.GotFocus, _
            lv_CustomList_2.GotFocus, _
            lv_CustomList_3.GotFocus

        Dim listViewResp As ListView = Nothing

        Dim prevProgCtrl As Boolean = prog_ctrl
        Dim index As Integer = Share_Rpts.ResolveControlIndex(eventSender, listViewResp)
        If index <> -1 Then
            Try
                prog_ctrl = True
                Select Case index
                    Case 0
                        DisplayInfo.Text =
                            "Select the appropriate value(s) for '" & lv_CustomList_0_Hdr.Header.ToString() & "'."
                    Case 1
                        DisplayInfo.Text =
                            "Select the appropriate value(s) for '" & lv_CustomList_1_Hdr.Header.ToString() & "'."
                    Case 2
                        DisplayInfo.Text =
                            "Select the appropriate value(s) for '" & lv_CustomList_2_Hdr.Header.ToString() & "'."
                    Case 3
                        DisplayInfo.Text =
                            "Select the appropriate value(s) for '" & lv_CustomList_3_Hdr.Header.ToString() & "'."
                End Select

                ' OriginalSource is the element that actually took focus. A Button (the
                ' cut/copy/paste case) exits early, which still restores prog_ctrl in Finally but
                ' skips the height update.
                If eventArgs.Source IsNot Nothing Then
                    Dim srcType As String = eventArgs.OriginalSource.GetType().ToString()

                    If srcType.EndsWith(".Button") Then
                        'Ignore Cut/Copy/Paste
                        Exit Sub

                    ElseIf srcType.EndsWith(".CheckBox") Then
                        Dim resp As CheckBox = CType(eventArgs.OriginalSource, CheckBox)
                        With resp
                            ' A click on the box is turned into a toggle of its check state here.
                            .IsChecked = Not .IsChecked
                        End With

                        ' lv_CustomList_SelectionChanged returns at once while prog_ctrl is True,
                        ' so it is cleared just before the call for the value to be saved.
                        prog_ctrl = False
                        lv_CustomList_SelectionChanged(index)
                        Select Case index
                            Case 0
                                Lv_Sort(lv_CustomList_0, "Put_Checks2Top")
                            Case 1
                                Lv_Sort(lv_CustomList_1, "Put_Checks2Top")
                            Case 2
                                Lv_Sort(lv_CustomList_2, "Put_Checks2Top")
                            Case 3
                                Lv_Sort(lv_CustomList_3, "Put_Checks2Top")
                        End Select

                    End If
                End If
                'this procedure will check to see if expanding or collapsing
                Dim expState As Integer = lvGetExpandState(index)
                ' Heights are applied only for expand states 0 and 1; any other state leaves the
                ' layout as it is.
                If (expState = 0) OrElse (expState = 1) Then
                    lvSetHeights(index)  'only set the heights of one at a time
                End If

            Catch exGF As Exception

            Finally
                prog_ctrl = prevProgCtrl

            End Try
        End If
    End Sub

    ''' <summary>
    ''' Writes the checked values of custom list index into the student field chosen by lvFillList.
    ''' The character at position index is a digit naming the field. Example: lvFillList "2031" with
    ''' index 1 gives "0", which maps to Insurance_Type. lvFillList must be at least index+1
    ''' characters long.
    ''' </summary>
    Private Sub lv_CustomList_SelectionChanged(ByVal index As Integer)
        If prog_ctrl Then Exit Sub

        ' A character ParseInt cannot read yields the -1 default passed, and nothing is stored.
        Dim itemNo As Integer = ParseInt(lvFillList.Substring(index, 1), -1)
        If itemNo = -1 Then Exit Sub

        Dim curValue As String
        Select Case index
            Case 0 : curValue = Get_lv_ItemsChecked(lv_CustomList_0)
            Case 1 : curValue = Get_lv_ItemsChecked(lv_CustomList_1)
            Case 2 : curValue = Get_lv_ItemsChecked(lv_CustomList_2)
            Case 3 : curValue = Get_lv_ItemsChecked(lv_CustomList_3)
            Case Else : Exit Sub
        End Select

        'convert value to internal format (removing unneeded characters)
        curValue = curValue.Replace("][", "~").Replace("[", "").Replace("]", "")

        ' The value was normalized just above. Example: "[A][B][C]" becomes "[A~B~C]" after the
        ' first Replace, then "A~B~C" once brackets are stripped.
        Select Case itemNo
            Case 0
                ' Equal values exit without flagging a change. Under Option Compare Text a
                ' case-only difference counts as equal and is not saved.
                If cur_stud.Insurance_Type = curValue Then Exit Sub
                cur_stud.Insurance_Type = curValue
            Case 1
                If cur_stud.Custom = curValue Then Exit Sub
                cur_stud.Custom = curValue
            Case 2
                If cur_stud.Custom2 = curValue Then Exit Sub
                cur_stud.Custom2 = curValue
            Case 3
                If cur_stud.Custom4 = curValue Then Exit Sub
                cur_stud.Custom4 = curValue
            Case Else : Exit Sub
        End Select

        ' The Student section is flagged only after a field actually changed.
        Me.StudRecModified("Student") = True
    End Sub

    Private Sub lv_AA2sList_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles lv_AA2sList.GotFocus
        DisplayInfo.Text =
            "Select the Alert/Allergy that you want to review or edit. Press <Shift><Del> to delete the entry."
    End Sub

    ''' <summary>
    ''' Shift+Del deletes the selected alert/allergy. The steps run in order: permission check,
    ''' empty-list and no-selection exits, a lookup in cur_stud.Alertz2, a confirmation defaulting
    ''' to No, then removal from both the record and the display list, followed by reselection.
    ''' </summary>
    Private Sub lv_AA2sList_KeyUp(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles lv_AA2sList.KeyUp

        If e.KeyboardDevice.Modifiers = ModifierKeys.Shift AndAlso e.Key = Key.Delete Then
            If Not canChangeAA2s() Then
                SoundBeep()
                ShowMsg("You must press the 'Allow Changes' button before you will be allowed to delete an Alert or Allergy.", _
                        "Changes not yet Allowed")
                Exit Sub
            End If

            If uiTrace Then Logit.LogMulti("StudentInfo.lv_AA2sList_KeyUp: Starting delete process.")
            If lv_AA2sList.Items.Count = 0 Then
                If uiTrace Then Logit.LogMulti("StudentInfo.lv_AA2sList_KeyUp: Exiting since no Alerts/Allergies in listview.")
                Exit Sub
            End If

            Dim i, ndx As Integer
            If lv_AA2sList.SelectedIndex = -1 Then
                ShowMsg("Please select the row that you want to delete.", "Nothing to delete")
                If uiTrace Then Logit.LogMulti("StudentInfo.lv_AA2sList_KeyUp: Exiting since no Alert/Allergy selected.")
                Exit Sub
            End If

            Dim prevSelectedIndex As Integer = lv_AA2sList.SelectedIndex
            Dim dispEntry As dispProc = CType(lv_AA2sList.SelectedItem, dispProc)

            ' -1 means the display row has no entry in the record. That row is removed from the
            ' display only, with no confirmation and no modified flag.
            i = dispEntry.FindSourceIndex(cur_stud.Alertz2)
            If i = -1 Then
                If uiTrace Then Logit.LogMulti("StudentInfo.lv_AA2sList_KeyUp: Alert item not found; deleting Alerts list row item.")
                If lv_AA2sList.Items.Count <> 0 Then
                    i = lv_AA2sList.SelectedIndex
                    disp_AlertsAllergies.RemoveAt(i)
                    If uiTrace Then Logit.LogMulti("StudentInfo.lv_AA2sList_KeyUp: Alerts/Allergies List row item (" & i.ToString & ") removed")
                End If
                Exit Sub
            End If

            If MessageBox.Show("Are you sure you want to remove the currently selected item?", "Verify Delete", _
                               MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.No Then
                Exit Sub
            End If

            ' The scan runs backward and stops at the first Alert_No equal to the row's Proc_No,
            ' so exactly one record entry is removed even if numbers repeat.
            For ndx = cur_stud.Alertz2.Count - 1 To 0 Step -1
                If cur_stud.Alertz2(ndx).Alert_No = dispEntry.Proc_No Then
                    cur_stud.Alertz2.RemoveAt(ndx)
                    If uiTrace Then Logit.LogMulti("StudentInfo.lv_AA2sList_KeyUp: Removed " & dispEntry.Proc_No & ".")
                    Exit For
                End If
            Next

            ' The display entry is removed by reference, not by index, after the record entry.
            disp_AlertsAllergies.Remove(dispEntry)
            Me.StudRecModified("Alertz") = True

            lv_AA2sList.Items.Refresh()
            ' With no rows left, the detail panel and buttons are reset. Otherwise the old index
            ' is clamped to the shorter list. Example: 3 rows, row 2 deleted, leaves 2 rows and
            ' index 1 selected.
            If disp_AlertsAllergies.Count = 0 Then
                Clear_Tab_Alerts2()
                Set_AA2_Buttons()

            Else
                ' need to make sure that prevSelectedIndex has not decreased in value
                If prevSelectedIndex >= lv_AA2sList.Items.Count Then
                    prevSelectedIndex = lv_AA2sList.Items.Count - 1
                ElseIf prevSelectedIndex < 0 Then
                    prevSelectedIndex = 0
                End If

                ' cause the selected item to change, even though the index may be the same
                If lv_AA2sList.SelectedIndex = prevSelectedIndex Then lv_AA2sList.SelectedIndex = -1

                ' Setting -1 first when the index is unchanged forces SelectionChanged, so the
                ' details reload for the row that now sits at that position.
                lv_AA2sList.SelectedIndex = prevSelectedIndex
                Set_Access_AA2s(True)
            End If

            ' Counts are refreshed whether or not rows remain.
            Set_AlertCounts()
            If uiTrace Then Logit.LogMulti("StudentInfo.lv_AA2sList_KeyUp: Exiting procedure.")
        End If
    End Sub

    ''' <summary>
    ''' Loads the selected alert/allergy's details. Each row's FldColor matches the Foreground of
    ''' one category option button. If the currently checked option has a different color, the
    ''' matching category is switched on first. The static flag blocks re-entry, because this
    ''' handler sets SelectedIndex itself.
    ''' </summary>
    Private Sub lv_AA2sList_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles lv_AA2sList.SelectionChanged
        Static ReentrantCheck As Boolean = False

        Dim i As Integer, Proc_No As Short
        Dim selectClr As SolidColorBrush
        Dim doItAnyway As Boolean = False

        If ReentrantCheck OrElse StartUp_Shutdown OrElse prog_ctrl Then Exit Sub
        e.Handled = True

        Try
            ReentrantCheck = True
            i = lv_AA2sList.SelectedIndex
            If i = -1 Then Exit Sub

            With disp_AlertsAllergies(i)
                Proc_No = .Proc_No
                selectClr = .FldColor
            End With

            ' Each condition reduces to IsChecked = True with a different color. A Nothing state
            ' passes the first test but fails the last, so indeterminate options never trigger a
            ' switch.
            If (opt_AA2_Alert.IsChecked OrElse opt_AA2_Alert.IsChecked Is Nothing) AndAlso Not opt_AA2_Alert.Foreground.Equals(selectClr) AndAlso Not (opt_AA2_Alert.IsChecked Is Nothing) Then
                doItAnyway = True
            ElseIf (opt_AA2_Allergy.IsChecked OrElse opt_AA2_Allergy.IsChecked Is Nothing) AndAlso Not opt_AA2_Allergy.Foreground.Equals(selectClr) AndAlso Not (opt_AA2_Allergy.IsChecked Is Nothing) Then
                doItAnyway = True
            ElseIf (opt_AA2_HH.IsChecked OrElse opt_AA2_HH.IsChecked Is Nothing) AndAlso Not opt_AA2_HH.Foreground.Equals(selectClr) AndAlso Not (opt_AA2_HH.IsChecked Is Nothing) Then
                doItAnyway = True
            ElseIf (opt_AA2_Comments.IsChecked OrElse opt_AA2_Comments.IsChecked Is Nothing) AndAlso Not opt_AA2_Comments.Foreground.Equals(selectClr) AndAlso Not (opt_AA2_Comments.IsChecked Is Nothing) Then
                doItAnyway = True
            End If

            ' The category is picked by matching the row's color: Alerts and Allergies go through
            ' AA2_Checked, while HH and Comments just check their option.
            If doItAnyway Then
                If opt_AA2_Alert.Foreground.Equals(selectClr) Then
                    AA2_Checked("Alerts")
                ElseIf opt_AA2_Allergy.Foreground.Equals(selectClr) Then
                    AA2_Checked("Allergies")
                ElseIf opt_AA2_HH.Foreground.Equals(selectClr) Then
                    opt_AA2_HH.IsChecked = True
                ElseIf opt_AA2_Comments.Foreground.Equals(selectClr) Then
                    opt_AA2_Comments.IsChecked = True
                End If

                ' Switching category can rebuild disp_AlertsAllergies, so the row is found again
                ' by Proc_No rather than by the old index.
                i = disp_AlertsAllergies.FindIndex(Proc_No)
            End If

            ' Only the chosen row keeps IsSelected before its details are filled by Proc_No.
            disp_AlertsAllergies.deSelectAll(lv_AA2sList)
            disp_AlertsAllergies(i).IsSelected = True
            Fill_AA2sDtl(Proc_No)
            If Not prog_ctrl Then cmd_AA2Chg.Visibility = System.Windows.Visibility.Visible

            ' The selection is re-synced only when the index moved, and the list scrolls so the
            ' row is visible.
            If i <> lv_AA2sList.SelectedIndex Then lv_AA2sList.SelectedIndex = i
            lv_AA2sList.ScrollIntoView(disp_AlertsAllergies(i))
            GenTools.hasMinTimeElapsed(10000000L)

        Catch ex As Exception

        Finally
            ' Exceptions in the handler are swallowed, and Finally always clears the guard.
            ReentrantCheck = False
        End Try
    End Sub

    Private Sub lv_MedsList_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles lv_MedsList.GotFocus
        DisplayInfo.Text =
            "Select the medication that you want to review or edit. Press <Shift><Del> to delete the entry."
    End Sub

    Private Sub lv_MedsList_KeyUp(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles lv_MedsList.KeyUp
        If e.KeyboardDevice.Modifiers = ModifierKeys.Shift AndAlso e.Key = Key.Delete Then
            ' Shift+Del on the meds list hands the whole delete to Del_Med_Rec.
            Del_Med_Rec()
        End If
    End Sub

    Private Sub lv_MedsList_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        ' Marking it handled keeps this SelectionChanged from bubbling to tab_SI's handler.
        e.Handled = True
        MedsList_Select()
    End Sub

    Private Sub lst_ProcLst_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles lst_ProcLst.GotFocus
        ' Shows a hint chosen by the current procedure number. The numbers listed without a hint
        ' leave the existing text unchanged, and any other number gets the generic message.
        Select Case Get_ProcNum()
            Case 1
                DisplayInfo.Text = "Select the type of suctioning that will be performed for this procedure."

            Case 3
                DisplayInfo.Text = "Select the type of tube that will be used for this procedure."

            Case 4
                DisplayInfo.Text = "Select the type of Ostomy care that will be provided for this procedure."

            Case 6
                DisplayInfo.Text = "Select the person to call if additional help is required for this procedure."

            Case 7
                DisplayInfo.Text = "Select the type of catheter that will be used for this procedure."

            Case 10
                DisplayInfo.Text = "Select the interventions appropriate for BG monitoring (<Ctl><click> for multiple selections)."

            Case 11
                DisplayInfo.Text = "Select the cuff size that will be used for this procedure."

            Case 22
                DisplayInfo.Text = "Select the interventions that will be used for this procedure (<Ctl><click> for multiple selections)."

            Case 23
                DisplayInfo.Text = "Select the type of tube that will be used for this procedure."
            Case 2, 5, 8, 9, 12, 13, 14, 15, 16, 17, 18, 19, 20, 21, 24
                ''these procedures are only variable in what they do.  
                'Use of the nurse note handles what these procedures might be.
            Case Else
                DisplayInfo.Text = "No advice available on this one."
        End Select
    End Sub

    Private Sub lst_ProcLst_PreviewMouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles lst_ProcLst.PreviewMouseDown
        ' While the procedure text is editable, clicks pass through normally.
        If Not txt_ProcTxt_0.IsReadOnly Then Exit Sub

        Try
            Dim clickOrigin As String = e.OriginalSource.GetType.ToString()
            ' In read-only mode, a click on a TextBlock whose templated parent's parent is not a
            ' Border is swallowed, so it cannot change the selection. If TemplatedParent is
            ' Nothing, the .Parent access throws, and the Catch also swallows the click.
            If clickOrigin.EndsWith("TextBlock") Then
                If Not ((CType(CType(e.OriginalSource, System.Windows.FrameworkElement).TemplatedParent, System.Windows.FrameworkElement)).Parent.ToString.EndsWith("Border")) Then
                    e.Handled = True

                End If
            End If
        Catch ex As Exception
            e.Handled = True

        End Try
    End Sub

    ''' <summary>
    ''' Procedure 10 (BG monitoring) stores its multi-selection in TextFld7; every other procedure
    ''' uses TextFld1. An unchanged value, or no selected student, exits.
    ''' </summary>
    Private Sub lst_ProcLst_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles lst_ProcLst.SelectionChanged
        e.Handled = True
        If StartUp_Shutdown OrElse prog_ctrl OrElse Not StudentSelected() Then Exit Sub
        Dim curValue As String = Get_lst_Selections(lst_ProcLst)
        Dim curProc As Procedure = Get_CurrentProcedure()
        Dim procNum As Integer = Get_ProcNum()

        If procNum = 10 Then      ''BG monitoring control is a multi-selection
            If curProc.TextFld7 = curValue Then Exit Sub
        Else
            If curProc.TextFld1 = curValue Then Exit Sub
        End If

        ' When the notes are read-only, the list is reset to the stored value instead of saving
        ' the user's change.
        If txt_ProcNotes.IsReadOnly Then           ''This condition should never exist
            If procNum = 10 Then      ''BG monitoring control is a multi-selection
                Set_lst_Selections(lst_ProcLst, curProc.TextFld7)
            Else
                Set_lst_Selections(lst_ProcLst, curProc.TextFld1)
            End If
            Exit Sub
        End If

        ' The display is updated with the nurse's initials, then the new value is stored and
        ' reapplied to the list, and the Procs section is flagged as modified.
        Upd_ProcsDisplay(curProc, NA_Globals.NursesInitials)
        If procNum = 10 Then      ''BG monitoring control is a multi-selection
            curProc.TextFld7 = curValue
        Else
            curProc.TextFld1 = curValue
        End If
        Set_lst_Selections(lst_ProcLst, curValue)

        Me.StudRecModified("Procs") = True
    End Sub

    Private Sub lv_ProcsList_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.Windows.RoutedEventArgs) Handles lv_ProcsList.GotFocus
        DisplayInfo.Text =
            "Select the Procedure that you want to review or edit. Press <Shift><Del> to delete the entry."
    End Sub
End Class
