#Region "Imports statements"
Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
#End Region

Partial Public Class VisitDtl
	Inherits System.Windows.Window

#Region "Class variables"

#End Region

#Region "Control population functions"
	''' <summary>
	''' Rebuilds the medication list for the selected visit date while keeping earlier checks and
	''' the selected row. Only visitor type 0 adds any medications.
	''' </summary>
	Private Sub Fill_MedsList()
		'The following logic was developed from analyzing the extant record dates versus the selected visit date
		'and converting that analysis into code.  Moving that analysis to a separate, "smart" function, which returns
		'the requisite information, should make the UI code simpler and more understandable, but we'd better stick
		'a notice here so someone (probably me) doesn't come looking for it.
		Dim saveProgCtrl As Boolean = prog_ctrl
		Try
			If uiTrace Then Logit.LogMulti("VisitDtl:Fill_MedsList-Entering")
			Dim selIndx, medRvs, currVstIndx As Integer, prevKey As Long = -1, recStat As Integer
			Dim doseNo As Int16, doseTime As Date, dispItem As String, listProtocolMeds As Boolean
			Dim currItmIndx, doseIndx, doseTags, lvIndx As Integer
			Dim curDose As dispMedDose
			Dim checkedTags As New List(Of Long)

			'Check which doses are highlighted and save the sort keys to restore later
			selIndx = Get_Selected_Med_Proc(0)
			For currItmIndx = 0 To disp_MedDoses.Count - 1
				' The composite key Med_Key * 1000000 + Dose_No identifies a dose across the
				' rebuild, e.g. key 12 with dose 3 gives 12000003. It stays unique only while
				' Dose_No is below 1000000, and it is held in a Long so that any Med_Key
				' fits.
				If currItmIndx = selIndx Then prevKey = CLng(disp_MedDoses(currItmIndx).Med_Key) * 1000000 + disp_MedDoses(currItmIndx).Dose_No
				If disp_MedDoses(currItmIndx).IsChecked Then checkedTags.Add(CLng(disp_MedDoses(currItmIndx).Med_Key) * 1000000 + disp_MedDoses(currItmIndx).Dose_No)
			Next currItmIndx
			If uiTrace Then Logit.LogMulti("VisitDtl:Fill_MedsList-# items currently checked: " & checkedTags.Count.ToString)

			disp_MedDoses.Clear()
			doseTime = SelectedVisitDate()
			If uiTrace Then Logit.LogMulti("VisitDtl:Fill_MedsList-Visit date = " & doseTime.ToString("M/d/yy"))

			'Add the regular meds:
			prog_ctrl = True
			Select Case vstr_typ
				Case 0
					'Add Med-Exception items to the list
					Dim priorTime As Date = Get_RecentStartDate(doseTime)
					If cur_visit.Visit_Date < priorTime Then priorTime = #1/1/1980#
					For currItmIndx = 0 To cur_stud.Medz.Count - 1
						Dim chgdRcd = cur_stud.Medz(currItmIndx)
						recStat = chgdRcd.Status(doseTime)							'Find out if this change record is effective on this date
						' Only statuses above 1 pass. Status 2 is treated as current, and any
						' higher status is coloured as an error below.
						If 1 < recStat Then
							' A record is shown when it has never been tracked, or when its count
							' is not yet zero.
							If chgdRcd.Tracking.Count = 0 OrElse chgdRcd.MedCount <> 0 Then				 'Either show records that haven't been used yet or current records with pills remaining
								medRvs = cur_stud.Medz(currItmIndx).Med_No
								If is_editable Then
									'Find the change-record that is effective on this date. Just grab the most recent change record for this med.
									If Get_Visit_Date(cur_visit) = DateTime.Today Then
										If 1 < recStat Then
											doseNo = cur_stud.Medz.GetCurrentSeq_No(chgdRcd.Med_Key, medRvs)
											If uiTrace Then Logit.LogMulti("VisitDtl:Fill_MedsList-Current record (" & currItmIndx.ToString & "." & medRvs.ToString & ") with change # " & doseNo.ToString)
										Else
											If uiTrace Then Logit.LogMulti("VisitDtl:Fill_MedsList-Expired record at item " & currItmIndx.ToString & "." & medRvs.ToString)
											doseNo = -999
										End If
									Else
										doseNo = cur_stud.Medz.GetCurrentSeq_No(chgdRcd.Med_Key, medRvs, doseTime)	'Find the most recent change record FROM the visit date
										If uiTrace Then Logit.LogMulti("VisitDtl:Fill_MedsList-Previous record (" & currItmIndx.ToString & "." & medRvs.ToString & ") with change # " & doseNo.ToString)
									End If
								Else
									doseNo = cur_stud.Medz.GetCurrentSeq_No(chgdRcd.Med_Key, medRvs, doseTime)		'Find the change record that matches this date
									If uiTrace Then Logit.LogMulti("VisitDtl:Fill_MedsList-Non-editable record (" & currItmIndx.ToString & "." & medRvs.ToString & ") with change # " & doseNo.ToString)
								End If

								If uiTrace Then Logit.LogMulti("VisitDtl:Fill_MedsList-Searching for Med_Key=" & chgdRcd.Med_Key.ToString & " and Med_No=" & medRvs.ToString & " and Seq_No=" & doseNo.ToString)

								For doseTags = 0 To chgdRcd.Doses.Count - 1
									If uiTrace Then Logit.LogMulti("VisitDtl:Fill_MedsList-Checking Dose Med_No=" & chgdRcd.Doses(doseTags).Med_No.ToString & " and Seq_No=" & chgdRcd.Doses(doseTags).Seq_No.ToString & " and Dose_No=" & chgdRcd.Doses(doseTags).Dose_No.ToString)
									' Only doses belonging to this Med_No that have status 2 on
									' the visit date are offered.
									If medRvs = chgdRcd.Doses(doseTags).Med_No AndAlso chgdRcd.Doses(doseTags).Status(doseTime) = 2 Then						'Make sure we grab the right dose for this change record
										If uiTrace Then Logit.LogMulti("VisitDtl:Fill_MedsList-Accepting Dose Med_No=" & chgdRcd.Doses(doseTags).Med_No.ToString & " and Seq_No=" & chgdRcd.Doses(doseTags).Seq_No.ToString & " and Dose_No=" & chgdRcd.Doses(doseTags).Dose_No.ToString)
										dispItem = fmt_MedItem(cur_stud.Medz(currItmIndx), doseTags)	'Remember that the pick list has to not show items and doses that were previously used or which haven't happened yet
										If dispItem.Length > 0 Then							'Make sure we get a valid fmt string
											' The formatted text is the duplicate test. When the
											' item is already listed, its numbering is instead
											' brought into line with the visit's own medication
											' entry.
											selIndx = disp_MedDoses.Get_Index(dispItem)	'Don't re-insert a previously inserted item
											If selIndx = -1 Then
												curDose = New dispMedDose(chgdRcd.Doses(doseTags), chgdRcd.Strength)
												dispItem = ""		'Clear the "non-current" flag, this item is a candidate
												selIndx = ProjStuf.MedsLst_All.Find_Index(chgdRcd.Med_Key)
												Select Case MedsLst_All(selIndx).Prescription
													Case 2
														curDose.DoseTextColor = Set_ProtocolColor(chgdRcd.Student_Key, chgdRcd.Med_Key)
														dispItem = "*"
													Case Else
														If 2 <> recStat Then
															curDose.DoseTextColor = brush_Error		'Flag an expired med
														Else
															curDose.DoseTextColor = brush_Border
														End If
												End Select
												disp_MedDoses.Add(curDose)
												If uiTrace Then Logit.LogMulti("VisitDtl:Fill_MedsList-Add item '" & curDose.ToString & "' with tag '" & currItmIndx.ToString & "'")
											Else
												If uiTrace Then Logit.LogMulti("VisitDtl:Fill_MedsList-Medication '" & dispItem & "' already in listview")
												curDose = disp_MedDoses(selIndx)
												For lvIndx = 0 To meds_lst.Count - 1
													If chgdRcd.Med_Key = meds_lst(lvIndx).Med_Key Then
														currVstIndx = meds_lst(lvIndx).Med_No
														' A visit Med_No of 10000 or more carries the
														' medication number in its upper digits, e.g. 30005
														' gives 3. The undivided value then becomes the
														' display Dose_No.
														If 10000 <= currVstIndx Then
															currVstIndx \= 10000
														End If
														' The student record's Med_No is overwritten here,
														' so the change persists beyond this list.
														If chgdRcd.Med_No <> currVstIndx Then
															chgdRcd.Med_No = currVstIndx				'Reflect the current number
															curDose.Med_No = currVstIndx
															curDose.Dose_No = meds_lst(lvIndx).Med_No
															dispItem = ""				'Clear the "non-current" flag
															selIndx = ProjStuf.MedsLst_All.Find_Index(chgdRcd.Med_Key)
															Select Case MedsLst_All(selIndx).Prescription
																Case 2
																	curDose.DoseTextColor = Set_ProtocolColor(chgdRcd.Student_Key, chgdRcd.Med_Key)
																	dispItem = "*"
																Case Else
																	If recStat <> 2 Then
																		dispItem = "~"
																		curDose.DoseTextColor = brush_Error
																	Else
																		curDose.DoseTextColor = brush_Border
																	End If
															End Select
															If uiTrace Then Logit.LogMulti("VisitDtl:Fill_MedsList-Substituting medication '" & currItmIndx.ToString & "'")
															Exit For
														End If
													End If
												Next lvIndx
											End If
										End If
									End If
								Next doseTags
							End If
						End If
					Next currItmIndx
					'And now add in the Visit Meds that DIDN'T stay current.
					For lvIndx = 0 To meds_lst.Count - 1
						selIndx = ProjStuf.MedsLst_All.Find_Index(meds_lst(lvIndx).Med_Key)
						If selIndx > -1 Then
							dispItem = MedsLst_All(selIndx).Med_Code
							doseIndx = GetMedzIndex(meds_lst(lvIndx).Med_Key, meds_lst(lvIndx).Med_No)
							If doseIndx = -1 Then
								dispItem = dispItem & " [" & meds_lst(lvIndx).Strength & " - " & meds_lst(lvIndx).Dosage & "]"
								doseTags = -1
							Else
								currVstIndx = -1
								For doseTags = 0 To cur_stud.Medz(doseIndx).Doses.Count - 1
									If cur_stud.Medz(doseIndx).Doses(doseTags).Dose_No = meds_lst(lvIndx).Med_No Then
										'We actually have an exact match.  Display the most recent information (even if that info is obsolete)
										dispItem = fmt_MedItem(cur_stud.Medz(doseIndx), doseTags)					'And use the current medication information
										If cur_stud.Medz(doseIndx).Status(doseTime) = 2 Then
										Else
										End If
										Exit For
									Else
										'Try to find the current dose record that has the same number
										If 10000 <= meds_lst(lvIndx).Med_No Then            '[#000xxx]
											If cur_stud.Medz(doseIndx).Doses(doseTags).Med_No = meds_lst(lvIndx).Med_No \ 10000 Then
												currVstIndx = doseTags
											End If
										Else
											If cur_stud.Medz(doseIndx).Doses(doseTags).Med_No = meds_lst(lvIndx).Med_No Then
												currVstIndx = doseTags
											End If
										End If
									End If
								Next doseTags
								' doseTags equals Count only when the loop ran out without an
								' exact Dose_No match. In that case the fallback is the last dose
								' whose Med_No matched, because later matches overwrite
								' currVstIndx.
								If doseTags = cur_stud.Medz(doseIndx).Doses.Count Then
									doseTags = currVstIndx
									If doseTags > -1 Then
										dispItem = fmt_MedItem(cur_stud.Medz(doseIndx), doseTags)
										If cur_stud.Medz(doseIndx).Status(doseTime) <> 2 Then
										Else
										End If
									End If
								End If
							End If
							' A visit medication with no matching student medication record is
							' never added, even though its text was built above.
							If (0 <= doseTags) AndAlso (0 <= doseIndx) Then
								' The duplicate test here uses Med_Key and Med_No, not the display
								' text.
								If -1 = disp_MedDoses.FindIndex(cur_stud.Medz(doseIndx).Med_Key, cur_stud.Medz(doseIndx).Med_No) Then
									curDose = New dispMedDose(cur_stud.Medz(doseIndx).Doses(doseTags), cur_stud.Medz(doseIndx).Strength)
									curDose.Med_Key = meds_lst(lvIndx).Med_Key
									curDose.MedType = MedsLst_All(selIndx).Prescription
									'FIRST: Make sure we set the AdminTime to a real value
									curDose.AdminTime = FmtTime(meds_lst(lvIndx).Med_Time)
									disp_MedDoses.Add(curDose)
									dispItem = ""                                                                                                                       'Clear the "non-current" flag
									'THEN we can set its color
									Select Case MedsLst_All(selIndx).Prescription
										Case 2
											curDose.DoseTextColor = Set_ProtocolColor(meds_lst(lvIndx).Student_Key, meds_lst(lvIndx).Med_Key)
										Case Else
											curDose.DoseTextColor = brush_Border
									End Select
									If ProjStuf.uiTrace Then Logit.LogMulti("VisitDtl:Fill_MedsList-Add non-current item '" & curDose.ToString & "' with tag '" & lvIndx.ToString & "'")
								End If
							End If
						End If
					Next lvIndx

					'First, check to see if WE EVEN NEED TO PROCESS PROTOCOL MEDS AT ALL!!! (:20210512T125658)
					If is_editable Then
						dispItem = DB_Access.Get_from_Lists(INILists.GetSource("ProtocolMeds:NeedParentOK"), "ProtocolMeds", "NeedParentOK", "True")
						' The first letter is tested after upper-casing, so "T", "Y", "true" and
						' "yes" all read as true. The appended "T" keeps Substring from failing on
						' an empty value, which then reads as true.
						listProtocolMeds = Not ("TY".Contains((dispItem & "T").Substring(0, 1).ToUpper))
						' Protocol medications are listed unless NeedParentOK and ListOnlyIfOK
						' both read as true. They are never listed when the visit is not editable.
						If Not listProtocolMeds Then
							dispItem = DB_Access.Get_from_Lists(INILists.GetSource("ProtocolMeds:ListOnlyIfOK"), "ProtocolMeds", "ListOnlyIfOK", "False")
							listProtocolMeds = Not ("TY".Contains((dispItem & "T").Substring(0, 1).ToUpper))
						End If
					Else
						listProtocolMeds = False
					End If
					If listProtocolMeds Then
						'Deal with approved, Protocol-Based meds
						For currItmIndx = 0 To MedsLst_All.Count - 1
							If (2 = MedsLst_All(currItmIndx).Prescription) AndAlso (-1 = disp_MedDoses.FindIndex(MedsLst_All(currItmIndx).Med_Key, 0)) Then
								'Add the Administrative meds info
								With MedsLst_All(currItmIndx)
									' Protocol entries carry only student, key, type and code,
									' with no dose.
									curDose = New dispMedDose()
									curDose.Student_Key = cur_stud.Student_Key
									curDose.Med_Key = .Med_Key
									curDose.MedType = 2
									curDose.MedCode = .Med_Code
									curDose.DoseTextColor = Set_ProtocolColor(cur_stud.Student_Key, .Med_Key)
									disp_MedDoses.Add(curDose)
									If ProjStuf.uiTrace Then Logit.LogMulti("VisitDtl:Fill_MedsList-Add Protocol item '" & curDose.MedCode & "' with tag '" & currItmIndx.ToString & "'")
								End With
							End If
						Next currItmIndx
					End If
				Case 1
					If uiTrace Then Logit.LogMulti("VisitDtl:Fill_MedsList-Teacher meds: no-op")
				Case Else      'Don't add any med-exceptions or non-protocol meds in Admin mode
					If uiTrace Then Logit.LogMulti("VisitDtl:Fill_MedsList-Admin record: no-op")
			End Select
			' Checks are restored by composite key, so rows that were not rebuilt lose their
			' check.
			If 0 < checkedTags.Count Then
				For currItmIndx = 0 To disp_MedDoses.Count - 1
					If checkedTags.Contains(CLng(disp_MedDoses(currItmIndx).Med_Key) * 1000000 + disp_MedDoses(currItmIndx).Dose_No) Then
						disp_MedDoses(currItmIndx).IsChecked = True
					End If
				Next currItmIndx
			End If
			' Clearing ItemsSource before reassigning the same collection forces the ListView to
			' rebind.
			lv_Medication.ItemsSource = Nothing
			lv_Medication.ItemsSource = disp_MedDoses
			' prog_ctrl is cleared before the earlier selection is restored, so that selection
			' change is not made with prog_ctrl set.
			prog_ctrl = False
			' If the previously selected dose is gone, nothing is selected. The first row is
			' chosen only when nothing was selected before.
			If -1 < prevKey Then
				For selIndx = 0 To disp_MedDoses.Count - 1
					If CLng(disp_MedDoses(selIndx).Med_Key) * 1000000 + disp_MedDoses(selIndx).Dose_No = prevKey Then
						lv_Medication.SelectedIndex = selIndx
						Exit For
					End If
				Next selIndx
			ElseIf 0 < disp_MedDoses.Count Then
				lv_Medication.SelectedIndex = 0
			End If
			If uiTrace Then Logit.LogMulti("VisitDtl:Fill_MedsList-Exit")
		Catch ex As Exception
			' Errors are logged only when tracing is on, and the list may be left partly filled.
			If uiTrace Then Logit.LogMulti("VisitDtl.Fill_MedsList: Error - " & ex.Message)
		Finally
			' Restoring the saved value in Finally keeps an exception from leaving prog_ctrl
			' raised, and keeps a caller's setting intact.
			prog_ctrl = saveProgCtrl
		End Try
	End Sub

	''' <summary>
	''' Rebuilds the procedure list for the selected visit date while keeping earlier checks and the
	''' selected row.
	''' </summary>
	Private Sub Fill_ProcsList()
		Dim saveProgCtrl As Boolean = prog_ctrl
		Try
			Dim selIndx As Integer, currItmIndx, vstItmIndx As Integer, prev_Key As Integer = -1, thisRecID As Integer
			Dim dispDtl As dispProcDtl, dispItem As String
			Dim prevchecked As New List(Of Integer)
			selIndx = Get_Selected_Med_Proc(1)
			For currItmIndx = 0 To disp_ProcDtls.Count - 1
				' The composite key Proc_No * 100 + Seq_No identifies a procedure row across the
				' rebuild, e.g. procedure 7 with sequence 2 gives 702. It stays unique only while
				' Seq_No is below 100.
				If currItmIndx = selIndx Then prev_Key = disp_ProcDtls(currItmIndx).Proc_No * 100 + disp_ProcDtls(currItmIndx).Seq_No
				If disp_ProcDtls(currItmIndx).IsChecked Then prevchecked.Add(disp_ProcDtls(currItmIndx).Proc_No * 100 + disp_ProcDtls(currItmIndx).Seq_No)
			Next currItmIndx

			disp_ProcDtls.Clear()
			Dim visDate As Date = SelectedVisitDate()
			prog_ctrl = True
			Select Case vstr_typ
				' For visitor type 1 the procedure list is only cleared.
				Case 1
				Case Else
					Dim addedProcs As New List(Of Integer)()
					'Find out when the most-recent visit occurred
					Dim priorTime As Date = Get_RecentStartDate(visDate)
					If cur_visit.Visit_Date < priorTime Then priorTime = #1/1/1980#

					'#1: Filter out the Procedures that have ENDED before the visit date.
					For currItmIndx = 0 To cur_stud.Procs.Count - 1
						Dim chgdRcd = cur_stud.Procs(currItmIndx)
						' A ToDate on or before 1/3/1900 counts as no end date, so such a
						' procedure is never skipped.
						Dim shouldSkip As Boolean = (chgdRcd.ToDate < visDate) AndAlso (chgdRcd.ToDate > #1/3/1900#)
						' Ended procedures are filtered out only for new visits or visits that
						' need updating. Once a visit has been updated, every procedure is shown.
						If visit_revno <= 0 AndAlso shouldSkip Then Continue For	'Record ended before the visit
						'But actually, each visit can be reviewed, so adjust selections based just on that.  Once a visit record has been updated, then filtering should be OFF!
						'Use the ProcsLst_All index to access the Proc_No field in the Visit_Proc list, and make the proc_no+seq_no the "key" to find duplicates
						thisRecID = chgdRcd.Proc_No
						selIndx = Get_Proc_Index(chgdRcd.Proc_No)
						If -1 < selIndx Then
							'Deal with the Current list contents and find out if we have already inserted this record
							selIndx = disp_ProcDtls.FindIndex(chgdRcd.Proc_No, chgdRcd.Seq_No)
							' Duplicates are found by Proc_No and Seq_No together.
							If -1 = selIndx Then
								disp_ProcDtls.Add(New dispProcDtl(cur_stud.Procs(currItmIndx)))
								addedProcs.Add(thisRecID)
							Else
								If uiTrace Then Logit.LogMulti("VisitDtl:Fill_ProcsList-Procedure '" & disp_ProcDtls(selIndx).Text & "' already in listview")
								dispDtl = disp_ProcDtls(selIndx)
								'Current Visit seq# might be at a different index in the procs_lst than in the cur_stud (key-data) record.
								'Replace the rcd number in the key data after finding it in the procs_list
								For vstItmIndx = 0 To procs_lst.Count - 1
									If chgdRcd.Proc_No = procs_lst(vstItmIndx).Proc_No Then
										If chgdRcd.Seq_No <> procs_lst(vstItmIndx).Seq_No Then
											' The student record's Seq_No is overwritten to match
											' the visit entry, and the displayed row follows it.
											chgdRcd.Seq_No = procs_lst(vstItmIndx).Seq_No
											dispDtl.Seq_No = chgdRcd.Seq_No
											Exit For
										End If
									End If
								Next
							End If
						End If
					Next currItmIndx
					'#2: Filter out visit procedures that have already been added
					For currItmIndx = 0 To procs_lst.Count - 1
						thisRecID = procs_lst(currItmIndx).Proc_No
						selIndx = Get_Proc_Index(procs_lst(currItmIndx).Proc_No)
						If -1 < selIndx Then
							dispItem = ProjStuf.ProcsLst_All(selIndx).Text
							selIndx = cur_stud.Procs.Get_Index(procs_lst(currItmIndx).Proc_No, procs_lst(currItmIndx).Seq_No)
							' A visit procedure is added only if the student still has that record
							' and it is not already listed.
							If -1 <> selIndx AndAlso -1 = disp_ProcDtls.FindIndex(procs_lst(currItmIndx).Proc_No, procs_lst(currItmIndx).Seq_No) Then
								disp_ProcDtls.Add(New dispProcDtl(cur_stud.Procs(selIndx)))
								addedProcs.Add(thisRecID)
							End If
						End If
					Next currItmIndx
					If 0 < prevchecked.Count Then
						For selIndx = 0 To disp_ProcDtls.Count - 1
							If prevchecked.Contains(disp_ProcDtls(selIndx).Proc_No * 100 + disp_ProcDtls(selIndx).Seq_No) Then
								disp_ProcDtls(selIndx).IsChecked = True
							End If
						Next selIndx
					End If
					lv_Procedure.ItemsSource = Nothing
					lv_Procedure.ItemsSource = disp_ProcDtls
					If -1 < prev_Key Then
						For selIndx = 0 To disp_ProcDtls.Count - 1
							If disp_ProcDtls(selIndx).Proc_No * 100 + disp_ProcDtls(selIndx).Seq_No = prev_Key Then
								' prog_ctrl is cleared only when the earlier selection is found
								' again.
								prog_ctrl = False
								lv_Procedure.SelectedIndex = selIndx
								Exit For
							End If
						Next selIndx
					End If
					' The selection is read again after the restore so that the restored row is
					' the one scrolled into view.
					selIndx = Get_Selected_Med_Proc(1)
					If 0 <= selIndx Then
						lv_Procedure.ScrollIntoView(disp_ProcDtls(selIndx))
					End If
			End Select
		Catch ex As Exception
			If uiTrace Then Logit.LogMulti("VisitDtl.Fill_ProcsList: Error - " & ex.Message)
		Finally
			prog_ctrl = saveProgCtrl
		End Try
	End Sub

	Private Function fmt_MedItem(ByRef gMed As MedGeneral, dosIndx As Integer) As String
		Dim dispItem As String = ""
		Dim medLstIndx As Integer = ProjStuf.MedsLst_All.Find_Index(gMed.Med_Key)
		' An unknown medication key yields an empty string, which callers treat as no item.
		If medLstIndx < 0 Then
			fmt_MedItem = dispItem
			Exit Function
		End If
		dispItem = MedsLst_All(medLstIndx).Med_Code
		dispItem &= " [" & gMed.Strength & " - " & gMed.Doses(dosIndx).Dosage

		' A Time_Of_Day strictly between 0 and 2400 is shown as a clock time. Otherwise only a PRN
		' frequency is appended.
		If (gMed.Doses(dosIndx).Time_Of_Day > 0) AndAlso (gMed.Doses(dosIndx).Time_Of_Day < 2400) Then
			dispItem &= " @ " & FmtTime(gMed.Doses(dosIndx).Time_Of_Day)
		Else
			If gMed.Doses(dosIndx).Frequency.ToUpper.Contains("PRN") Then dispItem &= ", " & gMed.Doses(dosIndx).Frequency
		End If
		dispItem &= "]"
		fmt_MedItem = dispItem
	End Function

	Private Function fmt_MedItem(ByRef vMed As Visit_Med) As String
		Dim dispItem As String = ""
		Dim medLstIndx As Integer = ProjStuf.MedsLst_All.Find_Index(vMed.Med_Key)
		If medLstIndx < 0 Then
			fmt_MedItem = dispItem
			Exit Function
		End If
		dispItem = MedsLst_All(medLstIndx).Med_Code
		dispItem &= " [" & vMed.Strength & " - " & vMed.Dosage & "]"

		fmt_MedItem = dispItem
	End Function

#End Region

#Region "Get selected item functions"
	''' <summary>
	''' The default result is the visit medication whose Revision_No equals visit_revno, or an empty
	''' Visit_Med. A selected dose replaces it.
	''' </summary>
	Private Function Get_CurrentMed(ByVal onlyIfChecked As Boolean) As Visit_Med
		'Returns a Visit_Med structure corresponding to the selected ListView item.
		Dim selIndx As Integer
		Dim curDose As dispMedDose
		Get_CurrentMed = New Visit_Med
		If 0 < meds_lst.Count Then
			For selIndx = 0 To meds_lst.Count - 1
				If meds_lst(selIndx).Revision_No = visit_revno Then
					Get_CurrentMed = meds_lst(selIndx)
					Exit For
				End If
			Next selIndx
		End If
		If lv_Medication.Items.Count = 0 Then Exit Function			'Nothing in the list, so set everything to default value
		selIndx = Get_Selected_Med_Proc(0)
		If selIndx = -1 Then
			'Nothing selected, so set everything to default value
			Exit Function
		End If
		curDose = disp_MedDoses(selIndx)
		If onlyIfChecked AndAlso Not curDose.IsChecked Then Exit Function				'If onlyIfChecked==True then don't really return a value unless it's checked.  That indicates if we have a valid value for entry into the DB would be coming later.
		Get_CurrentMed = Set_CurMed(curDose)
	End Function

	Private Function Get_CurrentProc(onlyIfChecked As Boolean) As Visit_Proc
		'Returns a Visit_Proc structure corresponding to the selected ListView item.
		Dim curDtl As dispProcDtl
		Get_CurrentProc = New Visit_Proc
		If lv_Procedure.Items.Count = 0 Then Exit Function
		Dim selIndx As Integer = Get_Selected_Med_Proc(1)
		If selIndx = -1 Then Exit Function           'Valid visit date but no selected item is not an error (:20210430-02)
		curDtl = disp_ProcDtls(selIndx)
		If onlyIfChecked AndAlso Not curDtl.IsChecked Then Exit Function
		Get_CurrentProc = Set_CurProc(curDtl)
	End Function

	''' <summary>
	''' An exact Dose_No match returns at once. Otherwise the last row with a matching Med_No wins,
	''' and -1 means no row has this key.
	''' </summary>
	Private Function Get_lvMedIndex(medKey As Integer, medNo As Integer) As Integer
		Get_lvMedIndex = -1     'Initialize the ListView's data index
		For datindx = 0 To disp_MedDoses.Count - 1
			With disp_MedDoses(datindx)
				If medKey = .Med_Key Then
					If medNo = .Dose_No Then
						Get_lvMedIndex = datindx
						Exit Function
					Else
						If medNo = .Med_No Then Get_lvMedIndex = datindx
					End If
				End If
			End With
		Next datindx
	End Function

#End Region

End Class
