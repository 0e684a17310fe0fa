' Handles the focus and selection events of the admin window's combo boxes and list views. Each
' GotFocus handler writes a hint into DisplayInfo. The selection handlers fill the dependent value
' list for bulk assignment, update the current teacher or medication, turn a typed database
' location into a full file path, and split a packed color key into slider values. Listview_Click
' routes header clicks to ListViewSort and lv_Sort, and routes checkbox clicks by list name. The
' shared prog_ctrl flag marks changes made by code, and it is saved and restored around them.
' Option Compare Text makes every string comparison here case-insensitive, including the list-name
' Select Case blocks.
Option Compare Text

Imports NAV4_DBAcc
Imports DorvaLor
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data

Partial Public Class Admin
    Inherits Window

    ' Re-entry guards of the selection handlers below.
    Private inEditChange As Boolean, inGradeChange As Boolean, inDbLocChange As Boolean

#Region "   Control Events"

    ' this event is raised whenever one of the Assignment ComboBoxes change.
    Private Sub cbo_Assign_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles _
        cbo_Assign_0.SelectionChanged, cbo_Assign_1.SelectionChanged, cbo_Assign_2.SelectionChanged
        ' Marking the routed event handled stops it from bubbling up to parent elements.
        e.Handled = True
        Dim cntrl As ComboBox = Nothing
        ' The code treats -1 as a sender it does not recognise and does nothing. Otherwise idx
        ' tells which of the three combo boxes fired.
        Dim idx As Integer = Share_Rpts.ResolveControlIndex(sender, cntrl)
        If idx = -1 Then Exit Sub

        ' Index 0 picks the field to assign and rebuilds the value list. Indexes 1 and 2 only put
        ' today's date into the matching text box when it is blank.
        Select Case idx
            Case 0
                If cbo_Assign_0.SelectedIndex < 0 Then Exit Sub
                ' The value list is rebuilt from empty every time, so no values from the
                ' previously chosen field remain.
                cbo_Assign_Value.Items.Clear()
                Dim ndx As Integer
                ' The key of the chosen field, not its position in the list, decides which set of
                ' values is loaded.
                ndx = Get_cbo_SelectedKey(cbo_Assign_0)
                Select Case ndx
                    Case 0 ' School
                        ' The school list is copied and given a blank first entry. The "999 -
                        ' Archived" entry is appended only when the code gets -1, meaning no
                        ' match, for "999".
                        Clone_Combobox(cbo_School_No, cbo_Assign_Value)
                        Insert_cbo_Item(cbo_Assign_Value, 0, " ")
                        Dim notFound As Integer = -1
                        If notFound = Get_cbo_index(cbo_Assign_Value, "999", False, "", False) Then
                            Add_cbo_Item(cbo_Assign_Value, "999 - Archived")
                        End If
                        Exit Select
                    Case 1 ' Primary Grade Taught
                        Clone_Combobox(cbo_Grade_0, cbo_Assign_Value)
                        Exit Select
                    Case 2 ' Teacher
                        ' Each teacher item carries Teacher_Key as its item key. The final "[No
                        ' Teacher]" entry carries -1, so picking it can be told apart from any
                        ' real teacher.
                        For tIdx As Integer = 0 To (Teacherlst_All.Count - 1)
                            With Teacherlst_All(tIdx)
                                Add_cbo_Item(cbo_Assign_Value, .FullName, .Teacher_Key)
                            End With
                        Next
                        Add_cbo_Item(cbo_Assign_Value, "[No Teacher]", -1)
                        Exit Sub
                    Case 3 ' Diagnosis
                        ' The source of the diagnosis list is looked up from the name held in
                        ' customs(5), and the list is then loaded from that source.
                        Dim src As Int16 = INILists.GetSource(customs(5))
                        ndx = cbo_Load_from_INI(src, cbo_Assign_Value, customs(5))
                        Insert_cbo_Item(cbo_Assign_Value, 0, " ")
                        Exit Select
                    Case 4 ' Gender
                        Add_cbo_Item(cbo_Assign_Value, "F - Female")
                        Add_cbo_Item(cbo_Assign_Value, "M - Male")
                        Exit Select
                    ' Key 5 leaves the value list empty after the Clear above.
                    Case 5
                        Exit Sub
                    Case 6, 7, 8, 9 ' Yes/No fields
                        Add_cbo_Item(cbo_Assign_Value, "No")
                        Add_cbo_Item(cbo_Assign_Value, "Yes")
                        Exit Select
                    Case 10, 11, 12, 13 ' custom labels
                        ' Each of the four custom fields reads its list name from every second
                        ' customs slot. Key 10 uses customs(9), 11 uses customs(11), 12 uses
                        ' customs(13) and 13 uses customs(15).
                        Dim listName As String = customs(9 + (ndx - 10) * 2)
                        Dim src As Int16 = INILists.GetSource(listName)
                        ndx = cbo_Load_from_INI(src, cbo_Assign_Value, listName)
                        Insert_cbo_Item(cbo_Assign_Value, 0, " ")
                        Exit Select
                End Select
                Exit Sub
            Case 1
                ' The date is written as month without a leading zero, then a two-digit day and a
                ' two-digit year.
                If txt_Assign_0.Text.Trim.Length = 0 Then txt_Assign_0.Text = Date.Today.ToString("M/dd/yy")
            Case 2
                If txt_Assign_1.Text.Trim.Length = 0 Then txt_Assign_1.Text = Date.Today.ToString("M/dd/yy")
            Case Else
        End Select
    End Sub
    Private Sub cbo_Assign_Value_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbo_Assign_Value.GotFocus
        DisplayInfo.Text = "Pick the value you want assigned to each of the selected students."
        ' Focusing the value list also checks opt_Acts_0, which selects that action button.
        opt_Acts_0.IsChecked = True
    End Sub
    Private Sub cbo_Assign_Value_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles cbo_Assign_Value.SelectionChanged
        e.Handled = True
    End Sub
    Private Sub cbo_Edit_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbo_Edit.GotFocus
        DisplayInfo.Text = "Select from the list of valid choices."
    End Sub
    Private Sub cbo_Edit_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles cbo_Edit.SelectionChanged
        e.Handled = True
        ' The guard ignores any nested SelectionChanged raised while this one is being handled.
        ' Finally clears it on every path, including the early Exit Sub lines.
        If inEditChange = False Then
            Try
                inEditChange = True
                If cbo_Edit.SelectedIndex = -1 Then Exit Sub
                txt_Edit.Text = Get_cbo_SelectedText(cbo_Edit).Trim
                ' When prog_ctrl is set, code made the selection. The text is copied, but the edit
                ' is not processed further by txt_Edit_Proc.
                If prog_ctrl = True Then Exit Sub
                Call txt_Edit_Proc()
            Catch ex As Exception
                ' HandleError decides whether the exception goes on. When it returns True, Throw
                ' rethrows the original exception with its stack.
                rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.rEdit, 235242,
                                              "Error validating edit list.", ex,
                                              "No remedy is available.",
                                              "Admin:cbo_Edit_SelectedIndexChanged")
                If rethrow Then Throw
            Finally
                inEditChange = False
            End Try
        End If
    End Sub
    Private Sub cbo_MedType_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbo_MedType.GotFocus
        DisplayInfo.Text = "Indicate whether this is a prescription, OTC or protocol medicine."
    End Sub
    Private Sub cbo_MedType_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles cbo_MedType.SelectionChanged
        e.Handled = True
        ' When nothing is selected, Prescription becomes 0, the same value as the first list
        ' entry. Otherwise it is the selected position.
        If cbo_MedType.SelectedIndex = -1 Then
            cur_med.Prescription = 0
        Else
            cur_med.Prescription = cbo_MedType.SelectedIndex
        End If
    End Sub
    Private Sub cbo_Grade_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _
            cbo_Grade_0.GotFocus, cbo_Grade_1.GotFocus
        Dim cntrl As ComboBox = Nothing
        Dim idx As Integer = Share_Rpts.ResolveControlIndex(eventSender, cntrl)
        If idx = -1 Then Exit Sub
        ' Index 0 is the primary grade box and index 1 is the additional grade box.
        If idx = 0 Then
            DisplayInfo.Text = "Select the primary grade that the teacher teaches."
        Else
            DisplayInfo.Text = "Select an additional grade that the teacher teaches."
        End If
    End Sub
    Private Sub cbo_Grade_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles _
        cbo_Grade_0.SelectionChanged, cbo_Grade_1.SelectionChanged
        e.Handled = True
        If inGradeChange = False Then
            inGradeChange = True
            Try
                Dim ndx As Integer
                Dim cntrl As ComboBox = Nothing
                Dim idx As Integer = Share_Rpts.ResolveControlIndex(sender, cntrl)
                If idx = -1 Then Exit Sub
                ' SelectedIndex is only used to check that something is selected. The stored value
                ' is the grade number that Convert_Grade returns for the selected text.
                ndx = cntrl.SelectedIndex
                If ndx = -1 Then Exit Sub
                ndx = Convert_Grade(Get_cbo_SelectedText(cntrl).Trim)
                Select Case idx
                    Case 0
                        ' If the grade has not changed, the handler exits before DB_UpdRec, so
                        ' picking the same grade again does not write to the table.
                        If current_Teacher.Grade = ndx Then Exit Sub
                        current_Teacher.Grade = ndx
                    Case 1
                        If current_Teacher.Grade_too = ndx Then Exit Sub
                        current_Teacher.Grade_too = ndx
                    Case Else
                        Exit Sub
                End Select
                ' A single update writes the whole current_Teacher record, whichever of the two
                ' grade fields changed.
                Teacherlst_All.DB_UpdRec(current_Teacher)
            Catch ex As Exception
                rethrow = errhdlr.HandleError(Error_Handler.ErrActions.rEdit, 235243,
                                              "Error encountered while updating 'Teachers' Table.", ex,
                                              "No remedy is available.",
                                              "Admin:cbo_Grade_SelectedIndexChanged")
                If rethrow Then Throw
            Finally
                inGradeChange = False
            End Try
        End If
    End Sub
    Private Sub cbo_Teachers_GotFocus(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles _
        cbo_Teachers.GotFocus
        DisplayInfo.Text = "Select a teacher in order to change or review his/her data."
    End Sub
    Private Sub cbo_Teachers_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles _
            cbo_Teachers.SelectionChanged
        e.Handled = True
        Dim idxz As Integer = cbo_Teachers.SelectedIndex
        ' With no selection, a blank teacher for the local school is built with key -1 and an
        ' empty contact list. Its contact also gets Source_Key -1.
        If idxz = -1 Then
            current_Teacher = New Teacher
            current_Teacher.School_No = tLcl_School.School_No
            current_Teacher.Teacher_Key = -1
            current_Teacher.Contax = New ContLinks
            current_Contact = New ContLink
            current_Contact.Source_Key = -1
        Else
            current_Teacher = cbo_Teachers.Items(idxz)
            idxz = Teacherlst_All.Get_Index(current_Teacher.Teacher_Key)
            ' A selected item with a negative key is treated exactly like no selection.
            If current_Teacher.Teacher_Key < 0 Then
                current_Teacher = New Teacher
                current_Teacher.School_No = tLcl_School.School_No
                current_Teacher.Teacher_Key = -1
                current_Teacher.Contax = New ContLinks
                current_Contact = New ContLink
                current_Contact.Source_Key = -1
            Else
                ' Contact links are fetched for type "T" only when the list is still empty, so a
                ' teacher's contacts are loaded once. The "Teacher" contact is then looked up in
                ' them.
                If current_Teacher.Contax.Count = 0 Then idxz = current_Teacher.Contax.Get_Links(current_Teacher.Teacher_Key, "T")
                idxz = current_Teacher.Contax.Get_Index("Teacher")
                ' When the teacher has no "Teacher" contact yet, a new one is created and tied to
                ' the teacher's key.
                If idxz < 0 Then
                    current_Contact = New ContLink
                    current_Contact.Source_Key = current_Teacher.Teacher_Key
                Else
                    current_Contact = current_Teacher.Contax(idxz)
                End If
            End If
        End If
        ' Fill_Teacher_Info is reached on every path, after both current_Teacher and
        ' current_Contact have been set.
        Fill_Teacher_Info()
    End Sub
    Private Sub cbo_DB_Loc_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbo_DB_Loc.GotFocus
        ' fctr is 0 to 3 from the checked database option, and it stays 0 if none is checked. A
        ' networked user with backup gets 4 added. For example, opt_Databases_2 for such a user
        ' gives 6, the local-image message.
        Dim fctr As Integer
        If opt_Databases_0.IsChecked Then
            fctr = 0
        ElseIf opt_Databases_1.IsChecked Then
            fctr = 1
        ElseIf opt_Databases_2.IsChecked Then
            fctr = 2
        ElseIf opt_Databases_3.IsChecked Then
            fctr = 3
        End If
        If CurrentUser = UserType.Networked_WithBU Then fctr += 4
        Select Case fctr
            Case 0
                DisplayInfo.Text = "Enter the name and location of the file to store your database backup."
            Case 1
                DisplayInfo.Text = "Enter/Select the path and filename of the database backup to be restored."
            Case 2
                DisplayInfo.Text = "Enter the name and location of the file to store your database image."
            Case 3
                DisplayInfo.Text = "Enter/Select the path and filename of the database image to be attached."
            Case 4
                DisplayInfo.Text = "This field is not used for synchronizing your local database."
            Case 5
                DisplayInfo.Text = "This field is not used."
            Case 6
                DisplayInfo.Text = "Enter the name and location of the file to store your local database image."
            Case 7
                DisplayInfo.Text = "Enter/Select the path and filename of the local database image to be attached."
        End Select
    End Sub
    Private Sub cbo_DB_Loc_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles cbo_DB_Loc.SelectionChanged
        Dim pth As String = ""
        Dim tmp As String = "'"
        Dim fn As String = ""
        Dim ext As String = ""
        e.Handled = True
        ' Setting SelectedIndex or reloading the list below raises this event again. The guard
        ' makes that nested call do nothing, and Finally clears the guard.
        If inDbLocChange = False Then
            Try
                inDbLocChange = True
                Dim Mode As Integer
                If opt_Databases_0.IsChecked Then
                    Mode = 0
                ElseIf opt_Databases_1.IsChecked Then
                    Mode = 1
                ElseIf opt_Databases_2.IsChecked Then
                    Mode = 2
                End If
                tmp = Get_cbo_SelectedText(cbo_DB_Loc).Trim
                If tmp.Length = 0 Then Exit Sub
                ' The entry is split into path and file name, and an empty path falls back to
                ' uiAppPath_data. For example, with a path and the name "school", fn becomes
                ' "school.mdf" and tmp becomes EndDelim(pth) followed by "school.mdf".
                Call Split_PthFn(tmp, pth, fn)
                If pth.Length = 0 Then pth = uiAppPath_data
                ' A nonzero length counts as True here. A file name with no extension gets "mdf".
                If fn.Length Then
                    Call Split_FnExt(fn, tmp, ext)
                    If tmp.Length Then
                        If ext.Length = 0 Then ext = "mdf"
                    End If
                    fn = tmp & "." & ext
                End If
                tmp = EndDelim(pth) & fn
                ' The position is taken from lst_DB_Loc before the combo is reloaded from that
                ' list. The code relies on the combo's items being in the same order as the list,
                ' so rt_idx can be used as a combo index.
                Dim rt_idx = lst_DB_Loc.GetIndex(tmp)
                lst_DB_Loc.Load_cbo(cbo_DB_Loc)
                If rt_idx >= 0 Then
                    cbo_DB_Loc.SelectedIndex = rt_idx
                Else
                    Add_cbo_Item(cbo_DB_Loc, tmp)
                    cbo_DB_Loc.SelectedIndex = cbo_DB_Loc.Items.Count - 1
                End If
            Catch ex As Exception
                rethrow = errhdlr.HandleError(Error_Handler.ErrActions.rEdit, 235241,
                                              "Error encountered while validating database location.", ex,
                                              "No remedy is available.",
                                              "Admin:cbo_DB_Loc_SelectionChanged")
                If rethrow Then Throw
            Finally
                inDbLocChange = False
            End Try
        End If
    End Sub
    Private Sub cbo_MoveGrade_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbo_MoveGrade.GotFocus
        DisplayInfo.Text = "This is the grade that you want to archive in your database."
    End Sub
    Private Sub cbo_MoveGrade_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) Handles cbo_MoveGrade.SelectionChanged
        e.Handled = True
    End Sub
    Private Sub cbo_NamedColors_GotFocus(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) _
        Handles cbo_NamedColors.GotFocus
        DisplayInfo.Text = "Select from the list the color that you want to try."
    End Sub
    ''' <summary>
    ''' The user selects one of the named Colors from the cbo_NamedColors list, 
    ''' This will cause the sliders to change their values, 
    ''' the colors change on the corresponding cmd_Swatch control.
    ''' </summary>
    Private Sub cbo_NamedColors_SelectionChanged(ByVal sender As Object, ByVal e As SelectionChangedEventArgs) _
        Handles cbo_NamedColors.SelectionChanged
        ' prog_ctrl is saved, forced True while the sliders are set, and restored in Finally, even
        ' on error. This lets code that checks prog_ctrl see these slider changes as made by code.
        Dim prog_hld As Boolean = prog_ctrl
        Try
            e.Handled = True
            Dim clr_Val As Integer = Get_cbo_SelectedKey(cbo_NamedColors)
            ' -1 from Get_cbo_SelectedKey means no usable key, so the sliders stay as they are.
            If clr_Val = -1 Then Exit Sub
            prog_ctrl = True
            ' The key packs red + green*256 + blue*65536. For example, 1971210 gives red 1971210
            ' Mod 256 = 10, green (1971210 Mod 65536) \ 256 = 5130 \ 256 = 20, and blue 1971210 \
            ' 65536 = 30.
            sldr_ClrSchemeRedPart.Value = clr_Val Mod 256
            sldr_ClrSchemeGreenPart.Value = (clr_Val Mod 65536) \ 256
            sldr_ClrSchemeBluePart.Value = clr_Val \ 65536
        Catch ex As Exception
            ' Errors here are only logged, not passed on.
            Put2LogFile("Admin.cbo_NamedColors_SelectionChanged: Error - " & ex.Message)
        Finally
            prog_ctrl = prog_hld
        End Try
    End Sub
    Private Sub Listview_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        If (e.Source IsNot Nothing) Then
            ' The click is routed by the type name of the element actually clicked: a column
            ' header, a button, or a checkbox.
            Dim typ As String = e.OriginalSource.GetType.ToString
            If (typ.EndsWith("GridViewColumnHeader")) Then
                CType(sender, ListView).Tag = "" ' this is not currently being used
                ListViewSort(sender, e)
            ElseIf typ.EndsWith(".Button") Then
                If CType(e.OriginalSource, Button).Name = "cmd_lv_Header_ChkTab_Template" Then
                    set_FldValues(-1) ' We'll call set_FldValues to fill itself in.
                Else
                    ' A space is appended before taking the first character, so empty button
                    ' content gives " " and falls to Case Else instead of throwing.
                    typ = (CType(e.OriginalSource, Button).Content.ToString & " ").Substring(0, 1)
                    ' Each click moves the button through three characters in a cycle: 249, then
                    ' 233 (ascending), then 234 (descending), then back to 249 (no sort). The
                    ' bound record's Column0 is kept equal to the button. The report field is
                    ' found by Column1, and the code treats -1 as not found.
                    Select Case typ
                        Case ChrW(249)
                            CType(e.OriginalSource, Button).Content = ChrW(233)
                            Dim dr As dispAuxRec = CType(e.OriginalSource, Button).DataContext
                            dr.Column0 = ChrW(233)
                            Dim i = rpt_SelFlds.Find_Index(dr.Column1)
                            If i > -1 Then rpt_SelFlds(i).SortDirection = "ascending"
                        Case ChrW(233)
                            CType(e.OriginalSource, Button).Content = ChrW(234)
                            Dim dr As dispAuxRec = CType(e.OriginalSource, Button).DataContext
                            dr.Column0 = ChrW(234)
                            Dim i = rpt_SelFlds.Find_Index(dr.Column1)
                            If i > -1 Then rpt_SelFlds(i).SortDirection = "descending"
                        Case ChrW(234)
                            CType(e.OriginalSource, Button).Content = ChrW(249)
                            Dim dr As dispAuxRec = CType(e.OriginalSource, Button).DataContext
                            dr.Column0 = ChrW(249)
                            Dim i = rpt_SelFlds.Find_Index(dr.Column1)
                            If i > -1 Then rpt_SelFlds(i).SortDirection = ""
                        Case Else
                            ' Any other content only moves focus. SortList below still runs.
                            chk_MinimalData.Focus()
                    End Select
                    ' The selected report fields are re-sorted after every change of direction.
                    rpt_SelFlds.SortList()
                End If
            ElseIf typ.EndsWith("CheckBox") Then
                typ = CType(sender, ListView).Name
                Select Case typ
                    Case "lv_Grades"
                        Call WriteGrades2Table()
                    Case "lv_Schools"
                        Dim selectedItem = CType((CType(e.OriginalSource, CheckBox)).DataContext, dispSimpleItem)
                        Call procSchoolChange(selectedItem)
                        ' After the school change is processed, the list is re-sorted so checked
                        ' schools come first.
                        Call lv_Sort(lv_Schools, "Put_Checks2Top")
                    Case "lv_fldValues"
                        Dim C_BX As CheckBox = e.OriginalSource
                        If C_BX.Name = "chk_lv_Header" Then ' if it is this one then we must do what it was clicked to do,
                            Dim IsCHKed As Boolean = C_BX.IsChecked ' if value = true, Set all chk_lv_fldValues to true 
                            For rec As Integer = 0 To disp_SL_fldValues.Count - 1 ' else, set all chk_lv_fldValues to false
                                disp_SL_fldValues(rec).IsChecked = IsCHKed
                            Next
                        End If
                        ' Update_FldValues runs for every checkbox click in this list, whether on
                        ' the header checkbox or on a row.
                        Call Update_FldValues()
                        C_BX = Nothing
                    Case "lv_CS_List"
                        Dim selectedItem = CType((CType(e.OriginalSource, CheckBox)).DataContext, dispSimpleItem)
                        ' The clicked item is found in disp_SL_CS_List by its text. Set4SelectedCS
                        ' is called only when the code gets a position other than -1.
                        Dim Prv_ndx = disp_SL_CS_List.Get_Index(selectedItem.Text)
                        If Prv_ndx > -1 Then
                            Call Set4SelectedCS(Prv_ndx)
                        End If

                        Call lv_Sort(lv_CS_List, "Put_Checks2Top")
                        Call Put_InUseList()
                    Case "lv_CS_Fonts"
                        Dim selectedItem As dispSimpleItem = CType((CType(e.OriginalSource, CheckBox)).DataContext, dispSimpleItem)
                        ' Checking a font clears every other font and checks and selects only that
                        ' one, then stores it in CS_Current. Unchecking the current font checks it
                        ' again, so the list keeps its single checked font.
                        If selectedItem.IsChecked = True Then
                            ' deselect all
                            For rec As Integer = 0 To disp_SL_CS_Fonts.Count - 1
                                disp_SL_CS_Fonts(rec).IsChecked = False
                                disp_SL_CS_Fonts(rec).IsSelected = False
                            Next
                            selectedItem.IsChecked = True
                            selectedItem.IsSelected = True
                            disp_SL_CS_Fonts.SortByChecked()
                            CS_Current.CS_Font = selectedItem.Text
                            Call Update_ClrTab_Colors(11)
                        Else
                            selectedItem.IsChecked = True
                        End If
                        ' Setting ItemsSource to Nothing and back makes the ListView rebuild its
                        ' rows from the list, showing the new check states and order.
                        lv_CS_Fonts.ItemsSource = Nothing
                        lv_CS_Fonts.ItemsSource = disp_SL_CS_Fonts
                End Select
            End If
        End If
        ' The click is marked handled only after all routing above has run.
        e.Handled = True
    End Sub

#End Region

#Region "   Sort SL_Items by Col (all) - only a couple of lists has need of this"

    ''' <summary>
    ''' When e is Nothing, nothing happens.
    ''' </summary>
    Private Sub ListViewSort(ByVal sender As Object, ByVal e As RoutedEventArgs)
        If (e Is Nothing) Then
        Else
            Dim ch As GridViewColumnHeader = TryCast(e.OriginalSource, GridViewColumnHeader)
            If (ch IsNot Nothing) Then
                Dim lstView As ListView = TryCast(sender, ListView)
                If (lstView Is Nothing) Then Exit Sub

                ' These three lists are sorted by Text first and then with "Put_Checks2Top", so
                ' checked items end up at the top.
                If lstView.Name = "lv_Schools" OrElse
                    lstView.Name = "lv_fldValues" OrElse
                    lstView.Name = "lv_CS_Fonts" Then
                    Call lv_Sort(lstView, "Text")
                    Call lv_Sort(lstView, "Put_Checks2Top")
                Else
                    ' Other lists sort by the property path of the clicked column's
                    ' DisplayMemberBinding. A column without a plain Binding only beeps.
                    Dim b As Binding = TryCast(ch.Column.DisplayMemberBinding, Binding)
                    If (b Is Nothing) Then
                        Call SoundBeep()
                    Else
                        Call lv_Sort(lstView, b.Path.Path)
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' The ListView's name chooses the display list to sort. Because of Option Compare Text,
    ''' "lv_FldValues" also matches "lv_fldValues" used elsewhere. An unknown name beeps but is
    ''' still refreshed.
    ''' </summary>
    Private Sub lv_Sort(ByRef lv As ListView, ByRef colName As String)
        Select Case lv.Name
            Case "lv_FldsList"
                disp_FldsList.SortByField(colName, False)
            Case "lv_FldValues"
                disp_SL_fldValues.SortByField(colName, False)
            Case "lv_CS_Fonts"
                disp_SL_CS_Fonts.SortByField(colName, False)
            Case "lv_Schools"
                disp_SL_Schools.SortByField(colName, False)
            Case "lv_CS_List"
                disp_SL_CS_List.SortByField(colName, False)
            Case Else
                Call SoundBeep()
        End Select
        ' Refresh makes the view read the reordered list again.
        lv.Items.Refresh()
    End Sub

#End Region

#Region "   Handle Enter events"

    Private Sub lv_GotFocus(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles _
        lv_Grades.GotFocus, lv_CS_List.GotFocus, lv_CS_Fonts.GotFocus
        Dim typ As String = CType(eventSender, ListView).Name
        ' prog_ctrl is held True while these selections are set and is restored in Finally. Any
        ' exception is caught and ignored.
        Dim prog_hld As Boolean = prog_ctrl
        Try
            prog_ctrl = True
            If typ = "lv_Grades" Then
                DisplayInfo.Text = "Select the grades that are taught in your school."
                If lv_Grades.Items.Count > 0 Then lv_Grades.SelectedIndex = 0
            ElseIf typ = "lv_CS_List" Then
                DisplayInfo.Text = "Highlight a line to review/edit; check it to use as a color scheme."
                ' The scheme list keeps an existing selection and selects the first row only when
                ' nothing is selected. The grade and font lists always move to their first row.
                If lv_CS_List.Items.Count > 0 AndAlso lv_CS_List.SelectedIndex = -1 Then lv_CS_List.SelectedIndex = 0
            ElseIf typ = "lv_CS_Fonts" Then
                DisplayInfo.Text = "Select the font that you want to use with this color scheme."
                If lv_CS_Fonts.Items.Count > 0 Then lv_CS_Fonts.SelectedIndex = 0
            End If
        Catch ex As Exception
        Finally
            prog_ctrl = prog_hld
        End Try
    End Sub

#End Region

End Class
