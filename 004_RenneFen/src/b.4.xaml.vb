' Event handlers for an administration window that edits lookup lists, setting values, color
' schemes and report fields. Choosing an entry in lst_Lists fills lst_List, either from a list
' store, from the medication collection lclMedsLst, or from ListParms value sets numbered 100 to
' 107. The same handler also decides whether the edit controls and list buttons are writable.
' Choosing an entry in lst_List then loads the edit controls, appends new rows and keeps cur_med
' in step with the medication list. The shared prog_ctrl flag stops handlers from re-entering when
' the code changes a selection itself, and selecting a report field copies it from selFlds into
' the report's field list.
Option Compare Text

Imports System.ComponentModel, System.Data.SqlClient, System.IO, System.Text
Imports System.Windows, System.Windows.Automation.Peers, System.Windows.Controls
Imports System.Windows.Documents, System.Windows.Input, System.Windows.Media
Imports System.Collections.ObjectModel, System.Collections.Specialized
Imports System.Speech.Recognition
Imports DorvaLor
Imports NAV4_DBAcc

Partial Public Class Admin
    Inherits System.Windows.Window

#Region "Class Varaiables"


#End Region


    Private Sub tab_Admin_Selections_MouseDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles tab_Admin_Selections.MouseDown
        ' Any mouse press on the selections tab calls set_FldValues with 0 before the tab's own
        ' handling.
        Me.set_FldValues(0)
    End Sub
    Private Sub lst_Students_GotFocus(eventSender As System.Object, eventArgs As System.EventArgs) Handles lst_Students.GotFocus
        DisplayInfo.Text = "Allows selecting the students you want to work with."
    End Sub
    Private Sub lst_Students_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles lst_Students.SelectionChanged
        Dim i As Integer

        i = Me.lst_Students.SelectedItems.Count
        ' The "###,##0" format adds group separators and always shows at least one digit, so 1234
        ' selected rows read "1,234 Selected" and none reads "0 Selected".
        lbl_NumSelected.Content = i.ToString("###,##0") & " Selected"

    End Sub
    Private Sub lst_List_GotFocus(eventSender As System.Object, eventArgs As System.EventArgs) Handles lst_List.GotFocus
        ' Option button 0 means list-editing mode; otherwise the window is in value-editing mode,
        ' and the hint text changes to match.
        If (Me.opt_ListType_0.IsChecked) Then
            DisplayInfo.Text = "Select items to re-order or change."
        Else
            DisplayInfo.Text = "Select the item that you would like to edit."
        End If
    End Sub
    Private Sub lst_List_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles lst_List.SelectionChanged
        'Grab the value corresponding to whatever index the user selected.
        Dim ListNm As String, lst_value As String, key_value As String
        Dim SelItmIndx As Integer, ky_indx As Integer, cbo_indx As Integer, lst_med As Boolean, sub_prod As Boolean

        ' prog_ctrl is set before the Try, and the Finally always clears it, so each early Exit
        ' Sub below still releases the flag. Selection changes the code makes inside this handler
        ' (see the SelectedIndex set further down) re-enter and leave at once.
        If prog_ctrl = True Then Exit Sub
        prog_ctrl = True
        Try
            ' The guard is on the outer list lst_Lists: with no valid list chosen, nothing in
            ' lst_List can be mapped to a list number.
            If (lst_Lists.SelectedIndex < 0) OrElse (lst_Lists.SelectedIndex >= lst_Lists.Items.Count) Then Exit Sub
            SelItmIndx = lst_List.SelectedIndex
            If Me.opt_ListType_0.IsChecked = True Then
                ' AndAlso binds tighter than OrElse, so this reads as (CurrentUser = NotDefined) OrElse
                ' ((UserLevel <= 1 OrElse StandAlone) AndAlso access = 2). A NotDefined user may always edit,
                ' and everyone else also needs "tADM_Lists" access level 2.
                sub_prod = (CurrentUser = UserType.NotDefined) OrElse ((NA_Globals.UserLevel <= 1) OrElse (CurrentUser = UserType.StandAlone)) AndAlso (UserAccess.GetAccess("tADM_Lists") = NA3_Util.UserAccess_Type.WRITE)
                txt_Edit.Tag = "Text"
                If sub_prod Then
                    ' List key 3 is the Medications list, whose rows carry Med_Key values instead
                    ' of plain text.
                    lst_med = (lst_Lists.Get_lst_ItemKey(lst_Lists.SelectedIndex) = 3)
                    lst_value = lst_List.Get_lst_ItemText(SelItmIndx)
                    ' The edit box shows the clicked row's text even when the row is the "(New
                    ' Item)" placeholder.
                    Me.txt_Edit.Text = lst_value
                    '---- Add New Row entry into INI File if not already there.
                    If SelItmIndx = 0 AndAlso lst_value = "(New Item)" Then

                        ' PadRight to 8 with "*" keeps Substring from throwing on short names:
                        ' "Obs" becomes "Obs*****", which does not match. The third argument makes
                        ' the compare ignore case. The row count includes the "(New Item)" row at
                        ' index 0.
                        If String.Compare(GetListName(lst_Lists.Get_lst_ItemKey(lst_Lists.SelectedIndex)).PadRight(8, "*"c).Substring(0, 8), "OBSERVE_", True) = 0 AndAlso lst_List.Items.Count >= ObsrvMaxNo Then
                            lst_value = "The maximum number of observation entries is " & ObsrvMaxNo.ToString & "." & CRLF
                            lst_value &= "You have reached this limit, and may not enter any more."
                            ShowMsg(lst_value, "Maximum Observations reached")
                            Exit Sub
                        End If

                        If (lst_med) Then
                            ' The new medication gets a key one above the highest key now in
                            ' lclMedsLst, so its key differs from every loaded one. It is added to
                            ' the collection at once with blank description and zero order and
                            ' prescription values.
                            ky_indx = lclMedsLst.Find_Highest_Key + 1
                            cur_med = New MedItem
                            With cur_med
                                .Med_Key = ky_indx : .Med_Code = lst_value : .Description = "" : .Prescription = 0
                                .Presentation_Order = 0
                            End With
                            lclMedsLst.Add(cur_med)
                            ' The appended row keeps the placeholder text "(New Item)" as its text
                            ' until the user edits it, and carries Med_Key so later lookups by key
                            ' find cur_med.
                            lst_List.Add_lst_Item(lst_value, cur_med.Med_Key)
                        Else
                            lst_List.Add_lst_Item(lst_value)
                        End If

                        'set cursor so that ready for editing
                        SelItmIndx = lst_List.Items.Count - 1
                        ' Selecting the new last row re-raises this handler, which exits at once
                        ' because prog_ctrl is still True.
                        lst_List.SelectedIndex = SelItmIndx
                        lst_List.ScrollIntoView(lst_List.SelectedItem)
                    End If
                End If
            Else
                '------------------------------------------------------------
                '      BELOW IS CODE FOR toggle Edit of Current Value
                lst_med = False

                ' In value mode the list key picks the ListParms section name. A key outside 100
                ' to 107 leaves the handler with the edit controls untouched.
                Select Case lst_Lists.Get_lst_ItemKey(lst_Lists.SelectedIndex)
                    Case 100
                        ListNm = "Global"
                    Case 101
                        ListNm = "Abnormal_Screen"
                    Case 102
                        ListNm = "Backup"
                    Case 103
                        ListNm = "ProtocolMeds"
                    Case 104
                        ListNm = "Data_Source"
                    Case 105
                        ListNm = "Backup_SQL"
                    Case 106
                        ListNm = "E-mail"
                    Case 107
                        ListNm = "HearingHzLevel"
                    Case Else
                        Exit Sub
                End Select

                lst_value = lst_List.Get_lst_ItemText(SelItmIndx)
                ' The row shows a display text; GetIndex maps it to a parameter entry, whose
                ' Key_Name is the key actually read from clsListParams.
                ky_indx = ListParms.GetIndex(ListNm, lst_value)
                If ky_indx < 0 Then Exit Sub
                lst_value = ListParms.Item(ky_indx).Key_Name
                key_value = clsListParams.Value(ListNm, lst_value).Trim
                If ListNm = "HearingHzLevel" Then
                    ' Option Compare Text makes this test ignore case, so "na" also shows as
                    ' "N/A". Any other stored value gets "00 Hz" appended, e.g. "10" displays as
                    ' "1000 Hz".
                    If key_value = "NA" Then
                        key_value = "N/A"
                    Else
                        key_value = key_value & "00 Hz"
                    End If
                End If
                ' A non-blank login password is replaced by asterisks of the same length, e.g. a
                ' 6-character value shows "******", so the edit box never holds the real text.
                If ListNm = "E-mail" AndAlso lst_value = "Srvr_LoginPswd" AndAlso key_value.Trim.Length > 0 Then key_value = New String("*"c, key_value.Length)
                With ListParms.Item(ky_indx)
                    txt_Edit.Tag = .DataType
                    If .DataType = "List" Then
                        ' For "List" type entries the combo is filled from the parameter's
                        ' options. sub_prod is borrowed here as a flag and is recomputed after
                        ' this block.
                        ListParms.cboFill(cbo_Edit, ky_indx)

                        If cbo_Edit.Items.Count = 2 Then
                            ' String.Contains is an ordinal, case-sensitive test not affected by
                            ' Option Compare Text, so a first option of "Yes" or "True" marks a
                            ' two-choice yes/no list.
                            If "Yes/True".Contains(cbo_Edit.Get_cbo_Text(0)) Then
                                sub_prod = False
                                ' Appending "T" makes an empty value read as true. A first letter
                                ' of T, Y or 1 selects index 0: "yes" gives "Y" and index 0, while
                                ' "No" gives "N" and index 1.
                                If "TY1".Contains((key_value & "T").Substring(0, 1).ToUpper) Then
                                    cbo_indx = 0
                                Else
                                    cbo_indx = 1
                                End If
                            Else
                                sub_prod = True
                            End If
                        Else
                            sub_prod = True
                        End If
                        If sub_prod Then
                            ' Other lists select the option whose text matches the stored value.
                            cbo_Edit.SelectedIndex = cbo_Edit.Get_cbo_index(key_value)
                        Else
                            cbo_Edit.SelectedIndex = cbo_indx
                        End If
                        cbo_Edit.Visibility = System.Windows.Visibility.Visible
                        txt_Edit.Text = key_value
                        txt_Edit.Visibility = System.Windows.Visibility.Hidden
                    Else
                        cbo_Edit.Items.Clear()
                        cbo_Edit.Visibility = System.Windows.Visibility.Hidden
                        txt_Edit.Text = key_value
                        txt_Edit.Visibility = System.Windows.Visibility.Visible
                    End If
                    DisplayInfo.Text = .Description
                End With
                '------------------------------------------------------------
                sub_prod = (CurrentUser = UserType.NotDefined) OrElse ((NA_Globals.UserLevel <= 1) OrElse (CurrentUser = UserType.StandAlone)) AndAlso (UserAccess.GetAccess("tADM_Lists") = NA3_Util.UserAccess_Type.WRITE)
                ' The sub_prod just above groups the same as the one at the top of this
                ' handler: (CurrentUser = NotDefined) OrElse ((UserLevel <= 1 OrElse StandAlone) AndAlso
                ' access = 2). Everyone but a NotDefined user needs access level 2.
                txt_Edit.IsReadOnly = Not sub_prod
                cbo_Edit.IsReadOnly = Not sub_prod
                ' Data_Source has no local or server origin to show; other keys ask INILists where
                ' "Section:Key" is stored, and a result of 1 means local.
                If ListNm = "Data_Source" Then
                    lbl_LocalServer.Content = ""
                Else
                    Select Case INILists.GetSource(ListNm & ":" & lst_value)
                        Case 1
                            lbl_LocalServer.Content = "Local"
                        Case Else
                            lbl_LocalServer.Content = "Server"
                    End Select
                End If
            End If

            '-------------------------------------------------------------------
            '    Grab Medication Info for updating of Med Information.
            '-------------------------------------------------------------------
            If lst_med AndAlso cbo_MedType.Items.Count > 0 Then
                If (SelItmIndx < 0) OrElse (SelItmIndx >= lst_List.Items.Count) Then
                    txt_MedDesc.Text = ""
                    cbo_MedType.SelectedIndex = 0
                Else
                    'grab specific Med Defintion for selected Medication
                    SelItmIndx = lst_List.Get_lst_ItemKey(SelItmIndx)
                    ky_indx = lclMedsLst.Find_Index(CShort(SelItmIndx))
                    If ky_indx >= 0 Then
                        cur_med = lclMedsLst.Item(ky_indx)
                        txt_MedDesc.Text = cur_med.Description
                        ' The Prescription value is used directly as the medication-type combo
                        ' index.
                        cbo_MedType.SelectedIndex = CInt(cur_med.Prescription)
                    Else
                        ' A key with no match in lclMedsLst leaves cur_med as a fresh MedItem that
                        ' is not added to the collection.
                        cur_med = New MedItem
                        txt_MedDesc.Text = ""
                        cbo_MedType.SelectedIndex = 0
                    End If
                End If
            End If
            '-------------------------------------------------------------------
            If sub_prod Then
                Try
                    If CInt(cbo_Edit.Visibility) = CInt(System.Windows.Visibility.Visible) Then
                        cbo_Edit.Focus()
                    Else
                        txt_Edit.Focus()
                    End If
                Catch ex As Exception
                    '-- just ignore errors
                End Try
            End If

        Catch ex As Exception
            ' HandleError reports the failure and returns whether it must propagate; a bare Throw
            ' rethrows the original exception unchanged.
            rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.FullRecovery, 235244, "Error opening up list for display.", ex, "No remedy is available.", "Admin:lst_List_SelectedIndexChanged")
            If rethrow Then Throw
        Finally
            prog_ctrl = False
            ' Setting Handled in the Finally marks the event on every exit path, including the
            ' early exits.
            e.Handled = True
        End Try
    End Sub
    Private Sub lst_Lists_GotFocus(eventSender As System.Object, eventArgs As System.EventArgs) Handles lst_Lists.GotFocus
        If Me.opt_ListType_0.IsChecked = True Then
            Me.DisplayInfo.Text = "Select the list that you would like to edit or re-order."
        Else
            Me.DisplayInfo.Text = "Select the Value type that you would like to edit."
        End If
    End Sub
    Private Sub lst_Lists_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles lst_Lists.SelectionChanged
        'Load up the contents of the Selected list.
        Dim MedType As Short, ListNm As String = "", ky_indx As Integer, SelItmIndx As Integer, sub_prod As Boolean, lst_code As Integer, lst_num As Integer
        ' The event is marked handled first, so even the early exits below stop it here.
        e.Handled = True
        SelItmIndx = lst_Lists.SelectedIndex
        If SelItmIndx < 0 Then Exit Sub

        '-- For test only  (---------------------)
        If Not hasMinTimeElapsed(5000000) Then
            ky_indx = lst_Lists.Get_lst_index("Medications")
            If (SelItmIndx <> ky_indx) Then
                lst_Lists.SelectedIndex = ky_indx
                Exit Sub
            End If
        End If
        '---------------------------------------

        Dim LstInfo As ListBoxItem = CType(lst_Lists.Items(SelItmIndx), ListBoxItem)
        lbl_ListDescrip.Content = LstInfo.Content.ToString
        ' Each list entry's Tag holds its list number, which drives the loading and the UndoLimit
        ' value chosen below.
        lst_num = CInt(LstInfo.Tag)
        LstInfo = Nothing

        lst_List.Items.Clear()
        lbl_MedDesc.Visibility = System.Windows.Visibility.Hidden : txt_MedDesc.Visibility = System.Windows.Visibility.Hidden
        cbo_MedType.Visibility = System.Windows.Visibility.Hidden
        ' WRITE access on "tADM_Lists" is read once and reused both for view_ok and for the final
        ' editability test.
        sub_prod = (UserAccess.GetAccess("tADM_Lists") = NA3_Util.UserAccess_Type.WRITE)

        ' view_ok is granted to administrators, or to users with WRITE access whose UserLevel is
        ' at most 1.
        Dim view_ok As Boolean = NA_Globals.IsAdministrator OrElse (sub_prod AndAlso (Not NA_Globals.UserLevel > 1))

        ' 60 is the UndoLimit used for any list number not named in the Select below.
        lst_code = 60
        ' List numbers under 100, except Medications (3), are read through lst_Load_from_INI from
        ' the source that INILists reports for the list name.
        If lst_num < 100 AndAlso Not lst_num = 3 Then
            ListNm = GetListName(lst_num)
            MedType = INILists.GetSource(ListNm)
            SelItmIndx = lst_Load_from_INI(MedType, lst_List, ListNm, False)
            ' When the loader returns 0, lists 39, 40 and 44 are filled with built-in defaults,
            ' list 40 taking its entries from Get_Pain_Scale.
            If SelItmIndx = 0 Then
                If lst_num = 39 Then
                    lst_List.Add_lst_Item("(In Clinic)")
                    lst_List.Add_lst_Item("Guardian")
                    lst_List.Add_lst_Item("Parent")
                    lst_List.Add_lst_Item("Student")

                ElseIf lst_num = 40 Then
                    Dim IndxItms As New Collection(Of String)
                    IndxItms = Get_Pain_Scale()
                    For ky_indx = 0 To IndxItms.Count - 1
                        lst_List.Items.Add(IndxItms(ky_indx))
                    Next

                ElseIf lst_num = 44 Then
                    lst_List.Add_lst_Item("Treatment")
                    lst_List.Add_lst_Item("No Problem")
                    lst_List.Add_lst_Item("Ref. Not Exam.")

                End If
            End If
        End If
        Select Case lst_num
            Case 0     'Protocols
                lst_code = 50
            Case 3     'Medications
                ' Medications show a description box and type combo and are loaded from the
                ' database for the current DBType, each row keyed by Med_Key for lookups in
                ' lst_List_SelectionChanged.
                Me.lbl_MedDesc.Visibility = System.Windows.Visibility.Visible : Me.txt_MedDesc.Visibility = System.Windows.Visibility.Visible
                Me.cbo_MedType.Visibility = System.Windows.Visibility.Visible
                lclMedsLst.Clear()
                SelItmIndx = lclMedsLst.Load_col("", NA_Globals.DBType)
                For ky_indx = 0 To lclMedsLst.Count - 1
                    With lclMedsLst.Item(ky_indx)
                        ListNm = .Med_Code : lst_List.Add_lst_Item(ListNm, .Med_Key)
                    End With
                Next
                lst_code = 50
                Me.lbl_MedDesc.Text = "Description" : Me.txt_MedDesc.Text = "" : Me.cbo_MedType.SelectedIndex = 0
                MedType = NA_Globals.DBType
                ' With a DBType above 1, a user who is neither administrator nor WRITE holder gets
                ' read-only medication fields, and view_ok is forced off, which also disables
                ' txt_Edit below.
                If MedType > 1 AndAlso Not NA_Globals.IsAdministrator AndAlso Not sub_prod Then
                    txt_MedDesc.IsReadOnly = True : Me.cbo_MedType.IsReadOnly = True : view_ok = False
                End If

            Case 4
                lst_code = 32
            Case 5
                lst_code = 32
            Case 6
                lst_code = 12
            Case 7
                lst_code = 16
            Case 8
                lst_code = 12
            Case 9
                lst_code = 50
            Case 10
                lst_code = 16
            Case 11
                lst_code = 16
            Case 12     'Hearing Screening Repair Options
                lst_code = 16
            Case 13    'Vision Screening Repair Options
                lst_code = 25
            Case 14    '--- Vision Dist 
                lst_code = 3
            Case 15    '--- Medication Delivery Routes
                lst_code = 30
            Case 16    '--- Vision Near Snellen
                lst_code = 4
            Case 17    '--- Vision Distance Optec
                lst_code = 24
            Case 18    '--- Vision Distance Stereo
                lst_code = 12
            Case 19    '--- Drug Deliver Doses
                lst_code = 7
            Case 21    '--- Drug Lot Numbers
                lst_code = 32
            Case 38    '--- Speech - Language Errors
                lst_code = 16
            Case 39
                lst_code = 12
            Case 40
                lst_code = 16
            Case 41    '--- Appeal
                lst_code = 32
            Case 42 '--- Recommendation
                lst_code = 32
            Case 47 '--- Consented By
                lst_code = 24
            Case 48 '--- Speech line out
                lst_code = 32
            Case 49 '--- Referred For
                lst_code = 32
            Case 50 '----- Lang_Transl
                lst_code = 16
            Case 51
                lst_code = 50
            Case 52
                lst_code = 32
            Case 53
                lst_code = 16
            Case 54 '--- LeftRightBoth
                lst_code = 24
            Case 55     '---TableZoom selection
                lst_code = 120
            Case 56 '--- ICD-10 Description
                lst_code = 32
            Case 57 '--- ICD-10 Code
                lst_code = 32
            Case 58     '--- Permission
                lst_code = 32
            Case 59     '--- TempSource
                lst_code = 32
            Case 60
                lst_code = 32
            Case 61
                lst_code = 32
            Case 62     '--- CC Family Relationships
                lst_code = 32
            Case 63     '--- CC Drug Administration
                lst_code = 40
            Case 64     '--- CC Adm. Route
                lst_code = 50
            Case 65     '--- Med Administration
                lst_code = 50
            Case 66     '--- Discontinued Med Reason
                lst_code = 75
            ' Value sets 100 to 107 are drawn from ListParms. MedType here holds the storage
            ' source used for editability and the Local/Server label; 1 means local.
            Case 100
                MedType = INILists.GetSource("Global")
                ListParms.DisplayList(lst_List, 100)
                lst_code = 254
            Case 101    'Abnormal_Screen
                MedType = INILists.GetSource("Abnormal_Screen")
                ListParms.DisplayList(lst_List, 101)
                lst_code = 5
            Case 102    'Backup switches on when controls may not'
                'be written to.
                MedType = NA_Globals.DBType
                If MedType > 1 Then
                    ' The backup schedule flag is read from the store INILists names for it,
                    ' defaulting to "T". Only its first letter counts, so "Yes" is kept, while
                    ' "No" gives "N" and sets MedType to 1.
                    ListNm = DB_Access.Get_from_Lists(INILists.GetSource("Backup:UseServerSched"), "Backup", "UseServerSched", "T")
                    If ListNm.Length = 0 Then ListNm = "T"
                    ListNm = (ListNm & " ").Substring(0, 1).ToUpper
                    If Not (ListNm = "T" OrElse ListNm = "Y") Then
                        'Forcing field to read-only.
                        MedType = 1
                    End If
                End If
                ListParms.DisplayList(lst_List, 102)
                lst_code = 12
            Case 103    'Protocol Meds
                MedType = INILists.GetSource("ProtocolMeds")
                ListParms.DisplayList(lst_List, 103)
                lst_code = 5
            Case 104
                MedType = NA_Globals.DBType
                ListParms.DisplayList(lst_List, 104)
                lst_code = 7
            Case 105
                MedType = NA_Globals.DBType
                ListParms.DisplayList(lst_List, 105)
                lst_code = 12
            Case 106
                MedType = NA_Globals.DBType
                ListParms.DisplayList(lst_List, 106)
                lst_code = 50
            Case 107
                MedType = NA_Globals.DBType
                ListParms.DisplayList(lst_List, 107)
                lst_code = 10
            Case Else
                ' List numbers under 100 that have no case here still load when a name was found.
                ' Numbers of 108 and above leave ListNm empty and exit without touching the
                ' buttons.
                If ListNm.Length = 0 OrElse ListNm = "???" Then Exit Sub

        End Select
        ' Editable lists under 100 get the "(New Item)" row at index 0, which
        ' lst_List_SelectionChanged treats as the request to append a new entry.
        If lst_num < 100 Then
            If Me.lst_List.Items.Count = 0 Then
                Me.lst_List.Add_lst_Item("(New Item)")
            Else
                Me.lst_List.Insert_lst_Item(0, "(New Item)")
            End If

        Else
            Me.lbl_MedDesc.Visibility = System.Windows.Visibility.Visible
        End If

        ' MaxLength is fixed at 2000, while UndoLimit takes the per-list value chosen above.
        Me.txt_Edit.Text = "" : txt_Edit.MaxLength = 2000 : txt_Edit.UndoLimit = lst_code
        lst_List.SelectedIndex = -1
        ' Editing needs view_ok, WRITE access and either a local source (MedType 1) or a
        ' StandAlone or Administrator user.
        sub_prod = view_ok AndAlso sub_prod AndAlso (MedType = 1 OrElse CurrentUser = UserType.StandAlone OrElse CurrentUser = UserType.Administrator)

        Me.txt_Edit.IsReadOnly = Not sub_prod
        If sub_prod Then
            If Me.opt_ListType_0.IsChecked = True Then
                Me.cmd_ListDelete.Visibility = System.Windows.Visibility.Visible
                Me.cmd_ListSort.Visibility = System.Windows.Visibility.Visible
                Me.cmd_ListMoveUp.Visibility = System.Windows.Visibility.Visible
                Me.cmd_ListMoveDown.Visibility = System.Windows.Visibility.Visible
                Me.cmd_ListSave.Visibility = System.Windows.Visibility.Visible
            Else
                ' In value mode the list-editing buttons are hidden even for users who may edit,
                ' by jumping to the shared hiding code.
                GoTo NoChanges
            End If
        Else
NoChanges:  cmd_ListDelete.Visibility = System.Windows.Visibility.Hidden
            cmd_ListSort.Visibility = System.Windows.Visibility.Hidden
            cmd_ListMoveUp.Visibility = System.Windows.Visibility.Hidden
            cmd_ListMoveDown.Visibility = System.Windows.Visibility.Hidden
            cmd_ListSave.Visibility = System.Windows.Visibility.Hidden
        End If
        ' List 104 is Data_Source, which matches lst_List_SelectionChanged in showing no
        ' Local/Server origin.
        If lst_num = 104 Then
            Me.lbl_LocalServer.Content = ""
        Else
            If MedType = 1 Then
                Me.lbl_LocalServer.Content = "Local"
            Else
                Me.lbl_LocalServer.Content = "Server"
            End If
        End If
    End Sub
    Private Sub lst_CS_Elements_SelectionChanged(sender As Object, e As Controls.SelectionChangedEventArgs) Handles lst_CS_Elements.SelectionChanged
        Dim ky_indx As Integer

        ' A cleared selection reports -1 and is ignored.
        ky_indx = Me.lst_CS_Elements.SelectedIndex : If ky_indx < 0 Then Exit Sub
        SetCS_Element(ky_indx) : e.Handled = True
    End Sub
    Private Sub lv_CS_List_SelectionChanged(sender As Object, e As Controls.SelectionChangedEventArgs) Handles lv_CS_List.SelectionChanged
        ' Selection changes made by the code itself, flagged by prog_ctrl, are swallowed without
        ' updating the color-scheme fields.
        If prog_ctrl = True Then e.Handled = True : Exit Sub
        If lv_CS_List.SelectedIndex > -1 Then
            Set4SelectedCS(lv_CS_List.SelectedIndex)
            e.Handled = True
        End If
    End Sub
    Private Sub tab_CS_ColorsSub_SelectionChanged(sender As Object, e As Controls.SelectionChangedEventArgs) Handles tab_CS_ColorsSub.SelectionChanged
        'Only show the entry fields on Sub-page #2
        If Me.tab_CS_ColorsSub.SelectedItem IsNot Nothing Then
            ' The check is by TabItem Name, so renaming the second colors sub-page in the XAML
            ' would keep the input areas hidden.
            If CType(Me.tab_CS_ColorsSub.SelectedItem, TabItem).Name = "tab_Admin_Colors2" Then
                Me.sp_InpAreas.Visibility = System.Windows.Visibility.Visible
            Else
                Me.sp_InpAreas.Visibility = System.Windows.Visibility.Hidden
            End If
            e.Handled = True
        End If
    End Sub

#Region "SelFlds-related"

    Private Sub tv_SelFlds_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles tv_SelFlds.GotFocus
        Me.DisplayInfo.Text = "You can compress and expand the top level items in this list."
        ' Focusing the field tree moves the report steps to step 2.
        Me.Set_RptStepNo(2)

    End Sub
    Private Sub tv_SelFlds_PreviewLostKeyboardFocus(sender As Object, e As System.Windows.Input.KeyboardFocusChangedEventArgs) Handles tv_SelFlds.PreviewLostKeyboardFocus
        ' Selections in the tree are reset whenever it is about to lose keyboard focus.
        reset_TV_Sels()
    End Sub
    Private Sub tv_SelFlds_SelectedItemChanged(sender As Object, e As System.Windows.RoutedPropertyChangedEventArgs(Of Object)) Handles tv_SelFlds.SelectedItemChanged
        'copy the information...
        Dim ky_pointer As Integer
        '--- selected item usually first field to be selected, if copying template.
        Static busy As Boolean = False
        Dim selItm As TreeViewItem, newFld As sqlItem

        If busy Then Exit Sub
        Try
            busy = True
            ' A report must be chosen first; otherwise the window switches to the Reports tab.
            If Me.lst_Reports.SelectedItems.Count = 0 Then
                ShowMsg("First select the report that you want to create.", "Report Not Selected")
                Me.tab_Admin.SelectedItem = Me.tab_Admin_Reports
                Exit Sub
            End If

            selItm = TryCast(e.NewValue, TreeViewItem)
            If selItm Is Nothing Then Exit Sub
            If selItm.Tag Is Nothing Then Exit Sub
            If prog_ctrl Then Exit Sub

            ' Each selectable tree item's Tag holds an index into selFlds. A missing or
            ' non-numeric tag parses to -1 and nothing is copied.
            ky_pointer = ParseInt(selItm.Tag.ToString, -1)
            If ky_pointer = -1 Then Exit Sub
            newFld = selFlds.CopyItem(ky_pointer)

            ' Header items only group fields and are deselected instead of copied.
            If newFld.Type = sqlItem.sqlItemType.Header Then
                selItm.IsSelected = False
                Exit Sub
            End If
            ' The copy's UniqKey is one above the highest key already in rpt_SelFlds, so repeated
            ' picks of the same field stay distinct.
            newFld.UniqKey = 1 + rpt_SelFlds.Get_Highest_KeyNo

            'PreCondition to make adjustments to report based on user inputs.
            If newFld.TableName = "Visit_Log" AndAlso newFld.ColumnName = "Visit_Date" Then
                Dim rpt_type As String
                rpt_type = Me.lst_Reports.Get_lst_ItemsSelected
                If rpt_type.Contains("Nurse's Time") Then
                    ' For the "Nurse's Time" report, the date field loses the characters "=", ">",
                    ' "-", ":" and "^" from its comparators, so a value made only of those becomes
                    ' empty.
                    newFld.Comparators = newFld.Comparators.Replace("=", "").Replace(">", "").Replace("-", "").Replace(":", "").Replace("^", "")
                End If
            End If

            ' Set_SelectedItem adds the field and returns its row in lv_FldsList, or -1, which
            ' later skips the selection sync and set_Operation.
            ky_pointer = Set_SelectedItem(newFld, False, True)

            Try
                If Me.lv_FldsList.SelectedIndex <> ky_pointer AndAlso ky_pointer > -1 AndAlso ky_pointer < Me.lv_FldsList.Items.Count Then
                    Me.lv_FldsList.SelectedIndex = ky_pointer
                End If
                If Me.lv_FldsList.SelectedItem IsNot Nothing Then
                    Me.lv_FldsList.ScrollIntoView(Me.lv_FldsList.SelectedItem)
                End If
            Catch ex As Exception
                If uiTrace Then Put2LogFile("Admin.tv_SelFlds_SelectionChanged(1): Error - " & ex.Message)
            Finally
                ' prog_ctrl is cleared here whatever state the selection steps left it in, so
                ' later handlers are not blocked.
                prog_ctrl = False
            End Try

            'Added to reset the Relative Date and Consec Day entries appropriately once the user has selected a field.
            If ky_pointer > -1 Then set_Operation(newFld)

            Me.Set_RptStepNo(2)

        Catch ex As Exception
            Put2LogFile("Admin.tv_SelFlds_SelectedItemChanged(2): Error - " & ex.Message)
        Finally
            e.Handled = True : busy = False
        End Try
    End Sub

#End Region

End Class
