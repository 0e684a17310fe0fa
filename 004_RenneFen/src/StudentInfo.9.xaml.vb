Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Input
Imports System.Windows.Controls.Primitives

Imports NAV4_DBAcc
Imports DorvaLor
Imports NAS = NAV4_DBAcc.SharedFns

Partial Public Class StudentInfo
    Inherits System.Windows.Window

#Region " Demographics Routines "

#Region " IHPs Routines "

    ' Processes selection of nic/noc EAP from the E-A-P's Combobox list.
    Private Sub cbo_EAP_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cbo_EAP.SelectionChanged
        ' Marks the bubbling SelectionChanged as handled so selectors higher in the tree don't
        ' react to it.
        e.Handled = True
        ' Skips the handler during startup or shutdown, while code sets the selection (prog_ctrl),
        ' or while this handler is already running (eapSelBusy). This exit comes before the Try, so the
        ' flags are left as they are.
        If StartUp_Shutdown OrElse prog_ctrl OrElse eapSelBusy Then Exit Sub

        Try
            eapSelBusy = True

            'Disable form changes to prevent Student_Form_Changed from firing during load.
            tab_SI_IHPs.BeginInit()

            Dim IX As Integer, n As Integer

            Dim fn As String
            Dim cur_IHP As NAV4_DBAcc.IHP = Me.Get_CurrentIHP()

            ' Only IHP numbers from 0 to 1000 are checked for an open edit form. EAPs (1001 and
            ' up) and negative numbers skip the check.
            If cur_IHP.IHP_No < 0 OrElse cur_IHP.IHP_No > 1000 Then
                IX = -1
            Else
                IX = Generic.Get_NN_FormIndex(cur_IHP.Student_Key.ToString & "-" & cur_IHP.IHP_No.ToString & "-" & cur_IHP.Seq_No.ToString)
            End If

            'If the Full IHP Progression form open, don't let the IHP name be changed.
            'Display message telling user that IHP Flowsheet form must be closed before the IHP name can be changed.
            If IX <> -1 Then
                NAS.SoundBeep()
                fn = "Before you change the IHP, you need to close" & CRLF
                fn &= "the IHP edit form."
                NAS.ShowMsg(fn, "Supporting Data Form Open")
                If cur_IHP.IHP_No > 1000 Then cbo_EAP.SelectedIndex = -1
                Exit Sub
            End If

            fn = CntrlHelpers.Get_cbo_SelectedText(cbo_EAP)
            ' The "0" prefix makes a text with no leading number parse as 0, which later skips the
            ' template fetch. Example: a leading "12" gives IX = 12 and fn becomes the name with
            ' its number removed.
            IX = NAS.ParseInt("0" & Share_Rpts.GetLeadingNos(fn).Trim, 0)
            fn = GenTools.stripLeadingNos(fn, "-"c).Trim

            ' see if an IHP by this name has already been created
            For n = 0 To cur_stud.IHPz.Count - 1
                ' Option Compare Text already makes name matching case-insensitive. When nothing
                ' matches, the loop leaves n equal to IHPz.Count, and the test below relies on
                ' that.
                If String.Compare(cur_stud.IHPz(n).IHP_Name, fn, StringComparison.InvariantCultureIgnoreCase) = 0 Then Exit For            'Found a match for this type of IHP
            Next
            If n < cur_stud.IHPz.Count Then
                'An IHP of the type clicked on has already been created.  Tell user.
                NAS.SoundBeep()
                fn = "An IHP or EAP of this name has already been created." & CRLF
                fn &= "Please select that IHP/EAP and edit it." & CRLF & CRLF
                fn &= "(You should be able to see this item in the list.)"
                NAS.ShowMsg(fn, "IHP/EAP Already Created")

                'Remove not started IHP or EAP.
                If cur_IHP.IHP_Name.Trim.Length = 0 Then                        'Nothing entered - remove it.
                    Dim j As Integer
                    j = cur_stud.IHPz.IndexOf(cur_IHP)
                    If j > -1 AndAlso j < cur_stud.IHPz.Count Then
                        cur_stud.IHPz.Remove(cur_IHP)
                        cur_IHP = Nothing
                        ' Removing the blank row shifts every later entry down one place, so n is
                        ' moved back to keep pointing at the matching IHP.
                        If n >= j Then n -= 1
                    End If
                End If


                'Show the one they tried to add.
                cur_IHP = cur_stud.IHPz(n)
                Dim iix As Integer
                For iix = 0 To disp_IHPs.Count - 1                'See if the IHP is already being displayed.
                    If cur_IHP.IHP_No = disp_IHPs(iix).IHP_No Then Exit For
                Next
                ' Switches the filter only when the match is not among disp_IHPs, so the user's
                ' filter is kept when it already shows the match.
                If iix >= disp_IHPs.Count Then cbo_ShowIHPs.SelectedIndex = 2                     ' display all IHPs now
                Me.Fill_IHPslv(cur_IHP.IHP_No, cur_IHP.Seq_No)
                cmd_IHPChg.Visibility = Windows.Visibility.Collapsed
                Me.Set_Access_IHPs(True)
                Exit Sub
            End If

            n = cur_stud.IHPz.MostRecentSeq_No(1001)                  'Get Sequence_No of last IHP.
            If n < 1 Then n = 1                                             'Set to 1st base ID.

            If cur_IHP.IsNew Then                                               'Adding to a new blank row?
                cur_IHP.IHP_No = 1001                                           ' yes - set to base for EAPs
                ' EAPs all share IHP_No 1001 and differ only by Seq_No. A blank row keeps its
                ' Seq_No only when it is the sole entry and already equals n; otherwise it takes n
                ' + 1. Example: if the most recent EAP has Seq_No 3, the new one gets 4. With no
                ' EAPs, n is 1, and a lone blank row with Seq_No 1 stays 1.
                If cur_IHP.Seq_No <> n OrElse cur_stud.IHPz.Count >= 2 Then     ' is this the next ID #?
                    cur_IHP.Seq_No = n + 1                                      ' no - set to next unused ID #
                End If
                cur_IHP.IHP_Name = fn
            Else
                ' Returns here, so the template text below is only filled in when the blank new
                ' row is reused.
                Me.AddNew_IHP(1001, n + 1, fn)                              'No - add new IHP.
                Exit Sub
            End If
            ' Template numbers must be 1 to 999; 0 means the entry had no leading number.
            If IX > 0 AndAlso IX < 1000 Then
                Dim EAPForm As New FormLetters
                Dim eapnum As Short = CShort(IX)
                Dim eapname As String = fn
                fn = EAPForm.Fetch(eapnum, eapname, "EAPs", NA_Globals.DBType, True)
                cur_IHP.FreeFormEAP = fn
            End If
            StudRecModified("IHPz") = True

            Me.Fill_IHPslv(cur_IHP.IHP_No, cur_IHP.Seq_No)
            cmd_IHPChg.Visibility = Windows.Visibility.Collapsed
            Me.Set_Access_IHPs(True)

            SafeNativeMethods.Do_Events()

        Catch ex As Exception
            If uiTrace Then Logit.LogMulti("StudentInfo.cbo_EAP_SelectedIndexChanged: Error - " & ex.Message)
        Finally
            ' Runs on every exit from the Try, including the early Exit Subs, so BeginInit is
            ' always paired with EndInit.
            tab_SI_IHPs.EndInit()
            ' Only reached when prog_ctrl was False on entry, so this clears it if anything called
            ' during the handler set it.
            prog_ctrl = False
            eapSelBusy = False
        End Try
    End Sub


    Private Sub cbo_IHP_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles cbo_IHP.GotFocus
        DisplayInfo.Text = "Select the type of Nic/Noc IHP that you want to enter or view."
    End Sub

    ' Handles single click on the primary NIC/NOC Combobox.  Shows list of different types of IHPs.
    Private Sub cbo_IHP_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cbo_IHP.SelectionChanged
        ' Marks the bubbling SelectionChanged as handled so selectors higher in the tree don't
        ' react to it.
        e.Handled = True
        ' Skips the handler during startup or shutdown, while code sets the selection (prog_ctrl),
        ' or while this handler is already running (ihpSelBusy). This exit comes before the Try, so the
        ' flags are left as they are.
        If StartUp_Shutdown OrElse prog_ctrl OrElse ihpSelBusy Then Exit Sub

        Try
            ihpSelBusy = True

            'Disable form changes to prevent Student_Form_Changed from firing during load.
            tab_SI_IHPs.BeginInit()

            Dim IX As Integer, n As Integer
            Dim ihp_name As String
            Dim cur_IHP As NAV4_DBAcc.IHP = Me.Get_CurrentIHP()

            ' Only IHPs numbered 100 or less are checked for an open Nic/Noc Progression form;
            ' higher numbers skip the check.
            If cur_IHP.IHP_No > 100 Then
                IX = -1
            Else
                IX = Generic.Get_NN_FormIndex(cur_IHP.Student_Key.ToString & "-" & cur_IHP.IHP_No.ToString & "-" & cur_IHP.Seq_No.ToString)
            End If

            'If the Full IHP Progression form open, don't let the IHP name be changed.
            'Display message telling user that IHP Flowsheet form must be closed before name of IHP can be changed.
            If IX <> -1 Then
                NAS.SoundBeep()
                ihp_name = "Before you change the IHP you need to close the" & CRLF
                ihp_name &= "Nic/Noc Progression form."
                NAS.ShowMsg(ihp_name, "Supporting Data Form Open")
                ' just rebind the cbo list selection to show the current IHP that's selected in the list
                If cur_IHP.IHP_No > 100 Then
                    cbo_IHP.SelectedIndex = 1
                Else
                    cbo_IHP.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_IHP, Generic.Get_IHP_Name(cur_IHP.IHP_No), False)        ' shows which IHP is current (checked) in the list
                End If
                Exit Sub
            End If

            n = Get_IHPNum()

            ' Zero or less means no IHP type was picked, and nothing is changed.
            If n <= 0 Then Exit Sub

            If n = 1 Then                                               ' is this the assessment sheet
                n = cur_stud.IHPz.GetHighestIHP_No                      ' yes - get highest active IHP No. 
                If n < 100 Then                                         '   if none exist then use 101
                    n = 101
                Else
                    n += 1
                End If

                ' Assessment sheets are numbered from 101 and labelled by the remainder after 100.
                ' If the highest existing number is 103, n = 104 and the label is "[IHP #4]". If
                ' the highest is below 100, n is 101 and the label is "[IHP #1]".
                ihp_name = cur_stud.FullName(True) & " [IHP #" & (n Mod 100).ToString & "]"
                If cur_IHP.IsNew Then
                    cur_IHP.IHP_No = CShort(n) : cur_IHP.IHP_Name = ihp_name
                    cur_IHP.NicNocs.Clear
                Else
                    Me.AddNew_IHP(CShort(n), 1, ihp_name)
                    Exit Sub
                End If
            Else
                ' When no IHP has number n, IX ends equal to IHPz.Count, and the check below
                ' depends on that.
                For IX = 0 To cur_stud.IHPz.Count - 1
                    If cur_stud.IHPz(IX).IHP_No = n Then Exit For            'Found a match for this type of IHP
                Next
                If IX < cur_stud.IHPz.Count Then
                    'An IHP of the type clicked on has already been created.  Tell user.
                    NAS.SoundBeep()
                    ihp_name = "An IHP of this type has already been created." & CRLF
                    ihp_name &= "Please select that IHP and edit it." & CRLF & CRLF
                    ihp_name &= "(You should be able to see this item in the list.)"
                    NAS.ShowMsg(ihp_name, "IHP Already Created")

                    'Remove not started IHP.
                    If cur_IHP.IHP_Name.Trim.Length = 0 Then                        'Nothing entered - remove it.
                        Dim j As Integer
                        j = cur_stud.IHPz.IndexOf(cur_IHP)
                        If j > -1 AndAlso j < cur_stud.IHPz.Count Then
                            cur_stud.IHPz.Remove(cur_IHP)
                            cur_IHP = Nothing
                            ' Removing the blank row shifts every later entry down one place, so
                            ' IX is moved back to keep pointing at the matching IHP.
                            If IX >= j Then IX -= 1
                        End If
                    End If

                    'Show the one they tried to add.
                    cur_IHP = cur_stud.IHPz(IX)
                    Dim iix As Integer
                    For iix = 0 To disp_IHPs.Count - 1                'See if the IHP is already being displayed.
                        If cur_IHP.IHP_No = disp_IHPs(iix).IHP_No Then Exit For
                    Next
                    If iix >= disp_IHPs.Count Then cbo_ShowIHPs.SelectedIndex = 2                     ' display all IHPs now
                    Me.Fill_IHPslv(cur_IHP.IHP_No, cur_IHP.Seq_No)
                    cmd_IHPChg.Visibility = Windows.Visibility.Collapsed
                    Me.Set_Access_IHPs(True)
                    Exit Sub
                End If

                ihp_name = Generic.Get_IHP_Name(cur_IHP.IHP_No)
                If cur_IHP.IsNew Then
                    cur_IHP.IHP_No = CShort(n) : cur_IHP.Seq_No = 1
                    ' When no name was found for the row's previous number, falls back to the type
                    ' name for the new number joined with the student's name.
                    If ihp_name.Length = 0 Then ihp_name = Generic.Get_IHP_Name(cur_IHP.IHP_No) & ", " & cur_stud.FullName(True)
                    cur_IHP.IHP_Name = ihp_name
                    cur_IHP.NicNocs.Clear
                Else
                    Me.AddNew_IHP(CShort(n), 1, Generic.Get_IHP_Name(CShort(n)))

                    Dim cur_IHP2 As NAV4_DBAcc.IHP = Me.Get_CurrentIHP()
                    ' Reads the current IHP again after the add and fills its Nic/Noc list from
                    ' the template for its IHP_No; an empty template clears the list.
                    ihp_name = Me.BuildIHP_NicNoc(cur_IHP2.IHP_No)
                    If ihp_name.Length > 0 Then
                        cur_IHP2.NicNocs = Me.Conv_from_NN_List(ihp_name, cur_stud.Student_Key, cur_IHP2.IHP_No, cur_IHP2.Seq_No)
                    Else
                        cur_IHP2.NicNocs.Clear
                    End If
                    cur_IHP2 = Nothing
                    Exit Sub
                End If

                'Tag is Nic/Noc.
                ihp_name = Me.BuildIHP_NicNoc(cur_IHP.IHP_No)
                ' An empty result clears the list, so Nic/Nocs from the row's previous type are
                ' not kept.
                If ihp_name.Length > 0 Then
                    cur_IHP.NicNocs = Me.Conv_from_NN_List(ihp_name, cur_stud.Student_Key, cur_IHP.IHP_No, cur_IHP.Seq_No)
                Else
                    cur_IHP.NicNocs.Clear
                End If
            End If
            StudRecModified("IHPz") = True

            Me.Fill_IHPslv(cur_IHP.IHP_No, cur_IHP.Seq_No)
            cmd_IHPChg.Visibility = Windows.Visibility.Collapsed
            Me.Set_Access_IHPs(True)

            SafeNativeMethods.Do_Events()

        Catch ex As Exception
            If uiTrace Then Logit.LogMulti("StudentInfo.cbo_IHP_SelectedIndexChanged: Error - " & ex.Message)
        Finally
            ' Pairs with BeginInit on every exit path, including the early Exit Subs.
            tab_SI_IHPs.EndInit()
            prog_ctrl = False
            ihpSelBusy = False
        End Try
    End Sub

    ' Handles data entry prompt when IHP list view filter combobox gets focus
    Private Sub cbo_ShowIHPs_GotFocus(sender As Object, e As RoutedEventArgs) Handles cbo_ShowIHPs.GotFocus
        DisplayInfo.Text = "Selection determines which IHPs are displayed in main IHPs list."
    End Sub

    ' Handles selection (display filter) of the different IHP lists.
    Private Sub cbo_ShowIHPs_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cbo_ShowIHPs.SelectionChanged
        e.Handled = True
        If StartUp_Shutdown OrElse prog_ctrl Then Exit Sub

        ' Keeps the current IHP selected after refiltering; with none current (-1), the list is
        ' filled without one.
        Dim IX As Integer = Me.Get_IHPIndex()
        If IX > -1 Then
            Me.Fill_IHPslv(cur_stud.IHPz(IX).IHP_No, cur_stud.IHPz(IX).Seq_No)
        Else
            Me.Fill_IHPslv()
        End If
        If Me.OK2ChangeIHPs() Then
            cmd_IHPChg.Visibility = Windows.Visibility.Visible
        Else
            cmd_IHPChg.Visibility = Windows.Visibility.Collapsed
        End If

    End Sub

#End Region             ' IHPs Routines

#End Region             ' Demographics Routines


#Region " ListView Methods "

    ''' <summary>
    ''' Shared click handler for the list views. It sorts on a column header click, expands or
    ''' collapses custom lists on a title bar click, and applies checkbox clicks.
    ''' </summary>
    Private Sub Listview_Click(sender As Object, e As RoutedEventArgs)
        If e.Source Is Nothing Then Exit Sub
        ' Clicks are routed by the type name of the element actually clicked, not by which list
        ' view raised the event.
        Dim clkSrc As String = e.OriginalSource.GetType.ToString
        Dim Listview_name As String
        Select Case True
            Case clkSrc.EndsWith("GridViewColumnHeader")                            ' Clicked on a column header to sort the list.
                Listview_name = CType(sender, ListView).Name
                Select Case Listview_name                                           ' Exceptions - sort disabled.
                    Case "lv_ObsrvListHL", "lv_ObsrvListDental", "lv_SignsSymptoms"
                        Exit Select
                    Case Else
                        Listview_name = CType(sender, ListView).Name            ' Are we sorting one of the EAP custom lists?
                        If Listview_name.Contains("lv_CustomList_") Then
                            ' The list's index is the last character of its name; for example,
                            ' "lv_CustomList_2" gives 2.
                            Dim X As Integer = "0123".IndexOf(Listview_name.Substring(Listview_name.Length - 1))      ' Get ListView index # (0,1,2,3)
                            Dim Y As Integer = lvGetExpandState(X)                  ' Get its state.
                            ' Only states 1 and 2 sort; any other state just resets the heights.
                            Select Case Y
                                Case 1                                              ' Currently showing both bar and list.
                                    ListViewSort(sender, e)
                                    lvSetHeights(X)
                                    Exit Select
                                Case 2                                              ' Currently showing checks at top.
                                    ListViewSort(sender, e)
                                Case Else
                                    lvSetHeights(X)
                            End Select

                        Else                                                        ' No, any other ListView.
                            ListViewSort(sender, e)
                        End If
                End Select


            ' The leading dot matches only the Button type itself, not types such as ToggleButton
            ' whose names merely end in "Button".
            Case clkSrc.EndsWith(".Button")                                        ' Clicked on Button containing GridView.GridViewColumnHeaders
                Dim X As ListView = CType(sender, ListView)
                If Not X.IsEnabled Then Exit Sub                                ' ListView is disabled - don't expand.
                Listview_name = X.Name
                X = Nothing
                If Listview_name = "lv_CustomList_0" Then           ' Clicked on custom list 0 title bar.
                    ' In state 2, a title-bar click shrinks every custom list to its bar; in any
                    ' other state, it expands this one.
                    If 2 = lvGetExpandState(0) Then                    ' Check if just check boxes.
                        lvSetHeights(-1)                                            ' Shrink all to bar.
                    Else
                        lvSetHeights(0)                                             ' Expand to show full list.
                    End If
                ElseIf Listview_name = "lv_CustomList_1" Then
                    If 2 = lvGetExpandState(1) Then
                        lvSetHeights(-1)
                    Else
                        lvSetHeights(1)
                    End If
                ElseIf Listview_name = "lv_CustomList_2" Then
                    If 2 = lvGetExpandState(2) Then
                        lvSetHeights(-1)
                    Else
                        lvSetHeights(2)
                    End If
                ElseIf Listview_name = "lv_CustomList_3" Then
                    If 2 = lvGetExpandState(3) Then
                        lvSetHeights(-1)
                    Else
                        lvSetHeights(3)
                    End If
                End If

            Case clkSrc.EndsWith("CheckBox")
                Dim X As ListView = CType(sender, ListView)
                If Not X.IsEnabled Then Exit Sub                                'ListView is disabled - don't check/uncheck.
                Listview_name = X.Name
                X = Nothing
                If Listview_name = "lv_CustomList_0" Then           ' Clicked on custom list 0 item (checkbox)
                    If 2 = lvGetExpandState(0) Then                    ' Check if just check boxes and display.
                        ' In state 2, the check is applied and the list re-sorted so checked items
                        ' stay on top.
                        lv_CustomList_SelectionChanged(0)
                        lv_Sort(lv_CustomList_0, "Put_Checks2Top")
                    Else
                        ' Flips the box's checked state back and expands this list; checks are
                        ' applied only in state 2.
                        CType(e.OriginalSource, CheckBox).IsChecked = Not CType(e.OriginalSource, CheckBox).IsChecked
                        lvSetHeights(0)
                    End If
                ElseIf Listview_name = "lv_CustomList_1" Then           ' item (checkbox)
                    If 2 = lvGetExpandState(1) Then                    ' Check if just check boxes and display.
                        lv_CustomList_SelectionChanged(1)
                        lv_Sort(lv_CustomList_1, "Put_Checks2Top")
                    Else
                        CType(e.OriginalSource, CheckBox).IsChecked = Not CType(e.OriginalSource, CheckBox).IsChecked
                        lvSetHeights(1)
                    End If
                ElseIf Listview_name = "lv_CustomList_2" Then           ' item (checkbox)
                    If 2 = lvGetExpandState(2) Then                    ' Check if just check boxes and display.
                        lv_CustomList_SelectionChanged(2)
                        lv_Sort(lv_CustomList_2, "Put_Checks2Top")
                    Else
                        CType(e.OriginalSource, CheckBox).IsChecked = Not CType(e.OriginalSource, CheckBox).IsChecked
                        lvSetHeights(2)
                    End If
                ElseIf Listview_name = "lv_CustomList_3" Then           ' item (checkbox)
                    If 2 = lvGetExpandState(3) Then                    ' Check if just check boxes - show on top of sorted list.
                        lv_CustomList_SelectionChanged(3)
                        lv_Sort(lv_CustomList_3, "Put_Checks2Top")
                    Else
                        CType(e.OriginalSource, CheckBox).IsChecked = Not CType(e.OriginalSource, CheckBox).IsChecked
                        lvSetHeights(3)
                    End If
                ElseIf Listview_name = "lv_Visits" Then                 ' Clicked on visit checkbox
                    Dim cbox As CheckBox = TryCast(e.OriginalSource, CheckBox)
                    If cbox Is Nothing OrElse cbox.Tag Is Nothing Then Exit Sub
                    Listview_name = cbox.Tag.ToString.Trim

                    If Listview_name.Length > 0 Then
                        Dim ischk As Boolean = cbox.IsChecked
                        ' Keeps at most one visit checked: the row whose Text matches the box's
                        ' Tag takes the new state, and every other row is unchecked. On an
                        ' uncheck, the loop stops at the match and leaves rows after it untouched.
                        For j As Integer = 0 To disp_Visits.Count - 1        ' make sure only one checkbox is checked
                            If disp_Visits.Item(j).Text = Listview_name Then
                                disp_Visits(j).IsChecked = ischk
                                If ischk Then
                                    lastVisitSelected = j
                                Else
                                    Exit For                ' stop searching if user unchecked one and there's only one item in the list view
                                End If
                            Else
                                disp_Visits(j).IsChecked = False
                            End If
                        Next

                        lv_Visits.Items.Refresh()
                    End If

                ElseIf Listview_name = "lv_ObsrvListHL" Then           ' Clicked on lv_ObsrvListHL checkbox
                    lv_ObsrvListHL_SelectionChanged()

                ElseIf Listview_name = "lv_ObsrvListDental" Then      ' Clicked on lv_ObsrvListDental checkbox
                    lv_ObsrvListDental_SelectionChanged()

                ElseIf Listview_name = "lv_SignsSymptoms" Then        ' Signs/Symptoms listview
                    lv_SignsSymptoms_SelectionChanged()

                End If
        End Select

        ' The early exits above leave the event unhandled, so it continues to bubble.
        e.Handled = True

    End Sub

    ''' <summary>
    ''' Custom lists always sort by Text with checked items moved up, whatever column was clicked;
    ''' other lists sort by the clicked column's binding path.
    ''' </summary>
    Private Sub ListViewSort(sender As Object, e As RoutedEventArgs)
        If e Is Nothing Then Exit Sub
        Dim ColHdr As GridViewColumnHeader = TryCast(e.OriginalSource, GridViewColumnHeader)
        If ColHdr Is Nothing Then Exit Sub
        Dim lv As ListView = TryCast(sender, ListView)
        If lv Is Nothing Then Exit Sub

        If lv.Name.StartsWith("lv_CustomList_") Then                   ' Sorting one of the EAP custom lists.
            ' Sorts by Text first, then moves checked items to the top.
            lv_Sort(lv, "Text")
            lv_Sort(lv, "Put_Checks2Top")
        Else
            ' Only columns bound through a Binding can be sorted; other columns beep and leave the
            ' order unchanged.
            Dim b As Binding = TryCast(ColHdr.Column.DisplayMemberBinding, Binding)
            If b Is Nothing Then
                NAS.SoundBeep()
                Exit Sub
            End If
            lv_Sort(lv, b.Path.Path)         'must be binding path value
        End If
    End Sub

    ''' <summary>
    ''' colName is the field name passed to SortByField; unknown list views beep.
    ''' </summary>
    Private Sub lv_Sort(ByRef lv As ListView, ByRef colName As String)
        'Sorting being done by frontender in Listview container
        'Sort by colName, source is sender (listview)

        Select Case lv.Name
            Case "lv_CustomList_0" : disp_SL_Custom0.SortByField(colName, False)
            Case "lv_CustomList_1" : disp_SL_Custom1.SortByField(colName, False)
            Case "lv_CustomList_2" : disp_SL_Custom2.SortByField(colName, False)
            Case "lv_CustomList_3" : disp_SL_Custom3.SortByField(colName, False)
            Case "lv_SignsSymptoms" : disp_SL_SignsSymptoms.SortByField(colName, False)
            Case "lv_IHPsList" : disp_IHPs.SortByField(colName, False)
            Case "lv_MedsList" : disp_Meds.SortByField(colName, False)
            Case "lv_ProcsList" : disp_Procs.SortByField(colName, False)
            Case "lv_AA2sList" : disp_AlertsAllergies.SortByField(colName, False)
            Case "lv_Visits" : disp_Visits.SortByField(colName, False)

            Case Else
                NAS.SoundBeep()
        End Select

        ' Runs even for an unknown list view, after the beep.
        lv.Items.Refresh()

    End Sub

    ''' <summary>
    ''' Capturing the mouse on a custom list expands it and shows a prompt naming its header.
    ''' </summary>
    Private Sub lv_Listview_GotMouseCapture(sender As Object, e As Input.MouseEventArgs) _
Handles lv_CustomList_0.GotMouseCapture, lv_CustomList_1.GotMouseCapture, lv_CustomList_2.GotMouseCapture, lv_CustomList_3.GotMouseCapture
        Select Case CType(sender, ListView).Name
            Case "lv_CustomList_0" : lvSetHeights(0) : DisplayInfo.Text = "Select the appropriate value(s) for '" & lv_CustomList_0_Hdr.Header.ToString() & "'."
            Case "lv_CustomList_1" : lvSetHeights(1) : DisplayInfo.Text = "Select the appropriate value(s) for '" & lv_CustomList_1_Hdr.Header.ToString() & "'."
            Case "lv_CustomList_2" : lvSetHeights(2) : DisplayInfo.Text = "Select the appropriate value(s) for '" & lv_CustomList_2_Hdr.Header.ToString() & "'."
            Case "lv_CustomList_3" : lvSetHeights(3) : DisplayInfo.Text = "Select the appropriate value(s) for '" & lv_CustomList_3_Hdr.Header.ToString() & "'."
        End Select
    End Sub

    Private Sub lv_MouseUp(sender As Object, e As Input.MouseButtonEventArgs) _
Handles lv_IHPsList.MouseUp, lv_AA2sList.MouseUp, lv_CustomList_0.MouseUp, lv_CustomList_1.MouseUp _
    , lv_CustomList_2.MouseUp, lv_CustomList_3.MouseUp, lv_MedsList.MouseUp, lv_ObsrvListDental.MouseUp _
    , lv_ObsrvListHL.MouseUp, lv_ProcsList.MouseUp, lv_SignsSymptoms.MouseUp, lv_Visits.MouseUp
        ' Command for "Click" if row is disabled. (RowStyle Trigger does not work for IsEnabled=False.
        ' Can't add Click command to Container style - disabled items do not get select command.  But they do get
        '   MouseUp command.

        e.Handled = True

        Dim lv As ListView = CType(sender, ListView)
        Dim pos As Point = e.GetPosition(lv)

        Dim element As Object = CntrlHelpers.GetElementFromPoint(lv, pos)
        If element Is Nothing Then Exit Sub                 ' did not get a msg id item

        Select Case CType(sender, ListView).Name
            Case "lv_MedsList"
                Dim Med As dispMed = CType(element, dispMed)
                disp_Meds.deSelectAll(lv_MedsList)
                Med.IsSelected = True
                lv_MedsList.SelectedItem = Med
                Exit Sub
            Case "lv_ProcsList"
                Dim proc As dispProc = CType(element, dispProc)
                disp_Procs.deSelectAll(lv_ProcsList)
                proc.IsSelected = True
                lv_ProcsList.SelectedItem = proc
                Exit Sub
            Case "lv_AA2sList"
                ' if the user moved the mouse with the button down then do not process
                If Not GenTools.hasMinTimeElapsed(2500000L) Then Exit Sub
                Dim allg As dispProc = CType(element, dispProc)
                disp_AlertsAllergies.deSelectAll(lv_AA2sList)
                allg.IsSelected = True
                lv_AA2sList.SelectedItem = allg
                Exit Sub
            Case "lv_IHPsList"
                Dim ihp As dispIHP = CType(element, dispIHP)
                disp_IHPs.deSelectAll(lv_IHPsList)
                ihp.IsSelected = True
                lv_IHPsList.SelectedItem = ihp
                Exit Sub
            Case "lv_Visits"                                ' allow click to select the checkbox - toggle it
                Dim vis As dispVisit = CType(element, dispVisit)
                Dim NewState As Boolean = Not vis.IsChecked
                ' Checking a visit first clears all the others so only one is checked; unchecking
                ' touches only this visit.
                If NewState Then
                    For j As Integer = 0 To disp_Visits.Count - 1        ' make sure only one checkbox is checked
                        disp_Visits.Item(j).IsChecked = False
                    Next
                End If
                vis.IsChecked = NewState
                lv_Visits.SelectedItem = vis
                lv_Visits.Items.Refresh()
                Exit Sub

            Case Else
                Dim lvm As dispSimpleItem = CType(element, dispSimpleItem)
                ' Disabled simple items ignore the click.
                If Not lvm.IsEnabled Then Exit Sub
                lvm.IsSelected = True
                Select Case CType(sender, ListView).Name
                    Case "lv_CustomList_0" : lv_CustomList_0.SelectedItem = lvm
                    Case "lv_CustomList_1" : lv_CustomList_1.SelectedItem = lvm
                    Case "lv_CustomList_2" : lv_CustomList_2.SelectedItem = lvm
                    Case "lv_CustomList_3" : lv_CustomList_3.SelectedItem = lvm
                    Case "lv_SignsSymptoms"
                        lv_SignsSymptoms_SelectionChanged()
                        lv_Sort(lv_SignsSymptoms, "Put_Checks2Top")
                        lv_SignsSymptoms.Items.Refresh()
                    Case "lv_ObsrvListDental"
                        lv_ObsrvListDental_SelectionChanged()
                        lv_ObsrvListDental.Items.Refresh()
                    Case "lv_ObsrvListHL"
                        lv_ObsrvListHL_SelectionChanged()
                        lv_ObsrvListHL.Items.Refresh()

                    Case "lv_MedsList"
                        MedsList_Select()
                        lv_MedsList.Items.Refresh()

                End Select
        End Select

    End Sub


#End Region             ' ListView Methods


End Class             ' StudentInfo
