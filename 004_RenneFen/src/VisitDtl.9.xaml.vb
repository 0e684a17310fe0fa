' Handles mouse, keyboard, focus, size and selection events for the list views and tab controls of
' the visit detail window. The list handlers branch on the sender's Name and toggle checks only on
' enabled items. Some lists re-sort so checked items move to the top, and changes go to update
' routines that write into the current visit only when it is editable or vstr_typ is 3. Several
' pieces of state are shared: prog_ctrl and progctrl mute reactions to changes made in code,
' Static inprog flags block re-entry, and lvTabWasLastKey carries a Tab press from PreviewKeyDown
' into PreviewLostKeyboardFocus. On focus changes, grid row heights are switched between values to
' expand or shrink areas, and Option Compare Text makes every string comparison here, including
' the Select Case on control names, case-insensitive.
Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports NAV4_DBAcc
Imports NAV4_DBAcc.CntrlHelpers
Imports NAV4_DBAcc.myTools
Imports NAV4_DBAcc.Visit_Log
Imports DorvaLor.Share_Rpts

Partial Public Class VisitDtl
    Inherits Window

#Region "DeclarationsProcedures"
#Region "Declarations"

#End Region

#Region "Procedures"

#Region "ListViews"
    ''' <summary>
    ''' Finds the data item under the pointer with GetElementFromPoint, so a click on empty space or
    ''' a header changes nothing. Each list has its own rule. Medication and procedure rows become
    ''' the SelectedItem even when disabled, but IsSelected is set only if they are enabled.
    ''' Complaint and intervention rows are selected only when enabled. Privacy rows flip their
    ''' check. Visit results recompute the stored result.
    ''' </summary>
    Private Sub lv_MouseUp(sender As Object, e As MouseButtonEventArgs) Handles lv_VisitRes.MouseUp, lv_Complaints_0.MouseUp, lv_Complaints_1.MouseUp, lv_Interventions.MouseUp, lv_PrivDoc_1.MouseUp, lv_PrivDoc_0.MouseUp, lv_Medication.MouseUp, lv_Procedure.MouseUp
        Dim pt As Point
        Dim lvsender = CType(sender, ListView)
        Dim element As Object

        ' Marked handled at once, so the ListView's own mouse-up processing is skipped and the
        ' selection is set explicitly in the branches below.
        e.Handled = True
        pt = e.GetPosition(lvsender)
        element = GetElementFromPoint(lvsender, pt)

        If element Is Nothing Then Exit Sub
        Select Case CType(sender, ListView).Name
            Case "lv_Medication"
                ' The cast assumes the list holds dispMedDose items; any other item type would
                ' raise an InvalidCastException here.
                With CType(element, dispMedDose)
                    If .IsEnabled Then .IsSelected = True
                End With
                lv_Medication.SelectedItem = element
                Return

            Case "lv_Procedure"
                With CType(element, dispProcDtl)
                    If .IsEnabled Then .IsSelected = True
                End With
                lv_Procedure.SelectedItem = element
                Return

            Case "lv_Complaints_0"
                With CType(element, dispClrItem)
                    If .IsEnabled Then
                        .IsSelected = True
                        lv_Complaints_0.SelectedItem = element
                    End If
                End With
                Return
            Case "lv_Complaints_1"
                With CType(element, dispClrItem)
                    If .IsEnabled Then
                        .IsSelected = True
                        lv_Complaints_1.SelectedItem = element
                    End If
                End With
                Return
            Case "lv_Interventions"
                With CType(element, dispClrItem)
                    If .IsEnabled Then
                        .IsSelected = True
                        lv_Interventions.SelectedItem = element
                    End If
                End With
                Return

            Case "lv_PrivDoc_0"
                With CType(element, dispSimpleItem)
                    If .IsEnabled Then
                        ' The check flips on a plain click rather than on a checkbox. PrivChanged
                        ' records the edit, and the re-sort right after can move the clicked row
                        ' to the top.
                        .IsChecked = Not .IsChecked
                        PrivChanged = True
                        lv_Sort(Me.lv_PrivDoc_0, "Put_Checks2Top")
                    End If
                End With
                Return

            Case "lv_PrivDoc_1"
                With CType(element, dispSimpleItem)
                    If .IsEnabled Then
                        .IsChecked = Not .IsChecked
                        PrivChanged = True
                        lv_Sort(Me.lv_PrivDoc_1, "Put_Checks2Top")
                    End If
                End With
                Return

            Case "lv_VisitRes"
                With CType(element, dispClrItem)
                    If .IsEnabled Then
                        ' No IsChecked flip happens here. lv_VisitRes_SelectionChanged rebuilds
                        ' the stored result from whatever items are checked at this moment, and
                        ' the sort then moves them up.
                        Me.lv_VisitRes_SelectionChanged()
                        lv_Sort(Me.lv_VisitRes, "Put_Checks2Top")
                    End If
                End With
                Return
        End Select
    End Sub

    ''' <summary>
    ''' Space toggles the selected enabled item in a list and hands the new state to that list's
    ''' update routine. Tab is recorded for the focus-loss handler, and every other key goes to
    ''' lv_Process_NavigationKeys. lv_PrivRecs, lv_IHPsList and lv_Type have no Space branch, so
    ''' Space is swallowed there with no effect.
    ''' </summary>
    Private Sub lv_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles lv_VisitRes.PreviewKeyDown, lv_Complaints_0.PreviewKeyDown, lv_Complaints_1.PreviewKeyDown, lv_Interventions.PreviewKeyDown, lv_PrivDoc_1.PreviewKeyDown, lv_PrivDoc_0.PreviewKeyDown, lv_PrivRecs.PreviewKeyDown, lv_IHPsList.PreviewKeyDown, lv_Medication.PreviewKeyDown, lv_Procedure.PreviewKeyDown, lv_Type.PreviewKeyDown
        Dim thislist = CType(sender, ListView).Name
        Select Case e.Key
            Case Key.Space
                ' Set before the inner Select, so Space is consumed even when nothing is selected
                ' or the item is disabled.
                e.Handled = True
                Select Case thislist
                    Case "lv_Complaints_0"
                        If lv_Complaints_0.SelectedIndex > -1 Then
                            With CType(lv_Complaints_0.SelectedItem, dispClrItem)
                                ' Leaving early on a disabled item skips the lvTabWasLastKey reset
                                ' at the end of the Space case.
                                If Not .IsEnabled Then Exit Sub
                                .IsChecked = Not .IsChecked
                            End With
                            ' The check is flipped before this call so ComplaintsUpdate sees the
                            ' new state. The argument 0 or 1 matches the list name suffix.
                            lv_Complaint_SelectionChanged(0)
                            lv_Sort(Me.lv_Complaints_0, "Put_Checks2Top")
                        End If
                    Case "lv_Complaints_1"
                        If lv_Complaints_1.SelectedIndex > -1 Then
                            With CType(lv_Complaints_1.SelectedItem, dispClrItem)
                                If Not .IsEnabled Then Exit Sub
                                .IsChecked = Not .IsChecked
                            End With
                            lv_Complaint_SelectionChanged(1)
                            lv_Sort(Me.lv_Complaints_1, "Put_Checks2Top")
                        End If
                    Case "lv_Interventions"
                        If lv_Interventions.SelectedIndex > -1 Then
                            With CType(lv_Interventions.SelectedItem, dispClrItem)
                                If Not .IsEnabled Then Exit Sub
                                .IsChecked = Not .IsChecked
                            End With
                            lv_Interventions_SelectionChanged()
                            lv_Sort(Me.lv_Interventions, "Put_Checks2Top")
                        End If

                    Case "lv_PrivDoc_0"
                        If lv_PrivDoc_0.SelectedIndex > -1 Then
                            With CType(lv_PrivDoc_0.SelectedItem, dispSimpleItem)
                                If Not .IsEnabled Then Exit Sub
                                .IsChecked = Not .IsChecked
                            End With
                            ' Privacy lists have no update routine; the PrivChanged flag alone
                            ' records that a check changed.
                            PrivChanged = True
                            lv_Sort(Me.lv_PrivDoc_0, "Put_Checks2Top")
                        End If

                    Case "lv_PrivDoc_1"
                        If lv_PrivDoc_1.SelectedIndex > -1 Then
                            With CType(lv_PrivDoc_1.SelectedItem, dispSimpleItem)
                                If Not .IsEnabled Then Exit Sub
                                .IsChecked = Not .IsChecked
                            End With
                            PrivChanged = True
                            lv_Sort(Me.lv_PrivDoc_1, "Put_Checks2Top")
                        End If

                    Case "lv_Medication"
                        If lv_Medication.SelectedIndex > -1 Then
                            With CType(lv_Medication.SelectedItem, dispMedDose)
                                If Not .IsEnabled Then Exit Sub
                                .IsChecked = Not .IsChecked
                                ' Medication and procedure lists are not re-sorted after a toggle;
                                ' the toggled item goes to its CheckChgd routine instead.
                                lv_Medication_CheckChgd(CType(lv_Medication.SelectedItem, dispMedDose))
                            End With
                        End If

                    Case "lv_Procedure"
                        If lv_Procedure.SelectedIndex > -1 Then
                            With CType(lv_Procedure.SelectedItem, dispProcDtl)
                                If Not .IsEnabled Then Exit Sub
                                .IsChecked = Not .IsChecked
                                lv_Procedure_CheckChgd(CType(lv_Procedure.SelectedItem, dispProcDtl))
                            End With
                        End If

                    Case "lv_VisitRes"
                        If lv_VisitRes.SelectedIndex > -1 Then
                            With CType(lv_VisitRes.SelectedItem, dispClrItem)
                                If Not .IsEnabled Then Exit Sub
                                .IsChecked = Not .IsChecked
                                lv_VisitRes_SelectionChanged()
                                lv_Sort(Me.lv_VisitRes, "Put_Checks2Top")
                            End With
                        End If
                End Select
                ' Cleared so a later focus loss is not mistaken for one caused by Tab.
                lvTabWasLastKey = False

            ' lvTabWasLastKey is set before any branching, so lv_PreviewLostKeyboardFocus takes
            ' its Tab path for every list.
            Case Key.Tab  'Override for tabstop issues
                lvTabWasLastKey = True
                Select Case thislist
                    Case "lv_Complaints_0", "lv_Interventions"
                        ' For these two lists the direction is inverted: plain Tab (no modifiers)
                        ' moves to the previous control and Shift+Tab to the next. Other modifier
                        ' combinations are left unhandled.
                        If e.KeyboardDevice.Modifiers = 0 Then
                            CType(sender, ListView).MoveFocus(New TraversalRequest(FocusNavigationDirection.Previous))
                            e.Handled = True
                        ElseIf e.KeyboardDevice.Modifiers = ModifierKeys.Shift Then
                            CType(sender, ListView).MoveFocus(New TraversalRequest(FocusNavigationDirection.Next))
                            e.Handled = True
                        End If
                End Select

                Exit Sub

            Case Else
                lvTabWasLastKey = False
                lv_Process_NavigationKeys(sender, e)
        End Select
    End Sub

    Private Sub lv_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles lv_VisitRes.PreviewLostKeyboardFocus, lv_Complaints_0.PreviewLostKeyboardFocus, lv_Complaints_1.PreviewLostKeyboardFocus, lv_Interventions.PreviewLostKeyboardFocus, lv_PrivDoc_1.PreviewLostKeyboardFocus, lv_PrivDoc_0.PreviewLostKeyboardFocus, lv_PrivRecs.PreviewLostKeyboardFocus, lv_IHPsList.PreviewLostKeyboardFocus, lv_Medication.PreviewLostKeyboardFocus, lv_Procedure.PreviewLostKeyboardFocus
        ' The Static flag blocks re-entry, because the MoveFocus and Focus calls below raise this
        ' same event again while this call is still running.
        Static inprog As Boolean
        Dim lv As ListView

        If inprog Then Exit Sub
        Try
            inprog = True
            ' lv_HasLostFocus decides whether focus is really leaving. Only then, or after a Tab,
            ' does the list reset and give up focus.
            Dim lostfocus = lv_HasLostFocus(sender, e)
            If lvTabWasLastKey OrElse lostfocus Then
                lv = TryCast(sender, ListView)
                If lv IsNot Nothing Then
                    ' On exit the list scrolls back to its first row and undoes the focus layout.
                    ' Complaint buttons go to state 0, interventions row 2 grows back to 5*, and
                    ' the visit-results rows swap back, the reverse of lv_VisitRes_GotFocus.
                    lv_Scroll2Index(lv, 0)
                    Select Case lv.Name
                        Case "lv_Complaints_1"
                            set_Complaints_Btn(1, 0)
                        Case "lv_Complaints_0"
                            set_Complaints_Btn(0, 0)
                        Case "lv_Interventions"
                            If vstr_typ = 0 Then grd_Interventions.RowDefinitions(2).Height = New GridLength(5, GridUnitType.Star)
                        Case "lv_VisitRes"
                            grd_General.RowDefinitions(5).Height = New GridLength(0, GridUnitType.Star)
                            grd_General.RowDefinitions(7).Height = New GridLength(1, GridUnitType.Star)
                    End Select
                    ' On a Tab-driven exit, Shift moves focus back, while plain Tab jumps to a
                    ' fixed companion control for five of the lists. Lists with no entry get no
                    ' explicit move, and the change is still marked handled.
                    If lvTabWasLastKey Then
                        If e.KeyboardDevice.Modifiers = ModifierKeys.Shift Then
                            lv.MoveFocus(New TraversalRequest(FocusNavigationDirection.Previous))
                        Else
                            Select Case lv.Name
                                Case "lv_Complaints_0"
                                    Me.txt_Explained_0.Focus()
                                Case "lv_Complaints_1"
                                    Me.txt_Explained_1.Focus()
                                Case "lv_Interventions"
                                    Me.txt_Interventions.Focus()
                                Case "lv_Medication"
                                    Me.txt_AdminTime.Focus()
                                Case "lv_Procedure"
                                    Me.cbo_ProcAssisted.Focus()
                            End Select
                        End If
                        ' Marking PreviewLostKeyboardFocus handled cancels the pending focus
                        ' change in WPF, so the explicit target chosen above is kept.
                        e.Handled = True
                    End If
                End If
            Else
                ' Focus is not really leaving and there was no Tab, so the change is cancelled and
                ' focus stays on the list.
                e.Handled = True
            End If
            lvTabWasLastKey = False
        Catch ex As Exception
            ' Errors are only logged here and never rethrown. The Finally block still releases the
            ' re-entry flag.
            Put2LogFile("StudentInfo.lv_PreviewLostKeyboardFocus: Error - " & ex.Message)
        Finally
            inprog = False
        End Try
    End Sub

    Private Sub lv_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles lv_VisitRes.SizeChanged, lv_Complaints_0.SizeChanged, lv_Complaints_1.SizeChanged, lv_Interventions.SizeChanged, lv_Medication.SizeChanged, lv_Procedure.SizeChanged, lv_PrivDoc_0.SizeChanged, lv_PrivDoc_1.SizeChanged, lv_IHPsList.SizeChanged
        lv_Resize(sender, e)
    End Sub

    ''' <summary>
    ''' lv_Type and lv_PrivRecs are resized with the third argument False; the other lists use
    ''' lv_Resize's default.
    ''' </summary>
    Private Sub lv_SizeChanged_Prop(sender As Object, e As SizeChangedEventArgs) Handles lv_Type.SizeChanged, lv_PrivRecs.SizeChanged
        lv_Resize(sender, e, False)
    End Sub

    Private Sub ListViewSort_Click(sender As Object, e As RoutedEventArgs)

        ' Passes the sender and arguments unchanged to the shared ListViewSort routine.
        ListViewSort(sender, e)
    End Sub
#End Region

#Region "tab_VisDtl"
    Private Sub tab_VisDtl_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles tab_VisDtl.SelectionChanged
        ' SelectionChanged is a bubbling routed event, so inner selectors can raise it here too.
        ' Handling it stops it going further, and Set_Tab is skipped while cbo_Contacted is still
        ' empty.
        e.Handled = True
        If cbo_Contacted.Items.Count > 0 Then Set_Tab()
    End Sub
#End Region

#Region "Complaints Routines"
    Private Sub lv_Complaints_GotFocus(sender As Object, e As RoutedEventArgs) Handles lv_Complaints_0.GotFocus, lv_Complaints_1.GotFocus
        Dim lvComplaint As ListView = Nothing
        ' ResolveControlIndex returns 0 or 1 for the two complaint lists and passes the list back
        ' by reference; -1 means the sender is neither, and nothing is done.
        Dim cursel = ResolveControlIndex(sender, lvComplaint)
        If cursel = -1 Then Exit Sub
        Dim tmp_prgcntrl As Boolean = prog_ctrl
        Try
            ' prog_ctrl is raised while the buttons are reset, so selection changes caused by
            ' set_Complaints_Btn are ignored by lv_Complaints_SelectionChanged. The Finally block
            ' restores the earlier value rather than False.
            prog_ctrl = True
            If cursel = 0 Then
                DisplayInfo.Text = "Select one or more assessment observations."
                ' When focus arrives from a control whose type name ends in ".Button", only the
                ' help text changes. For list 0, the first focus after a tab entry consumes
                ' flag_tabEntered instead of resetting the buttons.
                If e.Source IsNot Nothing AndAlso e.OriginalSource.GetType().ToString().EndsWith(".Button") Then Return
                If flag_tabEntered Then
                    flag_tabEntered = False
                Else
                    set_Complaints_Btn(0, 1)
                End If
            Else
                ' vstr_typ 2 turns the second list into a list of task types, so the help text
                ' changes to match.
                If vstr_typ = 2 Then
                    DisplayInfo.Text = "Select from these Task Types. These may be changed in Administrivia > Lists."
                Else
                    DisplayInfo.Text = "Select from these student complaints. These may be changed in Administrivia > Lists."
                End If
                If e.Source IsNot Nothing AndAlso e.OriginalSource.GetType().ToString().EndsWith(".Button") Then Return
                set_Complaints_Btn(1, 1)
            End If
        Catch ex As Exception
        Finally
            prog_ctrl = tmp_prgcntrl
        End Try
    End Sub

    Private Sub lv_Complaints_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles lv_Complaints_0.SelectionChanged, lv_Complaints_1.SelectionChanged, lv_Interventions.SelectionChanged
        Dim lvName As String
        ' Handled stops this bubbling event from reaching the tab controls' SelectionChanged
        ' handlers. Moving the selection here, unlike a check toggle, only adjusts buttons or
        ' layout.
        e.Handled = True
        If prog_ctrl Then Exit Sub
        lvName = CType(sender, ListView).Name
        Select Case lvName
            Case "lv_Complaints_0"
                set_Complaints_Btn(0, 1)
            Case "lv_Complaints_1"
                set_Complaints_Btn(1, 1)
            Case "lv_Interventions"
                If vstr_typ = 0 Then grd_Interventions.RowDefinitions(2).Height = New GridLength(0, GridUnitType.Star)
        End Select
    End Sub

    'This presumes that the lv has Check Block display and that ItemChecked denotes a check mark chg.  
    Private Sub lv_Complaint_SelectionChanged(index As Integer)
        ' Three guards must all pass: progctrl, prog_ctrl, and the Static inprog flag against
        ' re-entry. Check changes reach the visit through ComplaintsUpdate only for an editable
        ' visit or vstr_typ 3; otherwise the toggle stays on screen only.
        Static inprog As Boolean

        If progctrl Then Exit Sub
        If prog_ctrl Then Exit Sub
        If inprog Then Exit Sub
        Try
            inprog = True
            If uiTrace Then Logit.LogMulti("VisitDtl.lv_Complaints_ItemChecked: Entering, index = " & index.ToString)
            If vstr_typ = 3 OrElse is_editable Then
                ComplaintsUpdate(index)
            End If
        Catch ex As Exception
            ' errhdlr decides from the Abort action whether the exception should continue. If
            ' rethrow comes back True, it propagates to the key handler.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Abort, 235386, "Error specifying complaint.", ex, "No remedy is available.", "VisitDtl:lv_Complaint_SelectionChanged")
            If rethrow Then Throw
        Finally
            inprog = False
        End Try
    End Sub
#End Region

#Region "Type and VisitRes routines"
    Private Sub lv_Type_GotFocus(sender As Object, e As RoutedEventArgs) Handles lv_Type.GotFocus
        DisplayInfo.Text = "Contains information about the student, based on selections to the left."
    End Sub

    Private Sub lv_Type_MouseDoubleClick(sender As Object, e As MouseButtonEventArgs) Handles lv_Type.MouseDoubleClick
        Dim lvsender = CType(sender, ListView)
        Dim pt As Point = e.GetPosition(lvsender)
        Dim element As Object = GetElementFromPoint(lvsender, pt)

        ' A double-click on an lv_Type item opens Show_Confid; double-clicks on empty space are
        ' ignored.
        If element IsNot Nothing Then Show_Confid()
    End Sub

    Private Sub lv_VisitRes_GotFocus(sender As Object, e As RoutedEventArgs) Handles lv_VisitRes.GotFocus
        ' The result list gets row 5 and row 7 is collapsed while it has focus.
        ' lv_PreviewLostKeyboardFocus swaps these rows back on exit.
        DisplayInfo.Text = "Select from these visit results. These may be changed in Administrivia > Lists."
        grd_General.RowDefinitions(7).Height = New GridLength(0, GridUnitType.Star)
        grd_General.RowDefinitions(5).Height = New GridLength(1, GridUnitType.Star)
    End Sub

    ''' <summary>
    ''' Joins the checked results into one string with the "~" separator and writes it to
    ''' cur_visit.VisitResult only when it differs from the stored value. Because of Option Compare
    ''' Text, a change only in letter case counts as unchanged, so nothing is flagged.
    ''' </summary>
    Private Sub lv_VisitRes_SelectionChanged()
        Static inprog As Boolean
        Dim tmp As String
        Dim chkstr As String

        If progctrl Then Exit Sub
        If prog_ctrl Then Exit Sub
        If inprog Then Exit Sub
        Try
            inprog = True
            If uiTrace Then Logit.LogMulti("VisitDtl.lv_VisitRes: Entering")
            If vstr_typ = 3 OrElse is_editable Then
                chkstr = Get_lv_ItemsChecked(Me.lv_VisitRes, "~")

                tmp = cur_visit.VisitResult
                If tmp = chkstr Then
                    If uiTrace Then Logit.LogMulti("VisitDtl.lv_VisitRes_SelectionChanged: Text unchanged.")
                    ' Exit Sub inside Try still runs Finally, so inprog is released on this early
                    ' return.
                    Exit Sub
                End If
                cur_visit.VisitResult = chkstr
                If uiTrace Then Logit.LogMulti("VisitDtl.lv_VisitRes_SelectionChanged: New text = '" & chkstr & "'.")
                ' Sets the window's "Log" entry through its default indexer, then Set_Buttons
                ' refreshes the button states to reflect the change.
                Me("Log") = True
                Set_Buttons()

                ' Re-applied after the update so the result rows stay expanded after a click, even
                ' when the list did not hold focus.
                grd_General.RowDefinitions(7).Height = New GridLength(0, GridUnitType.Star)
                grd_General.RowDefinitions(5).Height = New GridLength(1, GridUnitType.Star)
            End If
        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Abort, 235386, "Error specifying visit result.", ex, "No remedy is available.", "VisitDtl:lv_VisitRes")
            If rethrow Then Throw
        Finally
            inprog = False
        End Try

    End Sub

#End Region

#Region "Tab Assessments"
    Private Sub tab_Assessments_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles tab_Assessments.SelectionChanged
        ' The selected TabItem's Name picks the assessment view in AssessmentTabSelect. A null
        ' selection is skipped, and Handled keeps the event from bubbling on to tab_VisDtl.
        e.Handled = True
        If tab_Assessments.SelectedItem IsNot Nothing Then
            AssessmentTabSelect(CType(tab_Assessments.SelectedItem, TabItem).Name)
        End If
    End Sub

    ''' <summary>
    ''' LostKeyboardFocus bubbles from child controls, so this also runs when focus moves between
    ''' controls inside one page, not only when it leaves the page.
    ''' </summary>
    Private Sub tabPg_LostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles tabPg_Vitals.LostKeyboardFocus, tabPg_Flow.LostKeyboardFocus, tabPg_Gluco.LostKeyboardFocus, tabPg_PO.LostKeyboardFocus, tabPg_Imp.LostKeyboardFocus
        Set_TabTextWt_VDAssessments()
    End Sub
#End Region

#Region "Interventions"
    Private Sub lv_Interventions_GotFocus(sender As Object, e As RoutedEventArgs) Handles lv_Interventions.GotFocus
        Try
            DisplayInfo.Text = "A list of common interventions for the clinic. These may be changed in the 'Lists' portion of the Administrative area."
            ' As with complaint list 0, the first focus after a tab entry only consumes
            ' flag_tabEntered. Otherwise row 2 collapses to 0* for vstr_typ 0, giving the list
            ' more room.
            If flag_tabEntered Then
                flag_tabEntered = False
            Else
                If vstr_typ = 0 Then grd_Interventions.RowDefinitions(2).Height = New GridLength(0, GridUnitType.Star)
            End If
            If e.Source IsNot Nothing Then e.OriginalSource.GetType().ToString().EndsWith(".Button")
        Catch ex As Exception
        End Try
    End Sub

    Private Sub lv_Interventions_LostFocus(sender As Object, e As RoutedEventArgs) Handles lv_Interventions.LostFocus
        ' Restores row 2 to 5* for vstr_typ 0; lv_PreviewLostKeyboardFocus applies the same height
        ' when focus really leaves.
        If vstr_typ = 0 Then grd_Interventions.RowDefinitions(2).Height = New GridLength(5, GridUnitType.Star)
    End Sub

    Private Sub lv_Interventions_SelectionChanged()
        ' Same guard pattern as the complaint routine: both control flags, re-entry protection,
        ' and writes through InterventionsUpdate only for an editable visit or vstr_typ 3. Errors
        ' are reported with their own code.
        Static inprog As Boolean

        If progctrl Then Exit Sub
        If prog_ctrl Then Exit Sub
        If inprog Then Exit Sub
        Try
            inprog = True
            If vstr_typ = 3 OrElse is_editable Then
                InterventionsUpdate()
            End If
        Catch ex As Exception
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Abort, 235387, "Error specifying intervention.", ex, "No remedy is available.", "VisitDtl:lv_Interventions_SelectionChanged")
            If rethrow Then Throw
        Finally
            inprog = False
        End Try
    End Sub

#End Region

#End Region

#End Region
End Class
