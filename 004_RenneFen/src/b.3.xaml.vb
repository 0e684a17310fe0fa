' Sets how a report field's filter is edited in the admin window: when the user picks an
' operation, the handler loads the field's stored selection, shows only the input controls that
' suit that operation and data type, and turns the stored value into display text. It then puts
' the chosen operator symbol first in the item's comparator string, saves the new display text
' into the item, rebuilds the row's display column and refreshes the fields list. The prog_ctrl
' flag is saved, raised while the reverse checkbox is set from code, and then put back. A second
' handler gives help text and checks the matching action option when one of the three assignment
' combo boxes gets focus. Option Compare Text makes the = and Select Case string tests here
' case-insensitive, but .NET methods such as Contains and StartsWith still compare by case.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.Windows.Controls
Imports DorvaLor.Share_Rpts
Imports NAV4_DBAcc.CntrlHelpers
Imports ProjStuf.NA_Globals

Partial Public Class Admin
    Inherits System.Windows.Window



#Region "'Part of Selectors"

    ''' <summary>
    ''' Runs each time the operation combo changes. The ComboBoxItem Tag picks the operation: 0
    ''' equals, 2 less-than, 3 greater-than, 4 between, 5 like, 6 text contains, 7 in, 8 exists, 9
    ''' sort only, 13 from the start date, and 14 the year before the start date. Any other tag,
    ''' including 1 or 10 to 12, hides every input control and exits without changing the item.
    ''' </summary>
    Private Sub cbo_FldOperation_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles cbo_FldOperation.SelectionChanged

        ' Holds the one-character operator chosen below. It is put at the front of
        ' SelItem.Comparators at the end.
        Dim sqlComparitor As String = ""
        ' Holds the text stored back into SelItem.DataSelected. For range cases it also holds the
        ' lower part that ParseBetween returns.
        Dim DisplayString As String = ""
        ' Gets the upper part of a range from ParseBetween. It also holds the computed end date in
        ' cases 13 and 14.
        Dim strTemp As String = ""

        Dim AllowSortKey As Boolean
        Dim prev_prog_ctrl As Boolean
        Dim SelItem As DorvaLor.sqlItem
        Dim fldRecord As New dispAuxRec
        Dim cb_index As Integer = cbo_FldOperation.SelectedIndex
        Dim RptIndex As Integer
        Dim btn_index As Integer

        ' Marks the routed event handled so it does not bubble up to parent elements.
        e.Handled = True
        ' An index of -1 means the selection was cleared, so there is nothing to apply.
        If cb_index = -1 Then Exit Sub

        ' The current flag is saved so the Finally block below can put back this value, not just
        ' False.
        prev_prog_ctrl = prog_ctrl

        ' The item comes in through Get_SelectionData. It returns False when there is no current
        ' field selection, and then nothing is changed.
        SelItem = New DorvaLor.sqlItem(-1) 'get an empty item with nothing null
        If Not Get_SelectionData(fldRecord, SelItem) Then Exit Sub

        ' A "^" in Comparators means the field can be sorted. Sorting is allowed only if a report
        ' is selected and allowSort accepts this table and column for that report's key.
        If SelItem.Comparators.Contains("^") Then
            RptIndex = lst_Reports.SelectedIndex
            If RptIndex = -1 Then
                AllowSortKey = False
            Else
                btn_index = Get_lst_ItemKey(lst_Reports, RptIndex)
                AllowSortKey = allowSort(btn_index, SelItem.TableName, SelItem.ColumnName)
                ' The empty Then branch leaves AllowSortKey True. Only the refused case needs more
                ' work.
                If AllowSortKey Then
                Else
                    AllowSortKey = False
                    ' The text is upper-cased first because Contains compares by case. A sort-only
                    ' field that the report may not sort has no use, so it is removed from both
                    ' the selection collection and the display list, and the handler stops.
                    If SelItem.DisplayText.ToUpper.Contains("SORT ONLY") Then
                        rpt_SelFlds.Remove(SelItem)
                        disp_FldsList.Remove(fldRecord)
                        Exit Sub
                    End If
                End If
            End If
        Else
            AllowSortKey = False
        End If
        ' The row is enabled only when sorting is allowed for the selected report.
        fldRecord.IsEnabled = AllowSortKey

        ' A "~" in Comparators lets the user reverse the selection. Several cases below hide the
        ' checkbox again when the chosen operation cannot use it.
        If SelItem.Comparators.Contains("~") Then
            chk_ReverseSel.Visibility = System.Windows.Visibility.Visible
        Else
            chk_ReverseSel.Visibility = System.Windows.Visibility.Collapsed
        End If

        Select Case DirectCast(cbo_FldOperation.Items(cb_index), ComboBoxItem).Tag.ToString
            Case "0"   'equals
                sqlComparitor = "="

                ' Equals is the only operation that handles logical fields. Each type shows one
                ' input and collapses the others, and the Tag tells later code how to read the
                ' typed text.
                Select Case SelItem.DataType
                    Case DorvaLor.sqlItem.sqlItemDataType.DT_Logical   'for logicals only the Equals items are used
                        chk_ReverseSel.Visibility = System.Windows.Visibility.Collapsed
                        txt_FldText0.Visibility = System.Windows.Visibility.Collapsed
                        sp_Between.Visibility = System.Windows.Visibility.Collapsed
                        sp_YandN.Visibility = System.Windows.Visibility.Visible
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        ' StartsWith is case-sensitive, so only a stored value that begins with a
                        ' capital N shows as No. A lowercase value, an empty value or any other
                        ' value shows as Yes.
                        If SelItem.DataSelected.StartsWith("N") Then
                            DisplayString = "No"
                            opt_FldNo.IsChecked = True
                        Else
                            DisplayString = "Yes"
                            opt_FldYes.IsChecked = True
                        End If
                    Case DorvaLor.sqlItem.sqlItemDataType.DT_Date
                        txt_FldText0.Visibility = System.Windows.Visibility.Visible
                        sp_Between.Visibility = System.Windows.Visibility.Collapsed
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        ' ParseBetween splits the stored text into DisplayString and strTemp. Only
                        ' the first part goes into the single text box here.
                        Call ParseBetween(SelItem.DataSelected, DisplayString, strTemp)
                        txt_FldText0.Text = DisplayString
                        txt_FldText0.Tag = "Date"

                    Case DorvaLor.sqlItem.sqlItemDataType.DT_Numeric
                        txt_FldText0.Visibility = System.Windows.Visibility.Visible
                        sp_Between.Visibility = System.Windows.Visibility.Collapsed
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        Call ParseBetween(SelItem.DataSelected, DisplayString, strTemp)
                        txt_FldText0.Text = DisplayString
                        txt_FldText0.Tag = "Number"

                    Case DorvaLor.sqlItem.sqlItemDataType.DT_Unknown, DorvaLor.sqlItem.sqlItemDataType.DT_String, DorvaLor.sqlItem.sqlItemDataType.DT_Guid
                        txt_FldText0.Visibility = System.Windows.Visibility.Visible
                        sp_Between.Visibility = System.Windows.Visibility.Collapsed
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        ' A range is parsed only when there is exactly one dash. A GUID has four
                        ' dashes, so it is shown whole, not split.
                        If Count_Chars(SelItem.DataSelected, "-") = 1 Then
                            Call ParseBetween(SelItem.DataSelected, DisplayString, strTemp)
                        Else
                            DisplayString = SelItem.DataSelected
                            ' The Exists marker is blanked so it never shows up as a value the
                            ' user typed. The test is case-insensitive.
                            If DisplayString.Trim.ToUpper = "EXISTS" Then DisplayString = ""
                        End If
                        txt_FldText0.Text = DisplayString
                        txt_FldText0.Tag = "Text"

                    Case DorvaLor.sqlItem.sqlItemDataType.DT_Time
                        txt_FldText0.Visibility = System.Windows.Visibility.Visible
                        sp_Between.Visibility = System.Windows.Visibility.Collapsed
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        Call ParseBetween(SelItem.DataSelected, DisplayString, strTemp)
                        txt_FldText0.Text = DisplayString
                        txt_FldText0.Tag = "Time"

                    ' Types not listed here cannot use equals. All inputs are hidden and the item
                    ' stays unchanged.
                    Case Else
                        txt_FldText0.Visibility = System.Windows.Visibility.Collapsed
                        sp_Between.Visibility = System.Windows.Visibility.Collapsed
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        chk_ReverseSel.Visibility = System.Windows.Visibility.Collapsed
                        Exit Sub

                End Select


            Case "2"   ' less-than-equals
                ' The tag comment says less-than-equals, but the operator stored is "<". The
                ' display becomes an open range with an upper bound only.
                sqlComparitor = "<"
                Select Case SelItem.DataType
                    Case DorvaLor.sqlItem.sqlItemDataType.DT_Date
                        txt_FldText0.Visibility = System.Windows.Visibility.Visible
                        sp_Between.Visibility = System.Windows.Visibility.Collapsed
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        Call ParseBetween(SelItem.DataSelected, DisplayString, strTemp)
                        ' If the stored value had only an upper part, such as " - 100", the first
                        ' part comes back blank and the second part is used. So a value carried
                        ' over from another range still fills the box.
                        If DisplayString.Trim.Length = 0 AndAlso strTemp.Trim.Length > 0 Then DisplayString = strTemp
                        txt_FldText0.Text = DisplayString
                        ' This turns the value into a range with no lower bound. For example, 100
                        ' becomes " - 100", and that text is stored as DataSelected.
                        DisplayString = " - " & DisplayString
                        txt_FldText0.Tag = "Date"

                    Case DorvaLor.sqlItem.sqlItemDataType.DT_Numeric
                        txt_FldText0.Visibility = System.Windows.Visibility.Visible
                        sp_Between.Visibility = System.Windows.Visibility.Collapsed
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        Call ParseBetween(SelItem.DataSelected, DisplayString, strTemp)
                        If DisplayString.Trim.Length = 0 AndAlso strTemp.Trim.Length > 0 Then DisplayString = strTemp
                        txt_FldText0.Text = DisplayString
                        DisplayString = " - " & DisplayString
                        txt_FldText0.Tag = "Number"

                    Case DorvaLor.sqlItem.sqlItemDataType.DT_String
                        txt_FldText0.Visibility = System.Windows.Visibility.Visible
                        sp_Between.Visibility = System.Windows.Visibility.Collapsed
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        ' Same dash rule as in equals. Exactly one dash means the text is read as
                        ' a range, and any other count means it is kept whole, with EXISTS
                        ' blanked.
                        If Count_Chars(SelItem.DataSelected, "-") = 1 Then
                            Call ParseBetween(SelItem.DataSelected, DisplayString, strTemp)
                        Else
                            DisplayString = SelItem.DataSelected
                            If DisplayString.Trim.ToUpper = "EXISTS" Then DisplayString = ""
                        End If
                        If DisplayString.Trim.Length = 0 AndAlso strTemp.Trim.Length > 0 Then DisplayString = strTemp  'there was a dash
                        txt_FldText0.Text = DisplayString
                        ' The string case ends the same way as the date, number and time cases, so
                        ' the stored text always has the leading " - ".
                        DisplayString = " - " & DisplayString
                        txt_FldText0.Tag = "Text"

                    Case DorvaLor.sqlItem.sqlItemDataType.DT_Time
                        txt_FldText0.Visibility = System.Windows.Visibility.Visible
                        sp_Between.Visibility = System.Windows.Visibility.Collapsed
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        Call ParseBetween(SelItem.DataSelected, DisplayString, strTemp)
                        If DisplayString.Trim.Length = 0 AndAlso strTemp.Trim.Length > 0 Then DisplayString = strTemp
                        txt_FldText0.Text = DisplayString
                        DisplayString = " - " & DisplayString
                        txt_FldText0.Tag = "Time"

                    Case Else
                        chk_ReverseSel.Visibility = System.Windows.Visibility.Collapsed
                        txt_FldText0.Visibility = System.Windows.Visibility.Collapsed
                        sp_Between.Visibility = System.Windows.Visibility.Collapsed
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        Exit Sub

                End Select


            Case "3"   'greater than equals
                ' Greater-than mirrors the less-than branch. The value becomes the lower bound of
                ' a range with no upper end.
                sqlComparitor = ">"
                Select Case SelItem.DataType
                    Case DorvaLor.sqlItem.sqlItemDataType.DT_Date
                        txt_FldText0.Visibility = System.Windows.Visibility.Visible
                        sp_Between.Visibility = System.Windows.Visibility.Collapsed
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        Call ParseBetween(SelItem.DataSelected, DisplayString, strTemp)
                        ' If only an upper part was stored, for example " - 50", it is moved into
                        ' the box. The box then holds 50 and the stored text becomes "50 - ".
                        If DisplayString.Trim.Length = 0 AndAlso strTemp.Trim.Length > 0 Then DisplayString = strTemp 'there was a dash
                        txt_FldText0.Text = DisplayString
                        ' The trailing dash marks the open upper end. For example, 100 becomes
                        ' "100 - ".
                        DisplayString = DisplayString & " - "
                        txt_FldText0.Tag = "Date"

                    Case DorvaLor.sqlItem.sqlItemDataType.DT_Numeric
                        txt_FldText0.Visibility = System.Windows.Visibility.Visible
                        sp_Between.Visibility = System.Windows.Visibility.Collapsed
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        Call ParseBetween(SelItem.DataSelected, DisplayString, strTemp)
                        If DisplayString.Trim.Length = 0 AndAlso strTemp.Trim.Length > 0 Then DisplayString = strTemp 'there was a dash
                        txt_FldText0.Text = DisplayString
                        DisplayString = DisplayString & " - "
                        txt_FldText0.Tag = "Number"

                    Case DorvaLor.sqlItem.sqlItemDataType.DT_String
                        txt_FldText0.Visibility = System.Windows.Visibility.Visible
                        sp_Between.Visibility = System.Windows.Visibility.Collapsed
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        If Count_Chars(SelItem.DataSelected, "-") = 1 Then
                            Call ParseBetween(SelItem.DataSelected, DisplayString, strTemp)
                        Else
                            DisplayString = SelItem.DataSelected
                            If DisplayString.Trim.ToUpper = "EXISTS" Then DisplayString = ""
                        End If
                        If DisplayString.Trim.Length = 0 AndAlso strTemp.Trim.Length > 0 Then DisplayString = strTemp 'there was a dash
                        txt_FldText0.Text = DisplayString
                        DisplayString = DisplayString & " - "
                        txt_FldText0.Tag = "Text"

                    Case DorvaLor.sqlItem.sqlItemDataType.DT_Time
                        txt_FldText0.Visibility = System.Windows.Visibility.Visible
                        sp_Between.Visibility = System.Windows.Visibility.Collapsed
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        Call ParseBetween(SelItem.DataSelected, DisplayString, strTemp)
                        If DisplayString.Trim.Length = 0 AndAlso strTemp.Trim.Length > 0 Then DisplayString = strTemp 'there was a dash
                        txt_FldText0.Text = DisplayString
                        DisplayString = DisplayString & " - "
                        txt_FldText0.Tag = "Time"

                    Case Else
                        chk_ReverseSel.Visibility = System.Windows.Visibility.Collapsed
                        txt_FldText0.Visibility = System.Windows.Visibility.Collapsed
                        sp_Between.Visibility = System.Windows.Visibility.Collapsed
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        Exit Sub
                End Select


            Case "4"   'between
                ' Between shows the two-box panel. The two parts from ParseBetween fill the From
                ' and To boxes.
                sqlComparitor = "-"
                Select Case SelItem.DataType
                    Case DorvaLor.sqlItem.sqlItemDataType.DT_Date
                        txt_FldText0.Visibility = System.Windows.Visibility.Collapsed
                        sp_Between.Visibility = System.Windows.Visibility.Visible
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        Call ParseBetween(SelItem.DataSelected, DisplayString, strTemp)
                        txt_FldText1.Text = DisplayString
                        txt_FldText1.Tag = "Date"
                        txt_FldText2.Text = strTemp
                        txt_FldText2.Tag = "Date"
                        ' The stored text is put back unchanged. Only the boxes show the split
                        ' parts, so the item keeps its original range string.
                        DisplayString = SelItem.DataSelected

                    Case DorvaLor.sqlItem.sqlItemDataType.DT_Numeric
                        txt_FldText0.Visibility = System.Windows.Visibility.Collapsed
                        sp_Between.Visibility = System.Windows.Visibility.Visible
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        Call ParseBetween(SelItem.DataSelected, DisplayString, strTemp)
                        txt_FldText1.Text = DisplayString
                        txt_FldText1.Tag = "Number"
                        txt_FldText2.Text = strTemp
                        txt_FldText2.Tag = "Number"
                        DisplayString = SelItem.DataSelected

                    Case DorvaLor.sqlItem.sqlItemDataType.DT_String
                        txt_FldText0.Visibility = System.Windows.Visibility.Collapsed
                        sp_Between.Visibility = System.Windows.Visibility.Visible
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        ' With no single dash, strTemp stays empty. The To box is then blank and
                        ' the whole value goes in the From box.
                        If Count_Chars(SelItem.DataSelected, "-") = 1 Then
                            Call ParseBetween(SelItem.DataSelected, DisplayString, strTemp)
                        Else
                            DisplayString = SelItem.DataSelected
                            If DisplayString.Trim.ToUpper = "EXISTS" Then DisplayString = ""
                        End If
                        txt_FldText1.Text = DisplayString
                        txt_FldText1.Tag = "Text"
                        txt_FldText2.Text = strTemp
                        txt_FldText2.Tag = "Text"
                        DisplayString = SelItem.DataSelected

                    Case DorvaLor.sqlItem.sqlItemDataType.DT_Time
                        txt_FldText0.Visibility = System.Windows.Visibility.Collapsed
                        sp_Between.Visibility = System.Windows.Visibility.Visible
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        Call ParseBetween(SelItem.DataSelected, DisplayString, strTemp)
                        txt_FldText1.Text = DisplayString
                        txt_FldText1.Tag = "Time"
                        txt_FldText2.Text = strTemp
                        txt_FldText2.Tag = "Time"
                        DisplayString = SelItem.DataSelected

                    Case Else
                        chk_ReverseSel.Visibility = System.Windows.Visibility.Collapsed
                        txt_FldText0.Visibility = System.Windows.Visibility.Collapsed
                        sp_Between.Visibility = System.Windows.Visibility.Collapsed
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        Exit Sub

                End Select


            Case "5"   'like
                ' Like is offered only for strings, unknown types and GUIDs. Every other type
                ' hides all inputs and exits.
                sqlComparitor = "%"
                Select Case SelItem.DataType
                    Case DorvaLor.sqlItem.sqlItemDataType.DT_String
                        txt_FldText0.Visibility = System.Windows.Visibility.Visible
                        sp_Between.Visibility = System.Windows.Visibility.Collapsed
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        If Count_Chars(SelItem.DataSelected, "-") = 1 Then
                            Call ParseBetween(SelItem.DataSelected, DisplayString, strTemp)
                        Else
                            DisplayString = SelItem.DataSelected
                            If DisplayString.Trim.ToUpper = "EXISTS" Then DisplayString = ""
                        End If
                        txt_FldText0.Text = DisplayString
                        txt_FldText0.Tag = "Text"

                    Case DorvaLor.sqlItem.sqlItemDataType.DT_Unknown, DorvaLor.sqlItem.sqlItemDataType.DT_Guid
                        txt_FldText0.Visibility = System.Windows.Visibility.Visible
                        sp_Between.Visibility = System.Windows.Visibility.Collapsed
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        ' Here ParseBetween runs on unknown and GUID values whatever their dash
                        ' count, unlike the string branch just above.
                        Call ParseBetween(SelItem.DataSelected, DisplayString, strTemp)
                        txt_FldText0.Text = DisplayString
                        txt_FldText0.Tag = "Text"

                    Case Else
                        chk_ReverseSel.Visibility = System.Windows.Visibility.Collapsed
                        txt_FldText0.Visibility = System.Windows.Visibility.Collapsed
                        sp_Between.Visibility = System.Windows.Visibility.Collapsed
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        Exit Sub


                End Select

            Case "6" 'spanning string (text contains)
                ' Text-contains is stored with the "[" operator and uses the single text box only
                ' for strings.
                sqlComparitor = "["
                Select Case SelItem.DataType
                    Case DorvaLor.sqlItem.sqlItemDataType.DT_String 'only strings make sense here
                        txt_FldText0.Visibility = System.Windows.Visibility.Visible
                        sp_Between.Visibility = System.Windows.Visibility.Collapsed
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        If Count_Chars(SelItem.DataSelected, "-") = 1 Then
                            Call ParseBetween(SelItem.DataSelected, DisplayString, strTemp)
                        Else
                            DisplayString = SelItem.DataSelected
                            If DisplayString.Trim.ToUpper = "EXISTS" Then DisplayString = ""
                        End If
                        txt_FldText0.Text = DisplayString
                        txt_FldText0.Tag = "Text"
                    Case Else
                        chk_ReverseSel.Visibility = System.Windows.Visibility.Collapsed
                        txt_FldText0.Visibility = System.Windows.Visibility.Collapsed
                        sp_Between.Visibility = System.Windows.Visibility.Collapsed
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        Exit Sub
                End Select

            Case "7"   'in
                ' In replaces the text box with the value list. Fill_SelList is given this item
                ' before the list is updated and set to index 0.
                sqlComparitor = "{"
                Select Case SelItem.DataType
                    Case DorvaLor.sqlItem.sqlItemDataType.DT_Unknown, DorvaLor.sqlItem.sqlItemDataType.DT_Guid
                        txt_FldText0.Visibility = System.Windows.Visibility.Collapsed
                        sp_Between.Visibility = System.Windows.Visibility.Collapsed
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Visible
                        Call Fill_SelList(SelItem)
                        Call Update_FldValues()
                        Call set_FldValues(0)
                        DisplayString = SelItem.DataSelected
                        ' Marker texts are cleared so that only real chosen values stay in
                        ' DataSelected. Option Compare Text makes these matches case-insensitive.
                        If DisplayString = "Sort only" OrElse DisplayString = "Exists" Then DisplayString = ""
                    Case Else 'NOT POSSIBLE
                        chk_ReverseSel.Visibility = System.Windows.Visibility.Collapsed
                        txt_FldText0.Visibility = System.Windows.Visibility.Collapsed
                        sp_Between.Visibility = System.Windows.Visibility.Collapsed
                        sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                        lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                        Exit Sub
                End Select


            Case "8"   'exists
                ' Exists needs no input, so all value controls are hidden. The fixed text "Exists"
                ' is stored. The reverse checkbox keeps the visibility set from the "~" test
                ' above.
                sqlComparitor = ":"
                txt_FldText0.Visibility = System.Windows.Visibility.Collapsed
                sp_Between.Visibility = System.Windows.Visibility.Collapsed
                sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                DisplayString = "Exists"
            Case "9"  'sort only
                sqlComparitor = "^"
                chk_ReverseSel.Visibility = System.Windows.Visibility.Collapsed
                txt_FldText0.Visibility = System.Windows.Visibility.Collapsed
                sp_Between.Visibility = System.Windows.Visibility.Collapsed
                sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                ' A field with no sort position yet (below 1) goes after the highest number in
                ' use. If the highest is 3, this field gets 4.
                If SelItem.SortOrder < 1 Then
                    SelItem.SortOrder = rpt_SelFlds.Get_Highest_SortNo + 1
                End If
                SelItem.SortDirection = "ascending"
                DisplayString = "Sort only"
                ' If Column0 holds neither of the two marker characters, it is set to the first
                ' one. A row that already holds the second keeps it.
                If fldRecord.Column0 <> ChrW(&HE9) AndAlso fldRecord.Column0 <> ChrW(&HEA) Then
                    fldRecord.Column0 = ChrW(&HE9)
                End If
            ' Works from the global StartDate. Dates are written as M/dd/yy: month with no leading
            ' zero, two-digit day, two-digit year.
            Case "13" 'greater than start date
                sqlComparitor = ">"
                txt_FldText0.Visibility = System.Windows.Visibility.Collapsed
                sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                ' Only the DEFERRAL_DATE column (matched without regard to case) gets a closed
                ' one-year range, stored as a between. Every other column gets an open range that
                ' starts at the start date.
                If SelItem.ColumnName.ToUpper = "DEFERRAL_DATE" Then
                    sqlComparitor = "-"
                    Dim n As Date = ProjStuf.NA_Globals.StartDate
                    DisplayString = n.ToString("M/dd/yy")
                    ' The start date is read again before AddYears. Date is a value type, so n now
                    ' holds a fresh copy of the start date.
                    n = ProjStuf.NA_Globals.StartDate
                    n = n.AddYears(1)
                    strTemp = n.ToString("M/dd/yy")
                    sp_Between.Visibility = System.Windows.Visibility.Visible
                    txt_FldText1.Text = DisplayString
                    txt_FldText1.Tag = "Date"
                    txt_FldText2.Text = strTemp
                    txt_FldText2.Tag = "Date"
                    ' Stored as "start - start plus one year". The two dates are also shown in the
                    ' between boxes.
                    DisplayString = DisplayString & " - " & strTemp
                Else
                    sp_Between.Visibility = System.Windows.Visibility.Collapsed
                    Dim n As Date = ProjStuf.NA_Globals.StartDate
                    ' The trailing dash leaves the upper end open, the same as the greater-than
                    ' display above.
                    DisplayString = n.ToString("M/dd/yy") & " - "
                End If
            Case "14" 'last year
                ' The range runs from one year before the start date to the day before it. So it
                ' covers the year just before the start.
                sqlComparitor = "-"
                txt_FldText0.Visibility = System.Windows.Visibility.Collapsed
                sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                Dim n As Date
                n = ProjStuf.NA_Globals.StartDate
                n = n.AddYears(-1)
                DisplayString = n.ToString("M/dd/yy")
                n = ProjStuf.NA_Globals.StartDate
                n = n.AddDays(-1)
                strTemp = n.ToString("M/dd/yy")
                sp_Between.Visibility = System.Windows.Visibility.Visible
                txt_FldText1.Text = DisplayString
                txt_FldText1.Tag = "Date"
                txt_FldText2.Text = strTemp
                txt_FldText2.Tag = "Date"
                DisplayString = DisplayString & " - " & strTemp

            ' Unknown tags clear the editing controls and leave the item as it was.
            Case Else
                sqlComparitor = ""
                chk_ReverseSel.Visibility = System.Windows.Visibility.Collapsed
                txt_FldText0.Visibility = System.Windows.Visibility.Collapsed
                sp_Between.Visibility = System.Windows.Visibility.Collapsed
                sp_YandN.Visibility = System.Windows.Visibility.Collapsed
                lv_fldValues.Visibility = System.Windows.Visibility.Collapsed
                Exit Sub

        End Select

        If sqlComparitor.Length > 0 Then
            ' The chosen operator is moved to the front and any other copy of it is removed. For
            ' example, "=<>-" with "<" becomes "<=>-". Other code can then read the first
            ' character as the current operation.
            SelItem.Comparators = sqlComparitor & SelItem.Comparators.Replace(sqlComparitor, "")
        End If
        ' Every case that gets this far has set DisplayString. The item now holds the formatted
        ' text, such as " - 100" or "Exists".
        SelItem.DataSelected = DisplayString
        ' Column2 of the row is rebuilt from the updated item. Items.Refresh re-reads the rows so
        ' the new text and IsEnabled value show before the row is scrolled into view.
        fldRecord.Column2 = Build_SelDisplay(SelItem)
        lv_FldsList.Items.Refresh()
        lv_FldsList.ScrollIntoView(fldRecord)
        Try
            ' The flag is raised only while the checkbox is set from code. The Finally block
            ' restores the saved value even if setting it throws.
            prog_ctrl = True
            ' A hidden checkbox is cleared. This way a reverse choice left over from an earlier
            ' operation does not stay checked.
            If chk_ReverseSel.Visibility = System.Windows.Visibility.Visible Then chk_ReverseSel.IsChecked = SelItem.Reverse Else chk_ReverseSel.IsChecked = False
        Catch ex As Exception
            ' A failure here is only logged. The item has already been updated, so the rest of the
            ' handler still runs.
            Call Put2LogFile("Admin.cbo_fldOperation_SelectionCHanged: ch_ReverseSel error - " & ex.Message)
        Finally
            prog_ctrl = prev_prog_ctrl
        End Try

        ' If the value list is already expanded, it is reset to index 0 so it matches the new
        ' operation.
        If is_lv_FldValues_Expanded() Then Call set_FldValues(0)
        Call Set_RptStepNo(3) 'need to choose at least one value

        ' Only the In operation uses the value list, so only that case changes the height of the
        ' selection areas.
        If sqlComparitor = "{" Then set_Height_Selections(1, 1)

    End Sub

#End Region

#Region "'Part of Assignments"

    ''' <summary>
    ''' One handler serves all three assignment combo boxes. It shows help text for the box that got
    ''' focus and checks the action option with the same index.
    ''' </summary>
    Private Sub cbo_Assign_GotFocus(eventSender As Object, eventArgs As EventArgs) Handles cbo_Assign_0.GotFocus, cbo_Assign_1.GotFocus, cbo_Assign_2.GotFocus
        Dim X As Integer
        Dim eventSenderIndex As Integer
        Dim cl As ComboBox = Nothing

        ' ResolveControlIndex maps the sender to its index 0, 1 or 2. It returns -1 for a sender
        ' it does not recognise, and then nothing changes.
        eventSenderIndex = ResolveControlIndex(eventSender, cl)
        If eventSenderIndex = -1 Then Exit Sub

        X = eventSenderIndex
        ' Each index pairs one help message with the option button of the same number, so focusing
        ' a combo also selects its action.
        Select Case X
            Case 0
                DisplayInfo.Text = "Choose the type of data you want to change."
                opt_Acts_0.IsChecked = True
            Case 1
                DisplayInfo.Text = "Select the screening type that you want to do."
                opt_Acts_1.IsChecked = True
            Case 2
                DisplayInfo.Text = "Select the immunization that you want to record."
                opt_Acts_2.IsChecked = True
        End Select

    End Sub


#End Region

End Class
