' Manages a student's medication records in the window: it confirms edits that start a new
' regimen, deletes doses, tracking records or whole medications under administration and age
' rules, and rebuilds the medication list and the dose and tracking grids. Edits go to the
' MedGeneral objects in cur_stud.Medz, then set Me("Medz") and the relevant Modified flags, and
' then call Fill_Medslv so disp_Meds and the selection are rebuilt from that data. prog_ctrl is
' saved, set True while controls are changed from code, and then restored, so handlers that check
' it can tell those changes from user input.
Imports System.Windows
Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.CntrlHelpers
Imports NAV4_DBAcc.Data_Access
Imports DorvaLor

Partial Public Class StudentInfo
	Inherits System.Windows.Window

#Region " Local variables "

#End Region

#Region " Controls "
#End Region

#Region "Student Meds Functions"

	''' <summary>
	''' Asks the user to confirm and returns 0 on Cancel, 1 when AddChangeRec succeeds and the edit
	''' is applied, and -1 when AddChangeRec fails and the value goes to the current grid dose
	''' instead. col picks the edited field: 0 or 1 dosage, 2 time, 5 frequency, 6 route, and -1 a
	''' strength change, with datum holding the new text.
	''' </summary>
	Private Function Cre8NewRegimen(ByRef cur_Med As MedGeneral, ByRef itm As dispMedDose, ByVal col As Integer, datum As String) As Integer
		Dim txt As String
		Dim idx As Integer = -1
		Dim rtn_val As Integer
		' q is the position of the displayed row in cur_Med.Doses, or -1 when no match is found;
		' every later use checks it first.
		Dim q As Integer = itm.FindSourceIndex(cur_Med.Doses)

		txt = "Your change will cause a new medications regimen to be created." & CRLF
		txt &= "The regimen with which you started will be archived:" & CRLF & CRLF
		txt &= "   " & MedsLst_All.Get_Code(cur_Med.Med_Key) & ", " & cur_Med.Strength & CRLF
		' Only doses with a non-blank dosage are listed in the prompt.
		For Each item In cur_Med.Doses
			If item.Dosage.Trim.Length > 0 Then
				txt &= "      " & FmtDose(item) & CRLF
			End If
		Next
		txt &= CRLF
		txt &= "The data that will next be presented on the screen" & CRLF
		txt &= "should be completed per the doctor's orders." & CRLF & CRLF
		txt &= "To continue with this operation press 'OK'." & CRLF
		txt &= "To abort this operation press 'Cancel'."
		If MessageBox.Show(txt, "Verify Update Operation", MessageBoxButton.OKCancel,
					  MessageBoxImage.Question, MessageBoxResult.Cancel) = MessageBoxResult.Cancel Then

			' On Cancel the grid row gets the stored value back, which undoes the edit on screen.
			' Time goes through FmtTime because it is stored as a short.
			If q > -1 AndAlso col > -1 Then
				Select Case col
					Case 0, 1
						itm.Dosage = cur_Med.Doses(q).Dosage
					Case 2
						itm.AdminTime = SharedFns.FmtTime(cur_Med.Doses(q).Time_Of_Day)
					Case 5
						itm.Frequency = cur_Med.Doses(q).Frequency
					Case 6
						itm.Route = cur_Med.Doses(q).Route
				End Select
			End If
			rtn_val = 0
		Else
			If uiTrace Then
				Logit.LogMulti("StudentInfo.dg_MedDoses_Validate: User notified of new regimen.")
			End If
			If cur_stud.Medz.AddChangeRec(cur_Med) Then
				AssureMedAdditions(cur_Med)
				' q was found before AddChangeRec and AssureMedAdditions ran, so it is checked
				' against the count again before indexing.
				If q > -1 AndAlso q < cur_Med.Doses.Count Then
					Select Case col
						Case 0, 1
							cur_Med.Doses(q).Dosage = datum
						Case 2
							' CShort throws on text that is not a whole number in Short range; for
							' example "0830" becomes 830.
							cur_Med.Doses(q).Time_Of_Day = CShort(datum)
						Case 5
							cur_Med.Doses(q).Frequency = datum
						Case 6
							cur_Med.Doses(q).Route = datum
					End Select
				End If
				' For a strength change, instructions and tracking are cleared. Doses whose end
				' date is today or later are kept with start date #1/1/1900#, and the others are
				' removed. The loop runs backward so RemoveAt does not shift rows that are still
				' to be checked.
				If col = -1 Then
					cur_Med.Strength = datum
					cur_Med.Instructions = ""
					cur_Med.Tracking.Clear()
					For x As Integer = cur_Med.Doses.Count - 1 To 0 Step -1
						Dim rec = cur_Med.Doses(x)
						If rec.EndDate >= Date.Today Then
							rec.StartDate = #1/1/1900#
						Else
							cur_Med.Doses.RemoveAt(x)
						End If
					Next
				End If
				' Flags are set before Fill_Medslv rebuilds the list and reselects this med by key
				' and number.
				Me("Medz") = True
				cur_Med.Modified("General") = True
				cur_Med.Modified("Dose") = True
				cur_Med.Modified("Track") = True
				Fill_Medslv(cur_Med.Med_Key, cur_Med.Med_No)
				cmd_MedChg.Visibility = Visibility.Hidden
				Set_Access_Meds(True)
				If q > -1 AndAlso col > -1 Then
					' The grid was rebuilt, so the edited row is found again by its text, with row
					' 0 as the fallback.
					q = disp_MedDoses.Get_Index(itm.Text)
					If q = -1 Then
						q = 0
					End If
					dg_SetCellFocus(dg_MedDoses, q, col)
				End If
				rtn_val = 1
			Else
				If q > -1 AndAlso col > -1 Then
					' If AddChangeRec failed, the edit goes to the dose from Get_CurrentMedDose
					' and no flags are set.
					Dim cur_item = Get_CurrentMedDose()

					Select Case col
						Case 0, 1
							cur_item.Dosage = datum
							AssureMedAdditions(cur_Med)
						Case 2
							cur_item.Time_Of_Day = CShort(datum)
						Case 5
							cur_item.Frequency = datum
						Case 6
							cur_item.Route = datum
					End Select
				ElseIf col = -1 Then
					cur_Med.Strength = datum
				End If
				rtn_val = -1
			End If
		End If
		Return rtn_val
	End Function

	''' <summary>
	''' typ 0 deletes a dose and any other typ deletes a tracking record. An out-of-range Index
	''' returns without a message.
	''' </summary>
	Private Sub Del_Cur_Rec(ByRef cur_med As MedGeneral, ByVal Index As Integer, ByVal typ As Integer)

		Try

			If typ = 0 Then
				If Index < 0 OrElse Index >= cur_med.Doses.Count Then
					Return
				End If

				'--------------------------------------------------------------------
				' Declare a variable to be used in HasBeenAdministered
				'--------------------------------------------------------------------
				Dim rec = cur_med.Doses(Index)

				' A dose that has been administered is kept and the user is told why.
				If rec.hasBeenAdmined Then
					If uiTrace Then
						Logit.LogMulti("StudentInfo.Del_Cur_Rec: Dose administered, not deleted.")
					End If
					SharedFns.ShowMsg("That currently selected dosage has been administered already" & CRLF &
								"and therefore may not be deleted." & CRLF &
								"No action will be taken.", "Med Administered")
					Return
				Else
					cur_med.Doses.RemoveAt(Index)
					If uiTrace Then
						Logit.LogMulti("StudentInfo.Del_Cur_Rec: Dose removed at position " & Index.ToString)
					End If
					cur_med.Modified("Dose") = True
					Me("Medz") = True
					Fill_Medslv(cur_med.Med_Key, cur_med.Med_No)
					If uiTrace Then
						Logit.LogMulti("StudentInfo.Del_Cur_Rec: Refreshed the medications listview.")
					End If
					dg_SetCellFocus(dg_MedDoses, 0, 0)
				End If
			Else
				If Index < 0 OrElse Index >= cur_med.Tracking.Count Then
					Return
				End If

				Dim itm As MedTrack = cur_med.Tracking(Index)

				' A tracking record can be removed only if it is new or its level has not moved
				' from its start; a start of 30 with current 30 can go, but current 28 cannot.
				If itm.IsNew OrElse itm.Current_Level = itm.Start_Level Then
					If uiTrace Then
						Logit.LogMulti("StudentInfo.Del_Cur_Rec: Tracking record is editable.")
					End If
					If Index > -1 Then
						cur_med.Tracking.RemoveAt(Index)
						If uiTrace Then
							Logit.LogMulti("StudentInfo.Del_Cur_Rec: Removed tracking item #" & CStr(Index))
						End If
						cur_med.Modified("Track") = True
						Me("Medz") = True
						Fill_Medslv(cur_med.Med_Key, cur_med.Med_No)
						dg_MedTrack.Focus()
						dg_SetCellFocus(dg_MedTrack, 0, 0)
					Else
						If uiTrace Then
							Logit.LogMulti("StudentInfo.Del_Cur_Rec: Could not find Tracking record.")
						End If
					End If
				Else
					SharedFns.ShowMsg("That currently selected Brought-In record has been used already" & CRLF &
								"and therefore may not be deleted." & CRLF &
								"No action will be taken.", "Med Administered")
					If uiTrace Then
						Logit.LogMulti("StudentInfo.Del_Cur_Rec: Cannot delete Tracking record, since used.")
					End If
					Return
				End If
			End If

			'--------------------------------------------------------------------
			' Clean up the additions indicator and return to a neutral state
			'--------------------------------------------------------------------
			AssureMedAdditions(cur_med)
			cmd_MedChg.Visibility = Visibility.Hidden
			Set_Access_Meds(True)

		Catch ex As Exception
			If uiTrace Then
				Logit.LogMulti("StudentInfo.Del_Cur_Rec: Error - " & ex.Message)
			End If
			' The error goes to errhdlr with its code, and it is rethrown only when the handler
			' asks for that.
			rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Resume,
								235505,
								"Error deleting the current medication record.",
								ex, "No remedy is available.",
								"StudentInfo.Del_Cur_Rec")
			If rethrow Then
				Throw
			End If
		End Try
	End Sub

	''' <summary>
	''' Deletes the medication selected in lv_MedsList. Changes must be allowed, the list must be
	''' non-empty and a row must be selected.
	''' </summary>
	Private Sub Del_Med_Rec()

		If Not canChangeMeds() Then
			SoundBeep()
			SharedFns.ShowMsg("You must press the 'Allow Changes' button before you will be allowed to delete a medication.",
				   "Changes not yet Allowed")
			Return
		End If
		If uiTrace Then
			Logit.LogMulti("StudentInfo.Del_Med_Rec: Starting delete process.")
		End If
		If disp_Meds.Count = 0 Then
			If uiTrace Then
				Logit.LogMulti("StudentInfo.Del_Med_Rec: Exiting since no meds in listview.")
			End If
			Return
		End If
		If lv_MedsList.SelectedIndex = -1 Then
			SharedFns.ShowMsg("Please select the row that you want to delete.", "Nothing to delete")
			If uiTrace Then
				Logit.LogMulti("StudentInfo.Del_Med_Rec: Exiting since no med selected.")
			End If
			Return
		End If
		Dim indx As Integer = lv_MedsList.SelectedIndex
		Dim itm As dispMed = CType(lv_MedsList.SelectedItem, dispMed)
		' Maps the display row back to its position in cur_stud.Medz.
		Dim src_ndx As Integer = itm.FindSourceIndex(cur_stud.Medz)

		If src_ndx = -1 Then
			If uiTrace Then
				Logit.LogMulti("StudentInfo.Del_Med_Rec: Med item not found; ???")
			End If
		Else
			' Meds of type 2 skip the checks below and are removed directly.
			If MedsLst_All.MedType(cur_stud.Medz.Item(src_ndx).Med_Key) <> 2 Then
				Dim rec = cur_stud.Medz(src_ndx)
				' max_date ends as the latest dose start date. Dates no later than #1/3/1900#,
				' such as the #1/1/1900# set in Cre8NewRegimen, do not block deletion. A real
				' latest start date more than one month back does: 40 days ago blocks it, and 10
				' days ago allows it.
				Dim max_date As Date = #1/1/1900#
				For j = 0 To rec.Doses.Count - 1
					If rec.Doses(j).hasBeenAdmined Then
						SharedFns.ShowMsg("That med has been administered already, so may not be deleted.", "Med Already Administered")
						If uiTrace Then
							Logit.LogMulti("StudentInfo.Del_Med_Rec: Exiting since med has been administered.")
						End If
						Return
					End If
					If max_date < rec.Doses(j).StartDate Then
						max_date = rec.Doses(j).StartDate
					End If
				Next
				If max_date > #1/3/1900# AndAlso max_date < Date.Today.AddMonths(-1) Then
					SharedFns.ShowMsg("That med has been entered for over 1 month, so may not be deleted.", "Med Must Remain Registered")
					If uiTrace Then
						Logit.LogMulti("StudentInfo.Del_Med_Rec: Exiting since med has been in system for over a month.")
					End If
					Return
				End If
				rec = Nothing
			End If
			cur_stud.Medz.RemoveAt(src_ndx)
			If uiTrace Then
				Logit.LogMulti("StudentInfo.Del_Med_Rec: Removed " & itm.Med_Code & " [" & itm.Strength & "].")
			End If
		End If
		disp_Meds.Remove(itm)
		Me("Medz") = True
		lv_MedsList.Items.Refresh()
		If disp_Meds.Count = 0 Then
			Clear_Tab_Medz()
			Set_Access_Meds(True)
		Else
			' The selection moves to the nearest remaining row, so deleting row 2 of 3 selects row
			' 1.
			If indx >= disp_Meds.Count Then
				indx = disp_Meds.Count - 1
			ElseIf indx < 0 Then
				indx = 0
			End If
			' Clearing the selection first makes the assignment below a real change, so selection
			' handlers run for the row now at indx.
			If lv_MedsList.SelectedIndex = indx Then
				lv_MedsList.SelectedIndex = -1
			End If
			lv_MedsList.SelectedIndex = indx
			Set_Access_Meds(False)
		End If
		If uiTrace Then
			Logit.LogMulti("StudentInfo.Del_Med_Rec: Exiting procedure.")
		End If
	End Sub

	''' <summary>
	''' Rebuilds the dose and tracking display collections from curMed, sorted by time and by date,
	''' totals the transferred quantities, binds both grids and then recalculates the remaining
	''' count.
	''' </summary>
	Private Sub DisplayMedSubData(ByVal curMed As MedGeneral)
		' Pending cell edits are committed before the grids lose their old collections.
		dg_MedDoses.CommitEdit()
		dg_MedTrack.CommitEdit()
		disp_MedDoses = New dispMedDoses
		disp_MedTracks = New dispMedTracks
		curMed.Doses.TimeSort()
		For j = 0 To curMed.Doses.Count - 1
			disp_MedDoses.Add(New dispMedDose(curMed.Doses(j), curMed.Strength))
		Next
		curMed.Tracking.DateSort()
		For j = 0 To curMed.Tracking.Count - 1
			disp_MedTracks.Add(New dispMedTrack(curMed.Tracking(j)))
		Next


		'=======================================================
		' Accumulate all quantities transferred to and fro.
		'=======================================================
		disp_MedTracks.AccumMedCounts(curMed)
		dg_MedDoses.ItemsSource = disp_MedDoses
		dg_MedTrack.ItemsSource = disp_MedTracks

		CalcMedsRemaining(curMed)
	End Sub

	''' <summary>
	''' Copies the med's fields into the edit controls with prog_ctrl set. Finally restores the
	''' prior flag even if a control throws, and errors are only logged.
	''' </summary>
	Private Sub Fill_Med_Data(ByRef cur_Med As MedGeneral)
		Dim hld As Boolean

		hld = prog_ctrl
		Try
			prog_ctrl = True
			With cur_Med
				cbo_Medlist.SelectedIndex = Get_cbo_index(cbo_Medlist, .Med_Key)
				Dim k As Integer = -1
				Put_Strength(k, .Strength, .IsNew)
				chk_Phys_Sig_0.IsChecked = .Phys_Sig
				chk_Phys_Sig_1.IsChecked = .Parent_Sig
				chk_Student_Take_Home.IsChecked = .Student_Take_Home
				chk_SHARS_Med.IsChecked = .SHARS_Reimb
				txt_Med_Instructions.Text = .Instructions
			End With
		Catch ex As Exception
			Share_Rpts.Put2LogFile("StudentInfo.Fill_Med_Data: Error - " & ex.Message)
		Finally
			prog_ctrl = hld
		End Try
		Do_Events()
	End Sub

	''' <summary>
	''' Key 0 with number -1 makes the full overload select the first row unless a med has key 0.
	''' </summary>
	Private Sub Fill_Medslv()
		Fill_Medslv(0, -1)
	End Sub
	''' <summary>
	''' Rebuilds disp_Meds from cur_stud.Medz using the cbo_ShowMeds filter. It selects the row
	''' matching medKy and medNo, then a row with medKy and number -1, then the first row. It
	''' returns at once during startup or shutdown, or if clearing the tab throws.
	''' </summary>
	Private Sub Fill_Medslv(medKy As Short, medNo As Integer)
		Dim indx As Integer
		Dim indx2 As Integer
		Dim idx As Integer
		Dim ftr As Integer
		Dim rec As MedGeneral
		Dim cod As String
		Dim medStatus As Integer
		Dim hld As Boolean

		hld = prog_ctrl
		If StartUp_Shutdown Then Return

		Try

			prog_ctrl = True
			' Keeps cmd_MedChg visibility unchanged across Clear_Tab_Medz.
			Dim tmp As Visibility = cmd_MedChg.Visibility
			Clear_Tab_Medz()
			cmd_MedChg.Visibility = tmp
		Catch ex As Exception
			Return
		Finally
			prog_ctrl = hld
		End Try

		indx = -1 : indx2 = -1
		If medKy = 0 Then indx = 0

		ftr = cbo_ShowMeds.SelectedIndex
		' With no filter chosen, the first one is selected from code and used.
		If ftr = -1 Then
			prog_ctrl = True
			cbo_ShowMeds.SelectedIndex = 0
			prog_ctrl = hld
			ftr = 0
		End If

		'-------------------------------------------------------------------------------------
		' We are going to pre-partition the medications based on their type.
		'-------------------------------------------------------------------------------------
		For j = 0 To cur_stud.Medz.Count - 1
			rec = cur_stud.Medz(j)
			With rec
				idx = MedsLst_All.Find_Index(.Med_Key)
				If idx > -1 Then
					' Meds whose list entry has Prescription 2 never appear in this list.
					If MedsLst_All(idx).Prescription = 2 Then Continue For
					cod = MedsLst_All(idx).Med_Code
				Else
					cod = ""
				End If

				medStatus = .status
				' A med is listed only if cod is non-empty. Filter 0 drops status 0, and drops
				' status 1 unless some dose starts after today. Filter 1 drops only status 0, and
				' other filters keep all. Key -1 shows "[New]", and an unknown key shows "{Med not
				' found}". A status 1 med whose doses have all started is hidden under filter 0
				' but shown under filter 1.
				Select Case ftr
					Case 0
						If .Med_Key = -1 Then
							cod = "[New]"
						ElseIf medStatus = 0 Then
							cod = ""
						ElseIf cod.Length = 0 Then
							cod = "{Med not found}"
						ElseIf medStatus = 1 Then
							Dim timeCheck As Boolean = True
							For n = 0 To .Doses.Count - 1
								If .Doses(n).StartDate > Today Then
									timeCheck = False
									Exit For
								End If
							Next
							If timeCheck Then cod = ""
						End If
					Case 1
						If .Med_Key = -1 Then
							cod = "[New]"
						ElseIf medStatus = 0 Then
							cod = ""
						ElseIf cod.Length = 0 Then
							cod = "{Med not found}"
						End If
					Case Else
						If .Med_Key = -1 Then
							cod = "[New]"
						ElseIf cod.Length = 0 Then
							cod = "{Med not found}"
						End If
				End Select
				' A key and number pair already in disp_Meds is not added twice.
				If cod.Length > 0 AndAlso disp_Meds.FindIndex(.Med_Key, .Med_No) = -1 Then
					Dim newItem As New dispMed
					newItem.Student_Key = cur_stud.Student_Key
					newItem.Med_Key = .Med_Key
					newItem.Med_No = .Med_No
					newItem.Strength = .Strength
					newItem.Med_Code = cod
					disp_Meds.Add(newItem)
				End If
			End With
		Next
		' Sorting comes before the lookups so indx matches the displayed order.
		disp_Meds.PresentationOrder()
		indx = disp_Meds.FindIndex(medKy, medNo)
		If indx = -1 Then
			indx2 = disp_Meds.FindIndex(medKy, -1)
		End If

		' Setting ItemsSource to Nothing first makes the list re-read the rebuilt collection.
		lv_MedsList.ItemsSource = Nothing
		lv_MedsList.ItemsSource = disp_Meds

		prog_ctrl = True
		Try
			Set_Access_Meds(False)
			If indx > -1 AndAlso indx < lv_MedsList.Items.Count Then
				lv_MedsList.SelectedIndex = indx
				lv_MedsList.ScrollIntoView(lv_MedsList.Items(indx))
			ElseIf indx2 > -1 AndAlso indx2 < lv_MedsList.Items.Count Then
				lv_MedsList.SelectedIndex = indx2
				lv_MedsList.ScrollIntoView(lv_MedsList.Items(indx2))
			ElseIf lv_MedsList.Items.Count > 0 Then
				lv_MedsList.SelectedIndex = 0
				lv_MedsList.ScrollIntoView(lv_MedsList.Items(0))
			Else
				' No row can be selected, so CalcMedsRemaining gets an empty MedGeneral.
				Dim tmp_med As New MedGeneral
				CalcMedsRemaining(tmp_med)
			End If
		Catch ex As Exception
			If uiTrace Then
				Logit.LogMulti("StudentInfo.Fill_Medslv: Error - " & ex.Message)
			End If
		Finally
			prog_ctrl = hld
		End Try

		' The change button shows only when changes are allowed and the list has rows. The add
		' button shows when changes are allowed and the list is empty.
		If Not OK2ChangeMeds() OrElse lv_MedsList.Items.Count < 1 Then
			cmd_MedChg.Visibility = Visibility.Hidden
			If OK2ChangeMeds() AndAlso lv_MedsList.Items.Count = 0 Then
				cmd_MedAdd.Visibility = Visibility.Visible
			End If
		Else
			cmd_MedChg.Visibility = Visibility.Visible
		End If
	End Sub

#End Region

End Class
