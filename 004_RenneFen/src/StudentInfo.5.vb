Option Compare Text

Imports System.Data.Sql
Imports System.Data.SqlClient
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports NAV4_DBAcc.CntrlHelpers
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.SharedVars
Imports DorvaLor
Imports ProjStuf
Imports ProjStuf.GrpParms
Imports ProjStuf.NA_Globals
Imports ProjStuf.WPFHelpers

Partial Public Class StudentInfo
	Inherits System.Windows.Window

	Private Function Get_CurrentScreening() As Screening
		Dim ndx As Integer = Get_CurrentScreeningIndex()
		If ndx = -1 Then
			' With no rows, this returns a new default for the selected tab, dated today. It is
			' not added to cur_stud.Screenz.
			Return GetDfltScreening(Get_ScreenTypeNum(), Date.Today)

		End If

		Return cur_stud.Screenz(ndx)
	End Function
	Private Function Get_CurrentScreeningIndex() As Integer
		Dim ret_ndx As Integer = -1
		If disp_ScrnRecs.Count > 0 Then
			' Use the first selected item (should really be the 1st row).  If
			' there is no selected screening, use the 1st row and select it.
			ret_ndx = disp_ScrnRecs.FirstSelectedIndex
			If ret_ndx = -1 Then
				ret_ndx = 0
				' Side effect: when there are rows but no selection, the first row becomes
				' selected. The returned value indexes cur_stud.Screenz, not disp_ScrnRecs.
				disp_ScrnRecs(ret_ndx).IsSelected = True
			End If

			' Get the index for the current screening record.
			ret_ndx = disp_ScrnRecs(ret_ndx).FindSourceIndex(cur_stud.Screenz)
		End If

		Return ret_ndx
	End Function
	Private Shared Function Get_ScreenTypeName(i As Integer) As String
		' The case numbers follow the same type order used by GetDfltScreening.
		Select Case i
			Case 0 : Return "Vision"
			Case 1 : Return "Hearing"
			Case 2 : Return "Spinal"
			Case 3 : Return "Ht/Wt"
			Case 4 : Return "Acanthosis"
			Case 5 : Return "Dental"
			Case 6 : Return "Head Lice"
			Case 7 : Return "Blood Press"
			Case 8 : Return "Drug"
			' Any other number returns "".
			Case Else : Return ""
		End Select
	End Function
	Private Function Get_ScreenTypeNum() As Integer
		' Returns the screening type number for the selected tab on the
		' screening tab control (regardless of whether data has been 
		' entered for that screening).

		Dim ret_val As String = ""
		If tab_Scr.SelectedIndex > -1 _
		  AndAlso tab_Scr.SelectedIndex < tab_Scr.Items.Count Then
			Dim ti As TabItem = tab_Scr.Items(tab_Scr.SelectedIndex)
			If ti.Header IsNot Nothing AndAlso ti.Header.ToString.Trim.Length > 0 Then
				ret_val = ti.Header.ToString.Trim
			End If
			ti = Nothing
		End If

		' An empty or missing tab header is passed on as "".
		Return Generic.Get_ScreeningNo(ret_val)
	End Function
	Private Function GetDfltScreening(ByVal typ As Integer, ByVal scrnDate As Date) As Screening
		' Returns the default screening (based on the screening type number)
		' for the currently selected student.
		' NOTE: The displayed value isn't actually used when saving the screening
		'       record (it's primarily used to "calc" the Result of the screening).
		'		However, the Condition, ExtraInfo and Under_Care fields *ARE* saved.
		Dim this_scrn = New Screening

		' During startup or shutdown, the returned screening has no student key, type or date.
		If StartUp_Shutdown Then Return this_scrn	' Ignore it if shutting down.

		With this_scrn
			.Student_Key = cur_stud.Student_Key
			.Result = "Pass"
			.Screening_Date = scrnDate
			Select Case typ
				Case 0			' Vision
					.Screening_Type = "Vision"
					.Screening_Measure = "Far"
					.ExtraInfo = dflt_chart
					If NA_Globals.ShowVisBothEyes Then
						' A dflt_acuity of "20/20" yields "20:20", or "20:20:20" when both eyes
						' are shown.
						.Screening_Value = (dflt_acuity & ":" & dflt_acuity & ":" & dflt_acuity).Replace("20/", "")
					Else
						.Screening_Value = (dflt_acuity & ":" & dflt_acuity).Replace("20/", "")
					End If
					' Is_Abnormal is read after Screening_Value is set, so the default Result can
					' start as Fail.
					If .Is_Abnormal Then .Result = "Fail"	' Default val might be "Fail" when saved/displayed.
					Me("Screenz") = True
				Case 1			' Hearing
					.Screening_Type = "Hearing"
					.Screening_Measure = dflt_dblvl
					.Screening_Value = GetHearingValue()
					Me("Screenz") = True
				Case 2			' Spinal
					.Screening_Type = "Spinal"
					.Screening_Measure = "Scoliometer"
					.Screening_Value = "N/A"
					.Condition = ""
					' Fifteen spinal observation flags, all starting as N.
					.ExtraInfo = New String("N"c, 15)
					Me("Screenz") = True
				Case 3			' Ht/Wt
					.Screening_Type = "Ht/Wt"
					.Screening_Measure = "Ht:Wt"
					.Screening_Value = ""
					' Ht/Wt has no pass/fail. The result checkboxes are disabled for this type in
					' Set_Access_Scrns.
					.Result = "N/A"
				Case 4			' Acanthosis
					.Screening_Type = "Acanthosis"
					.Screening_Measure = "Visual"
					.Screening_Value = ""
					' Called inside the With after Screening_Date is set, because the lookup is
					' dated from it. School_No, Administered_By and the flags below are not yet
					' set when the form is filled from it.
					GetSupportingScreeningData(this_scrn, Screen_Types.Acanthosis)
					Me("Screenz") = True
				Case 5			' Dental
					.Screening_Type = "Dental"
					.Screening_Measure = "Visual"
					.Screening_Value = "Pass"
					.Condition = ""
					.ExtraInfo = ""
					Me("Screenz") = True
				Case 6			' Head Lice
					.Screening_Type = "Head Lice"
					.Screening_Measure = "Visual"
					.Screening_Value = "Pass"
					.Condition = ""
					.ExtraInfo = New String("N"c, ObsrvMaxNo)
					Me("Screenz") = True
				Case 7			' Blood Press
					.Screening_Type = "Blood Press"
					.Screening_Measure = "Manual"
					.Screening_Value = "0/0"
					.ExtraInfo = "0"
					GetSupportingScreeningData(this_scrn, Screen_Types.BloodPress)
					Me("Screenz") = True
				Case 8			' Drug
					.Screening_Type = "Drug"
					.Screening_Measure = "None"
					.Screening_Value = ""	' = Reason for taking.
					.Condition = "0"		' = Result.
					.ExtraInfo = ""
					Me("Screenz") = True
			End Select
			.Referred = False
			.Under_Care = ""
			.Completed = True
			.ReScreen = False
			.Administered_By = NA_Globals.NursesInitials.ToUpper
			' A student without a positive school number gets the local school.
			If cur_stud.School_No > 0 Then
				.School_No = cur_stud.School_No
			Else
				.School_No = Lcl_School.School_No   ' current school
			End If

		End With


		Return this_scrn
	End Function
	Private Function GetHearingValue() As String
		' Generates a default value based on the hearing test mask (i.e., if
		' we don't test an Hz level for either ear, "display" or "mark" of
		' '..' will be set.  If we don't test then value of 0 will be set.

		Dim Msk As String = NA_Globals.Hearing_Test_Mask
		Dim ret_val As String = ""
		Dim dels As String = "  "
		Dim i As Integer
		' Output is two characters per mask position, then two spaces, then a two-digit level per
		' position. Mask "YNY" with levels 20, 25, 0 gives "YY....  202500". A level above 99
		' writes three digits and shifts every later position.
		For i = 0 To Msk.Length - 1
			If hearingHzLvls(i) = 0 Then
				ret_val &= ".."
				dels &= "00"
			Else
				If Msk.Substring(i, 1) = "N" Then
					ret_val &= ".."
					dels &= hearingHzLvls(i).ToString("00")
				Else
					ret_val &= "YY"
					dels &= hearingHzLvls(i).ToString("00")
				End If
			End If
		Next
		ret_val &= dels

		Return ret_val
	End Function
	Private Function GetSelectedScrnIndex() As Integer
		' Returns the index for the selected item, or -1 if nothing is selected.

		Return disp_ScrnRecs.FirstSelectedIndex
	End Function
	Private Sub GetSupportingScreeningData(ByRef scrn As Screening,
	  ByVal typ As Integer)
		' Get the latest supporting screening data (i.e., latest Ht/Wt data)

		Dim get_data As Boolean = False
		With scrn
			' The lookup is dated from scrn.Screening_Date, so callers must set the date before
			' calling. This one Ht/Wt index serves both screening types.
			Dim ndx As Integer = cur_stud.Screenz.GetClosestScreening(.Screening_Date, 45, "Ht/Wt")
			If typ = Screen_Types.Acanthosis Then
				If ndx > -1 Then
					' The leading "|" separates the Ht/Wt part from a Manual+ blood pressure value
					' that may be put in front of it below.
					.ExtraInfo = "|" & cur_stud.Screenz(ndx).Screening_Value
					Update_ScreeningNotes(scrn, "Ht/Wt")

					get_data = True
				End If

				ndx = cur_stud.Screenz.GetClosestScreening(.Screening_Date, 45, "Blood Press", "Manual")
				If ndx > -1 Then
					.Condition = cur_stud.Screenz(ndx).Screening_Value
					Update_ScreeningNotes(scrn, "Blood Pressure")
					get_data = True
				End If
				ndx = cur_stud.Screenz.GetClosestScreening(.Screening_Date, 45, "Blood Press", "Manual+")
				If ndx > -1 Then
					' Runs after the Ht/Wt assignment above, so the Manual+ value is put in front,
					' giving "<Manual+ value>|<Ht/Wt value>". With no Ht/Wt match, ExtraInfo is
					' the Manual+ value alone.
					.ExtraInfo = cur_stud.Screenz(ndx).Screening_Value & .ExtraInfo
					Update_ScreeningNotes(scrn, "Blood Pressure")
					get_data = True
				End If

			ElseIf typ = Screen_Types.BloodPress Then
				If ndx > -1 Then
					' Replaces the "0" default ExtraInfo set for Blood Press. With no nearby Ht/Wt
					' record, ExtraInfo stays "0".
					.ExtraInfo = "0|" & cur_stud.Screenz(ndx).Screening_Value
					Update_ScreeningNotes(scrn, "Ht/Wt")
					get_data = True
				End If
			End If

		End With

		' Populate the form with the results captured above.
		If get_data Then Fill_ScreeningSpecific(scrn)
	End Sub
	Private Sub Remove_UnknownScreener()
		' Deletes the Unknown Screener (???) from the combo box.

		Try
			Dim i As Integer = Get_cbo_index(cbo_Screen_by, "???", False, "", True)
			If i > -1 Then
				' If the ??? entry is the one selected, the selection is cleared before that entry
				' is removed.
				If cbo_Screen_by.SelectedIndex = i Then
					cbo_Screen_by.SelectedIndex = -1
				End If
				cbo_Screen_by.Items.RemoveAt(i)
			End If
		Catch ex As Exception
			' Errors here are logged only when uiTrace is set and are otherwise ignored.
			If uiTrace Then
				Logit.LogMulti("StudentInfo.Remove_UnknownScreener: Error - " & ex.Message)
			End If
		End Try

	End Sub
	Private Sub Set_Access_Scrns(ByVal tabName As String, ByVal is_open As Boolean)
		' [is_open] determines if the screening's data can be modified.  Even if
		'           it can, after the edit session, it'll default to closed.

		Dim ReadOnly_ As Boolean
		' Only access level 2 allows edits. Without it is_open is forced False, so the caller's
		' argument can only narrow access.
		Dim userCanEdit As Boolean = (UserAccess.GetAccess("tSI_Screenings") = NA3_Util.UserAccess_Type.WRITE)
		Dim noStudentSelected As Boolean = (Not StudentSelected()) OrElse (cur_stud.Student_Key < 1)
		is_open = is_open AndAlso userCanEdit

		' If tab or group of controls is readonly, set flag here.
		ReadOnly_ = Not is_open

		' The notice button depends on rights and a selected student, not on whether the tab is
		' open.
		If userCanEdit AndAlso Not noStudentSelected Then
			cmd_ScrnNotice.Visibility = Windows.Visibility.Visible
		Else
			cmd_ScrnNotice.Visibility = Windows.Visibility.Collapsed
		End If

		If tabName = "Vision" OrElse tabName = "All" Then
			Opt_Lens_0.IsEnabled = Not ReadOnly_
			Opt_Lens_1.IsEnabled = Not ReadOnly_
			Opt_Lens_2.IsEnabled = Not ReadOnly_
			Opt_Distance_0.IsEnabled = Not ReadOnly_
			Opt_Distance_1.IsEnabled = Not ReadOnly_
			Opt_Distance_2.IsEnabled = Not ReadOnly_
			cbo_IsReadOnly(cbo_Chart, ReadOnly_)
			txt_Chart.IsReadOnly = ReadOnly_
			cbo_IsReadOnly(cbo_Vision_0, ReadOnly_)
			cbo_IsReadOnly(cbo_Vision_1, ReadOnly_)
			cbo_IsReadOnly(cbo_Vision_2, ReadOnly_)
			cbo_IsReadOnly(cbo_AutoScrnDev, ReadOnly_)
			disp_SL_SignsSymptoms.AllEnabled(lv_SignsSymptoms) = Not ReadOnly_
			chk_NoEyeMove.IsEnabled = Not ReadOnly_
			chk_EyeMove.IsEnabled = Not ReadOnly_
			chk_Corneal_Centered.IsEnabled = Not ReadOnly_
			chk_Corneal_NotCentered.IsEnabled = Not ReadOnly_
		End If

		If tabName = "Hearing" OrElse tabName = "All" Then
			cbo_IsReadOnly(cbo_dbs, ReadOnly_)
			' Get_CurrentScreening may select the first history row as a side effect.
			Dim scrn = Get_CurrentScreening()
			Set_Access_Scrns_Hearing(scrn.Screening_Value, ReadOnly_)
			scrn = Nothing

		End If

		If tabName = "Spinal" OrElse tabName = "All" Then
			cbo_IsReadOnly(cbo_SpinalCare, ReadOnly_)
			Opt_Spinal_0.IsEnabled = Not ReadOnly_
			Opt_Spinal_1.IsEnabled = Not ReadOnly_
			cbo_IsReadOnly(cbo_Scoliometer, ReadOnly_)
			dg_Spinal.IsReadOnly = ReadOnly_
			chk_ScrnSpnl_0.IsEnabled = Not ReadOnly_
			chk_ScrnSpnl_1.IsEnabled = Not ReadOnly_
			chk_ScrnSpnl_2.IsEnabled = Not ReadOnly_

		End If

		If tabName = "Ht/Wt" OrElse tabName = "All" Then
			txt_HtWt_0.IsReadOnly = ReadOnly_
			txt_HtWt_1.IsReadOnly = ReadOnly_
		End If

		If tabName = "Acanthosis" OrElse tabName = "All" Then
			chk_AN_present.IsEnabled = (Not ReadOnly_)
			chk_AN_PriorTreatment.IsEnabled = (Not ReadOnly_)
			cbo_IsReadOnly(cbo_AcanthDegree, ReadOnly_)
			txt_BloodPressure_0.IsReadOnly = ReadOnly_
			txt_BloodPressure_1.IsReadOnly = ReadOnly_
			txt_BloodPressure_2.IsReadOnly = ReadOnly_
			txt_BloodPressure_3.IsReadOnly = ReadOnly_
			txt_HtWt_10.IsReadOnly = ReadOnly_
			txt_HtWt_11.IsReadOnly = ReadOnly_
		End If

		' Dental observations is a list view (so is Signs/symptoms), thus we must enable/disable all of the controls.
		If tabName = "Dental" OrElse tabName = "All" Then
			disp_SL_Dental.AllEnabled(lv_ObsrvListDental) = Not ReadOnly_
		End If

		' Head lice observations is a list view, thus we must enable/disable all of the controls.
		If tabName = "Head Lice" OrElse tabName = "All" Then
			disp_SL_HeadLice.AllEnabled(lv_ObsrvListHL) = Not ReadOnly_
		End If


		If tabName = "Blood Press" OrElse tabName = "All" Then
			txt_BloodPress_0.IsReadOnly = ReadOnly_
			txt_BloodPress_1.IsReadOnly = ReadOnly_
			txt_HtWt_20.IsReadOnly = ReadOnly_
			txt_HtWt_21.IsReadOnly = ReadOnly_
			txt_BP_Pulse.IsReadOnly = ReadOnly_
		End If

		If tabName = "Drug" OrElse tabName = "All" Then
			txt_DrugTime.IsReadOnly = ReadOnly_
			cbo_IsReadOnly(cbo_DrugReason, ReadOnly_)
			cbo_IsReadOnly(cbo_DrugResult, ReadOnly_)
			chk_Drug_Notify.IsEnabled = Not ReadOnly_
		End If


		If tabName = "All" Then
			txt_ScrnDate.IsReadOnly = ReadOnly_
			cbo_IsReadOnly(cbo_Screen_by, ReadOnly_)

			gb_Screen_0.IsEnabled = is_open
			' Ht/Wt keeps pass/fail disabled because its default Result is N/A.
			chk_ScrnRes_Pass.IsEnabled = (Not ReadOnly_) AndAlso (Get_ScreenTypeNum() <> Screen_Types.HtWt)
			chk_ScrnRes_Fail.IsEnabled = chk_ScrnRes_Pass.IsEnabled
			chk_Disposition_0.IsEnabled = (Not ReadOnly_)
			chk_Disposition_1.IsEnabled = (Not ReadOnly_)
			chk_Disposition_2.IsEnabled = (Not ReadOnly_)
			chk_LiceTreatment.IsEnabled = (Not ReadOnly_)
			' Under-care stays read-only unless disposition 1 is checked.
			cbo_IsReadOnly(cbo_Under_Care, ReadOnly_ OrElse (Not chk_Disposition_1.IsChecked.Value))
			cbo_IsReadOnly(cbo_SpinalCare, ReadOnly_)
			txt_ScrnNotes.IsReadOnly = ReadOnly_

			If noStudentSelected Then
				' For the purposes of printing (default) screen reports, the 
				' controls are set to a default state.
				Dim was_changing As Boolean = prog_ctrl
				' prog_ctrl is restored to its previous value rather than False, so a caller that
				' had already set it keeps it.
				Try
					prog_ctrl = True
					chk_ScrnRes_Fail.IsChecked = False
					chk_ScrnRes_Pass.IsChecked = True
					chk_Disposition_0.IsChecked = True
					chk_Disposition_1.IsChecked = False
				Catch
				Finally
					prog_ctrl = was_changing
				End Try
			End If
			SafeNativeMethods.Do_Events()

		End If


	End Sub

	Private Sub Set_Access_Scrns_Hearing(ByVal scrVal As String, ByVal is_locked As Boolean)
		' Set the hearing checkboxes based on the values from the database
		' (if any) or the hearing test mask.  This will prevent observed values
		' from being discarded during spot checks where the parameters are set
		' to ignore (during that spot check) certain frequencies of hearing.
		' ********
		' The assumption is that observations are only recorded for frequencies
		' that are tested.  (In other words, there won't be a value for a "P" on
		' 1K Hz if we normally don't test the left ear at that frequency.  Only
		' an "N" or "S" should be recorded at that point.
		' The reason "P"ass values for Hz levels not tested are not recorded
		' is twofold:
		' 1. Conceptually, since we didn't test the kid we didn't observe
		'    whether or not he passed at that frequency.  Thus, nothing should
		'    be recorded.
		' 2. Set_Screening_Value removes values exceeding the maximum number of
		'    chars that's passed in (as the MaxLen parameter).
		' ********

		Dim from_db As String = ""
		' Only values longer than 9 characters carry all five two-character frequency codes.
		' Anything shorter falls back to the mask.
		If scrVal.Length > 9 Then
			' We have the "from database" or revised version of the hearing value.
			For i As Integer = 0 To 4
				If scrVal.Substring(i * 2, 2) = ".." OrElse hearingHzLvls(i) = 0 Then
					from_db &= "N"
				Else
					from_db &= "Y"
				End If
			Next
		Else
			' Use an amended version of the Hearing Mask (especially since
			' the user may have changed frequencies specifically tested for
			' via the screening group parameters).
			from_db = NA_Globals.Hearing_Test_Mask
			For i As Integer = 0 To 4
				' A frequency marked Y in the mask but with no configured level is treated as
				' untested.
				If hearingHzLvls(i) = 0 AndAlso from_db.Substring(i, 1) = "Y" Then
					from_db = RepChar(from_db, i, "N"c)
				End If
			Next
		End If

		For i As Integer = 0 To 4
			' The caption follows only the configured level, not the stored value.
			GetControl(chk_Hearing_Caption_0, i).IsEnabled = hearingHzLvls(i) > 0 AndAlso Not is_locked
			' Each frequency owns two checkboxes, at i*2 and i*2+1. Both stay disabled for an
			' untested frequency even when the screening is unlocked.
			If from_db.Substring(i, 1) = "N" Then		' Check based on first letter (for N or S)
				GetControl(chk_Hearing_0, (i * 2)).IsEnabled = False
				GetControl(chk_Hearing_0, (i * 2) + 1).IsEnabled = False
			Else
				GetControl(chk_Hearing_0, (i * 2)).IsEnabled = (Not is_locked)
				GetControl(chk_Hearing_0, (i * 2) + 1).IsEnabled = (Not is_locked)
			End If
		Next
	End Sub
	Private Sub Set_FirstScreeningField()
		' In order to begin entering data, the user must tab the cursor or
		' click into the first data entry field.  This is because we don't
		' want to enable a control if the user isn't allowed to update any
		' of the fields for this screening.

		Select Case Get_ScreenTypeNum()
			Case Screen_Types.Vision
				If Not cbo_Vision_1.IsReadOnly Then
					cbo_Vision_1.Focus()
				End If
			Case Screen_Types.Hearing
				If Not cbo_dbs.IsReadOnly Then
					cbo_dbs.Focus()
				End If
			Case Screen_Types.Spinal
				If Not cbo_Scoliometer.IsReadOnly Then
					cbo_Scoliometer.Focus()
				End If
			Case Screen_Types.HtWt
				If Not txt_HtWt_0.IsReadOnly Then
					txt_HtWt_0.Focus()
				End If
			Case Screen_Types.Acanthosis
				If Not cbo_AcanthDegree.IsReadOnly Then
					' Set focus to something more reasonable than the degree
					chk_AN_PriorTreatment.Focus()
				End If
			Case Screen_Types.Dental
				If lv_ObsrvListDental.IsEnabled Then
					lv_ObsrvListDental.Focus()
				End If
			Case Screen_Types.HeadLice
				If lv_ObsrvListHL.IsEnabled Then
					lv_ObsrvListHL.Focus()
				End If
			Case Screen_Types.BloodPress
				If txt_BloodPress_0.IsEnabled Then
					txt_BloodPress_0.Focus()
				End If
			Case Screen_Types.Drug
				If txt_DrugTime.IsEnabled Then
					txt_DrugTime.Focus()
				End If
		End Select
	End Sub
	Private Sub Set_Screening(ByVal index As Integer)
		' [index] is the index in disp_ScrnRecs for the selected screening.  If
		'         it is -1, it indicates that we want to show a default screening
		'         for the currently selected child.

		If setScrnBusy Then Exit Sub

		Dim was_changing As Boolean = prog_ctrl
		' ndx records how far the routine got and is reported in the error message. Its values
		' carry no other meaning.
		Dim ndx As Integer = 0
		Dim scrn As Screening
		Try
			setScrnBusy = True
			prog_ctrl = True
			Dim scrnDt_str As String
			Dim scrnDt As Date = Date.Today
			Dim screening_type As String
			Dim src_ndx As Integer

			' An out-of-range index leaves the display unchanged and raises no error.
			If index < -1 OrElse index >= disp_ScrnRecs.Count Then

				' This is bad (most likely because index > disp_ScrnRecs.Count)...
				ndx = 1
				Exit Sub
			End If

			If index = -1 Then
				If StudentSelected() Then
					ndx = 2
					Set_ScreeningType("None") ' No past or default screenings.
				Else
					ndx = 3
					Set_ScreeningType("Group")
				End If

				' Reset for "new" screening.
				dg_ScrnHist.ItemsSource = Nothing
				dg_ScrnHist.ItemsSource = disp_ScrnRecs
				src_ndx = -1
				ndx = 4
			Else
				ndx = 5
				' Unselect all items (there should only be one selected).
				For i As Integer = 0 To disp_ScrnRecs.Count - 1
					Dim dsr As dispScrnRec = disp_ScrnRecs(i)
					If i = index Then
						dsr.IsSelected = True
						scrnDt_str = dsr.Screening_Date.Replace("*", "")
						If String.IsNullOrEmpty(scrnDt_str) Then Exit Sub
						If IsDate(scrnDt_str) Then
							scrnDt = CDate(scrnDt_str)
						Else
							' An unreadable date becomes 1900-01-01. That is before today, so the
							' record opens as "None".
							scrnDt = New Date(1900, 1, 1)
						End If

						screening_type = dsr.Screening_Measure

						' Now that we have the index, use the info in the list header
						' to get the main screening record.
						src_ndx = dsr.FindSourceIndex(cur_stud.Screenz)
					Else
						dsr.IsSelected = False	' Unselect everything else.
					End If
					If dsr.Completed Then
						dsr.Column0_Clr = brush_Window
					Else
						dsr.Column0_Clr = brush_Required
					End If
					dsr = Nothing
				Next

				' Reset the display data source to force the color change
				' on Column0 to be executed (otherwise, it doesn't 'repaint').
				ndx = 6
				' Setting ItemsSource to Nothing and back forces the grid to redraw the Column0
				' colors.
				dg_ScrnHist.ItemsSource = Nothing
				dg_ScrnHist.ItemsSource = disp_ScrnRecs

				If StudentSelected() Then
					' Only screenings dated today or later are opened for editing. Earlier ones
					' get "None".
					If scrnDt < Date.Today Then
						ndx = 7
						Set_ScreeningType("None")
					Else
						ndx = 8
						Set_ScreeningType("Allow")
					End If
				End If

				ndx = 9
			End If

			ndx = 10
			Dim scrnNdx As Integer = Get_ScreenTypeNum()
			' Removed before the screener is read, so a leftover ??? entry is not offered.
			Remove_UnknownScreener()
			If src_ndx > -1 Then
				ndx = 11
				scrn = cur_stud.Screenz(src_ndx)
			Else
				' Display a default screening for the student.
				scrn = GetDfltScreening(scrnNdx, Date.Today)
				ndx = 12

				' Now, try to set "the" screener's name.
				Dim scrnr As String
				Dim sndx As Integer
				Try
					' If the form is showing a default screening and there are no
					' entries in the combo box for getting screener names, add the
					' current user's initials to the list and select it.  If the
					' names are already in the list, default is still set as the 
					' current session user.
					If cbo_Screen_by.Items.Count = 0 Then
						ndx = 13
						' A blank entry is added first, ahead of the current user's initials.
						Add_cbo_Item(cbo_Screen_by, "", -1)
						Add_cbo_Item(cbo_Screen_by, NA_Globals.NursesInitials, Lcl_School.School_No)
					End If

					' Get the name of the screener and do
					' some minor conditioning if necessary.
					scrnr = cbo_Screen_by.Text
					If scrnr.Trim.Length = 0 Then
						scrnr = NA_Globals.NursesInitials.ToUpper  ' Default screener name to nurse's initials.
					Else
						' Keeps only the text before the first space, so "ABC xyz" becomes "ABC".
						sndx = scrnr.IndexOf(" "c)
						If sndx > -1 Then scrnr = scrnr.Substring(0, sndx)
					End If
					If String.IsNullOrEmpty(scrnr) OrElse scrnr = "???" Then
						ndx = 14
						sndx = Generic.Set_NurseInitials(cbo_Screen_by, NA_Users, scrn.School_No, NA_Globals.NursesInitials.ToUpper)

						ndx = 15
						' If the screener's name is ??? and we haven't gotten this far, 
						' the program couldn't find the current user's initials in the list.
						If scrnr = "???" Then
							' Remove the ??? from the screener's name....
							ndx = 16
							Remove_UnknownScreener()
							' ...and add the current user to the list (as an unknown user).
							Generic.Set_NurseInitials(cbo_Screen_by, NA_Users, scrn.School_No, NA_Globals.NursesInitials)
						End If

					End If

				Catch ex As Exception
					ndx = 17
					' On any failure, the selection is cleared and the screener is the nurse's
					' initials as stored, not uppercased.
					cbo_Screen_by.SelectedIndex = -1
					scrnr = NA_Globals.NursesInitials
				End Try
				ndx = 18
				With scrn
					.Administered_By = scrnr
				End With
				ndx = 24
				If StudentSelected() Then
					' Otherwise, it's set above when the item is selected.
					ndx = 26
					scrn.Screening_Date = scrnDt
				Else
					scrnDt_str = txt_ScrnDate.Text
					' In group mode, an empty or unreadable date box falls back to today,
					' formatted M/dd/yy before conversion.
					If String.IsNullOrEmpty(scrnDt_str) Then
						scrnDt_str = Date.Today.ToString("M/dd/yy")
					ElseIf Not IsDate(scrnDt_str) Then
						scrnDt_str = Date.Today.ToString("M/dd/yy")
					End If
					ndx = 25
					scrn.Screening_Date = CDate(scrnDt_str)
				End If

			End If

			ndx = 27
			Fill_Screening(scrn)

		Catch ex As Exception
			rethrow = errhdlr.HandleError(Error_Handler.ErrActions.WriteOnly, 235373,
			  "Error setting up screening data (location=" & ndx.ToString & ").",
			   ex, "No remedy is available.", "StudentInfo:Set_Screening")
			' Errors are always logged. They propagate only when the handler asks for a rethrow.
			If rethrow Then Throw
		Finally

			prog_ctrl = was_changing
			setScrnBusy = False
		End Try

	End Sub

End Class
