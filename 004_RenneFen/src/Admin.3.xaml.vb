' Event handlers for the Admin window that delete a saved selection criteria, remove a report
' field, move fields up or down and print. Saved criteria are deleted from the FormLetters table
' first, then from the list box and the saved_SelCrit cache, so all three stay matched. Field
' removal keeps disp_FldsList and rpt_SelFlds in step and then re-selects a neighbour. Text
' comparison makes every string compare here case-insensitive.
Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports DorvaLor

Partial Public Class Admin
	Inherits Window


	Private Sub cmd_DelSavedCrit_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_DelSavedCrit.Click
		Try
			Dim errMsg As String
			' List entries read "ID-Name", so "12-Honor Roll" yields school 12 and criteria name
			' "Honor Roll"; text without a hyphen is ignored.
			Dim selectedIndex As Integer = lst_SavedCrit.SelectedIndex
			If (selectedIndex = -1) Then Exit Sub
			Dim selected_S_ID As Integer
			Dim selectedText As String = Get_lst_ItemText(lst_SavedCrit, selectedIndex)
			Dim hyphen As Integer
			If (selectedText.Length = 0) Then Exit Sub
			hyphen = selectedText.IndexOf("-"c)
			If (hyphen > -1) Then
				selected_S_ID = ParseInt(selectedText.Substring(0, hyphen))
				selectedText = (selectedText & " ").Substring(hyphen + 1).Trim
			Else
				Exit Sub
			End If
			If (selectedText.Length = 0) Then Exit Sub
			' Only users of a school in allSchls, SysAdmin or StandAlone users may delete.
			If (allSchls.Contains(selected_S_ID) = False) AndAlso (CurrentUser <> UserType.SysAdmin) AndAlso (CurrentUser <> UserType.StandAlone) Then
				selectedText = "You are not allowed to delete this Selection Criteria."
				ShowMsg(selectedText, "Permission to Delete Denied")
				Exit Sub
			End If
			errMsg = "Are you sure you want to permanently delete this Selection Criteria" & CRLF & CRLF
			errMsg &= "      '" & selectedText & "' ?"
			If (MessageBoxResult.No = MessageBox.Show(errMsg, "Verify Deletion", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No)) Then Exit Sub

			' The row is found by name, school number and the "SQL-Sel" type together.
			errMsg = "Delete From FormLetters Where FormLetter_Name = " & Prep_Fld(selectedText, 64)
			errMsg &= " And School_No = " & selected_S_ID.ToString
			errMsg &= " And FormLetter_Type = " & Prep_Fld("SQL-Sel", 32)
			DB_Access.Run_SQL_Cmd(NA_Globals.DBType, errMsg)
			lst_SavedCrit.Items.RemoveAt(selectedIndex)
			txt_CriteriaName.Text = ""
			' Only the first cache entry with the same school and name is removed; the name match
			' ignores case.
			For Ndx As Integer = 0 To saved_SelCrit.Count - 1
				With saved_SelCrit(Ndx)
					If (.Number = selected_S_ID) Then
						If (.Text = selectedText) Then
							saved_SelCrit.RemoveAt(Ndx)
							Exit For
						End If
					End If
				End With
			Next
			lst_SavedCrit.SelectedIndex = -1
		Catch ex As Exception
			' HandleError decides whether the exception is thrown again.
			rethrow = errhdlr.HandleError(Error_Handler.ErrActions.HAND_LOGW_POP, 235211,
			 "Error encountered while deleting the selection criteria.", ex,
			 "No remedy is available.", "Admin:cmd_DelsavedCrit_Click")
			If (rethrow = True) Then Throw
		End Try
	End Sub

	Private Sub cmd_DelSelItem_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_DelSelItem.Click
		Dim NdxItem As New dispAuxRec
		Dim sel_Fld As New sqlItem(-1)
		Dim fldNdx As Integer

		' Get_SelectionData fills both the display row and its matching field, or returns False if
		' there is nothing to remove.
		If (Get_SelectionData(NdxItem, sel_Fld)) Then
			fldNdx = disp_FldsList.IndexOf(NdxItem)
			disp_FldsList.RemoveAt(fldNdx)
			rpt_SelFlds.Remove(sel_Fld)
			NdxItem = Nothing : sel_Fld = Nothing
			' With no fields left, a blank field resets the operation and the report goes back to
			' step 1.
			If (disp_FldsList.Count = 0) Then
				lv_FldsList.Items.Refresh()
				Dim fld2Use As New sqlItem(-1)
				set_Operation(fld2Use)
				Set_RptStepNo(1)
			Else
				' Removing the last of 3 rows (index 2) moves the selection to index 1.
				If (fldNdx >= disp_FldsList.Count) Then fldNdx = disp_FldsList.Count - 1
				lv_FldsList.SelectedIndex = fldNdx
				NdxItem = disp_FldsList.Item(fldNdx)
				sel_Fld = FindInSelectionFields(NdxItem)
				fldNdx = Set_SelectedItem(sel_Fld, True, False)
				set_Operation(sel_Fld)
				Set_RptStepNo(2)
			End If
		End If
	End Sub

	Private Sub cmd_FldDown_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_FldDown.Click
		' 1 moves the field down and -1 moves it up.
		cmd_UpDown_Click(1)
	End Sub

	Private Sub cmd_FldUp_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_FldUp.Click
		cmd_UpDown_Click(-1)
	End Sub

	Private Sub cmd_Print_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles cmd_Print.Click
		' The student-list option is cleared before each print.
		chk_StudList.IsChecked = False
		PrintReport()
	End Sub
End Class
