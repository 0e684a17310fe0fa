' Keeps a clinic visit window's records in step with what the user entered: a caption showing the
' person's date of birth, age, grade and ID; the visit documents tab; the saved visit with its
' medication, procedure, special and impairment-assessment rows; and the medication stock counts.
' Update_Visit_Recs is the save path. It picks today's visit record, checks it, may renumber the
' visit through UpdateVisitNoIfNeeded, and writes every flagged table in one database transaction.
' Stock counts are adjusted by Update_All_MedCounts only after that commit. Both save routines
' record a step number in a local variable so that an error message can report where the failure
' happened.
Option Compare Text
Option Explicit On
Imports NAV4_DBAcc
Imports DorvaLor
Partial Public Class VisitDtl
	Inherits System.Windows.Window

#Region "Dictionary:  Patient Visit Information and Processes"
#End Region

#Region "Sub Processes:  Patient Visit Information and Processes"
	''' <summary>
	''' typ 0 builds the caption from cur_stud and typ 1 from cur_tchr. Any other value clears the
	''' caption. The same text goes to both the label content and its tooltip.
	''' </summary>
	Private Sub Update_Age_Text(ByVal typ As Integer)
		Dim Age_Text As String
		Try
			'' Show the Date of Birth, Age and Grade in a string
			Select Case (typ)
				Case 0 '' Student
					With cur_stud
						' A birth date before 1/3/1900 counts as unset, so the DOB, age and grade
						' are left out. The ID can still be appended, which gives text such as "
						' ID: 123".
						If .Date_of_Birth < #1/3/1900# Then
							Age_Text = ""
						Else
							Age_Text = "DOB: " & .Date_of_Birth.ToString("M/d/yy")
							' The text from fmtAge has "Age:" and all spaces removed and is then
							' bracketed, so the result reads like "DOB: 5/7/12 [11y]" when fmtAge
							' returns that kind of text.
							Age_Text &= " [" & Share_Rpts.fmtAge(.Date_of_Birth).Replace("Age:", "").Replace(" ", "") & "]"
							Age_Text &= "   Grade: " & Convert_Grade(.Grade)
						End If
						If .Student_ID.Trim.Length > 0 Then
							Age_Text &= "   ID: " & .Student_ID
						End If
					End With
				Case 1 '' Teacher
					Age_Text = "Grade: " & Convert_Grade(cur_tchr.Grade)
				Case Else
					Age_Text = ""
			End Select
			lbl_Grade.Content = Age_Text
			lbl_Grade.ToolTip = Age_Text
		Catch ex As Exception
			' Errors are logged only when tracing is on, and the label keeps its previous text.
			If uiTrace Then Logit.LogMulti("VisitDtl.Update_Age_Text: Error - " & ex.Message)
		End Try
	End Sub

	''' <summary>
	''' Moves stock counts by the difference between what each non-excluded visit medication now
	''' uses and what was already charged, as recorded in previouslyEntered. A second pass then
	''' restores the stock for recorded medications that are no longer in the visit. Pass "Cancel"
	''' as typ to reverse the amounts instead.
	''' </summary>
	Private Sub Update_All_MedCounts(ByVal typ As String)
		Dim medKey As Integer
		Dim seqNo As Integer
		Dim medUniqueKey As Long
		Dim thMed As Visit_Med
		Dim updValue As Decimal
		Dim rvsValue As Decimal
		Dim medIndex As Integer
		Dim mdzIndex As Integer
		Dim mdzMed As MedGeneral
		Dim medPtr As Integer
		Dim prevValues As Decimal
		Dim misc1 As Integer

		Dim updMedzList As List(Of Long)

		Try
			medPtr = 0
			inProc.ProgStart()
			Me("Med") = False
			If uiTrace Then Logit.LogMulti("VisitDtl:Update_All_MedCounts-Search for medication to decrement")
			'' Update all Medication Counts
			updMedzList = New List(Of Long)
			medPtr = 1
			' The list is walked from the end, so for repeated entries with the same key and
			' revision only the last one is charged. Earlier duplicates are skipped through
			' updMedzList.
			For ndx As Integer = meds_lst.Count - 1 To 0 Step -1
				thMed = meds_lst(ndx)
				medIndex = MedsLst_All.Find_Index(thMed.Med_Key)
				medPtr = 2
				' Medications that are missing from MedsLst_All, or whose Prescription is 2, are
				' neither charged nor added to updMedzList.
				If medIndex > -1 AndAlso MedsLst_All(medIndex).Prescription <> 2 Then
					medPtr = 3
					medKey = thMed.Med_Key
					seqNo = thMed.Med_No
					' Packs the key and sequence into one number, for example key 42 with sequence
					' 3 gives 4200003. The second pass unpacks it with \ and Mod 100000, so a
					' sequence must stay below 100000.
					medUniqueKey = CLng(medKey) * 100000 + seqNo
					If thMed.Revision_No = Me.visit_revno Then
						medPtr = 4
						If Not updMedzList.Contains(medUniqueKey * 10 + thMed.Revision_No) Then
							medPtr = 5
							prevValues = 0
							rvsValue = 0
							' previouslyEntered holds triples of (packed key, previous amount,
							' revised amount). When no triple matches, misc1 ends past the last
							' triple, so the guarded writes below are skipped and both amounts
							' stay 0.
							For misc1 = 0 To previouslyEntered.Count - 3 Step 3
								If previouslyEntered(misc1) = medUniqueKey Then
									prevValues = previouslyEntered(misc1 + 1)
									rvsValue = previouslyEntered(misc1 + 2)
									Exit For
								End If
							Next
							'' Get amount of medication administered
							'' If 'Cancel' processing, then subtract amount being cancelled from current count for current
							'' or most recent entry
							''
							'' If not 'Cancel' processing, calculate amount being administered, subtract off previously updated value (if any)
							'' and update medication count
							updValue = MedCount_Get(thMed.Dosage)
							If typ <> "Cancel" Then
								' An administration time outside 1 to 2400 counts as not given, so
								' nothing is charged for it.
								If thMed.Med_Time < 1 OrElse thMed.Med_Time > 2400 Then
									updValue = 0
								End If
							End If
							medPtr = 6 '' Med Count Update
							If typ = "Cancel" Then
								medPtr = 7
								' When cancelling, the charge is reversed. With previous 0 and
								' revised 2, updValue is -2, and because the count is updated by
								' -updValue, 2 units are added back. The revised slot is then
								' zeroed.
								updValue = prevValues - rvsValue
								If previouslyEntered.Count > (misc1 + 2) Then previouslyEntered(misc1 + 2) = 0
							Else
								' With revised 2 and a dosage of 3, updValue becomes 1 and the
								' slot becomes 3. A later save with the same dosage then computes
								' 0 and changes nothing.
								If updValue = rvsValue Then
									updValue = 0
								Else
									medPtr = 8
									updValue -= rvsValue
									If previouslyEntered.Count > (misc1 + 2) Then previouslyEntered(misc1 + 2) += updValue
								End If
							End If
							medPtr = 9
							If uiTrace Then Logit.LogMulti("VisitDtl:Update_All_MedCounts-Med count fetched (item #" & (misc1 \ 3).ToString & ")")
							' A small tolerance stops Decimal noise from triggering a database
							' count update.
							If Math.Abs(updValue) > 0.0001 Then
								medPtr = 11
								If uiTrace Then Logit.LogMulti("VisitDtl:Update_All_MedCounts-Check if update needed (item #" & ndx.ToString & ")")
								mdzIndex = GetMedzIndex(medKey, seqNo)
								medPtr = 12 '' Med Count Update
								If mdzIndex > -1 Then
									medPtr = 13
									mdzMed = cur_stud.Medz(mdzIndex)
									medPtr = 14 '' Med Count Update
									' The sign is flipped so that a positive administered amount
									' lowers the count.
									MedCount_Upd(cur_stud.Student_Key, mdzMed.Med_Key, mdzMed.Med_No, -updValue, mdzMed.MedCount, cur_visit.Visit_Date, "Updated From VisitDtl_1")
									If uiTrace Then Logit.LogMulti("VisitDtl:Update_All_MedCounts-Med count updated (item #" & ndx.ToString & ")")
									medPtr = 15 '' Med Count Update
								End If
							End If
						End If
					End If
					medPtr = 16
					If uiTrace Then Logit.LogMulti("VisitDtl:Update_All_MedCounts-Track medications processed (item #" & ndx.ToString & " and medication " & medUniqueKey.ToString & ")")
					' The key is recorded even when the revision did not match visit_revno, which
					' keeps it out of the second pass.
					updMedzList.Add(medUniqueKey * 10 + thMed.Revision_No)
					medPtr = 17
				End If
			Next
			medPtr = 18
			' Second pass: any recorded medication whose key with the current revision was not
			' seen above has been removed from the visit, so its earlier charge is refunded.
			If previouslyEntered.Count > 0 Then
				medPtr = 19
				For misc1 = 0 To previouslyEntered.Count - 3 Step 3
					medPtr = 20
					updValue = previouslyEntered(misc1)
					If Not updMedzList.Contains(updValue * 10 + visit_revno) Then
						' Unpacks the key, for example 4200003 gives medKey 42 and seqNo 3.
						medKey = CLng(updValue) \ 100000
						seqNo = CLng(updValue) Mod 100000
						medPtr = 21 '' Med Count Update
						medIndex = -1
						For mdz = 0 To cur_stud.Medz.Count - 1
							If cur_stud.Medz(mdz).Med_Key = medKey Then
								' The low part is matched against Dose_No. seqNo is then replaced
								' by that dose's Med_No before the count update.
								For Each med As MedDose In cur_stud.Medz(mdz).Doses
									If med.Dose_No = seqNo Then
										medIndex = mdz
										seqNo = med.Med_No
										Exit For
									End If
								Next
								If medIndex > -1 Then Exit For
							End If
						Next
						medPtr = 22 '' Med Count Update
						If medIndex > -1 Then
							medPtr = 23 '' Med Count Update
							' Adds back previous plus revised, then zeroes both, so a repeat call
							' does not refund the same amount twice.
							prevValues = previouslyEntered(misc1 + 1) + previouslyEntered(misc1 + 2)
							MedCount_Upd(cur_stud.Student_Key, medKey, seqNo, prevValues, cur_stud.Medz(medIndex).MedCount, cur_visit.Visit_Date, "Updated From Visit_Dtl_2")
							If uiTrace Then Logit.LogMulti("VisitDtl:Update_All_MedCounts-Med count updated (item #" & medIndex.ToString & ")")
							previouslyEntered(misc1 + 1) = 0
							previouslyEntered(misc1 + 2) = 0
						End If
					End If
					medPtr = 24 '' Med Count Update
				Next
			End If
			medPtr = 25
		Catch ex As Exception
			If uiTrace Then Logit.LogMulti("VisitDtl.Update_All_MedCounts: Error - " & ex.Message)
			' medPtr tells which step failed. Whether the exception is rethrown depends on the
			' error handler's answer.
			rethrow = errhdlr.HandleError(Error_Handler.ErrActions.MsgOnly, 235518, "Error updating med counts " &
										  "(location = " & medPtr.ToString & ").",
										  ex, "No remedy is available.", "VisitDtl:Update_All_MedCounts")
			If rethrow Then Throw
		Finally
			' Runs on success and on failure, so the progress indicator always stops and Cancel
			' follows is_editable.
			inProc.ProgStop()
			cmd_Cancel.IsEnabled = is_editable
		End Try
	End Sub

	''' <summary>
	''' Shows the visit's documents in the Documents tab. The child control is reloaded only when
	''' the student or visit sequence has changed.
	''' </summary>
	Private Sub Update_DocsTab()
		Dim nwForm As uc_Docs
		Dim prevVisitVal As Integer = -1
		'' NOTE: Here you work with a subform's constructor, NOT the parent form's!
		If tab_VisDtl_Documents.Content.GetType().ToString() = "System.String" Then
			nwForm = New uc_Docs
			tab_VisDtl_Documents.Content = nwForm
		Else
			nwForm = DirectCast(tab_VisDtl_Documents.Content, uc_Docs)
		End If

		' prevVisitVal starts at -1 and is passed with the visit and revision numbers. Afterwards
		' it is compared with, and stored as, the control's Seq_No.
		convertSeq_No(prevVisitVal, cur_visit.Visit_No, visit_revno)

		With nwForm
			' All properties are set before Remote_Cmd = "Refresh", so the refresh sees the new
			' student, sequence and edit state.
			If .Student_Key <> cur_stud.Student_Key OrElse .Seq_No <> prevVisitVal Then
				.Student_Key = cur_stud.Student_Key
				.School_No = cur_stud.School_No
				.Document_Type = "Visit Docus"
				.displayArea = DisplayInfo
				.docs2BDeleted = docs2BDeleted
				.Seq_No = prevVisitVal
				.NoChanges = Not is_editable
				.Remote_Cmd = "Refresh"
			End If
		End With
	End Sub

	''' <summary>
	''' Saves the current visit and its child tables in one transaction. It returns True when there
	''' is nothing to save or the save succeeded, and False on invalid data or a rollback. When
	''' updMedCnts is False, the stock-count adjustment is deferred by setting the Med flag again.
	''' </summary>
	Private Function Update_Visit_Recs(ByVal updMedCnts As Boolean) As Boolean
		' A Static local guards against re-entry, for example through Do_Events. It is cleared in
		' the Finally block on every path after it is set.
		Static re As Boolean
		' School 999 is never saved, and this check runs before the re-entry guard.
		If cur_stud.School_No = 999 Then Return True

		Dim temp As String
		Dim mydate As DateTime
		Dim ndx As Integer
		Dim js As Integer
		Dim procPtr As Integer = 1
		Dim toBeReturned As Boolean

		'' Don't enter again while already executing
		If re Then
			If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-Previous call in operation; exit")
			Return True
		Else
			re = True
		End If

		If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-Entering program, first time")

		Try
			Dim updMedList As Boolean
			Dim mindx As Integer
			Dim recDate As String

			inProc.ProgStart()
			updMedList = False
			procPtr = 2 '' Visit Date Updates

			'' Generate NIC_NOC entries as needed
			AssureNotesSet()

			' Exits early unless some visit section is flagged as changed or the IHPz care-plan
			' entries were modified.
			toBeReturned = Me("Any") OrElse cur_stud.Modified("IHPz")
			If Not toBeReturned Then
				procPtr = 3 '' Visit Date Updates
				If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-No updates to perform, exit")
				Return True
			End If
			mydate = Date.Today
			temp = mydate.ToString("M/dd/yy")
			procPtr = 4 '' Visit Date Updates
			' If the window was opened on another day, or the current record was not last changed
			' today, switch to the record last changed today or on the opening day.
			If temp <> dateRecOpened OrElse
					cur_visit.Last_Changed.ToString("M/dd/yy") <> temp Then
				If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-Find current day's record to be updated")
				procPtr = 5 '' Visit Date Updates
				mindx = -1
				For js = 0 To visit_lst.Count - 1
					mydate = visit_lst(js).Last_Changed
					recDate = mydate.ToString("M/dd/yy")
					If recDate = temp OrElse recDate = dateRecOpened Then
						mindx = js
						Exit For
					End If
				Next js
				procPtr = 6 '' Visit Date Updates
				If mindx = -1 Then
					' With no date match, a lone record is used only when the day has changed
					' since opening.
					If temp <> dateRecOpened AndAlso visit_lst.Count = 1 Then
						mindx = 0
					Else
						procPtr = 7 '' Visit Date Updates
						If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-No current day's record found; exit")
						Return True
					End If
				End If
				If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-Set current day's record")
				cur_visit = visit_lst(mindx)
			End If
			procPtr = 8 '' Visit Date Updates
			'' If no key, then enter it!
			If vstr_typ = 2 And cur_visit.Student_Key = 0 Then
				cur_visit.Student_Key = 999
			Else
				If cur_visit.Student_Key < 1 Then
					toBeReturned = True
					Me("Log") = False
					If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-Record has no Student Key (Cancel)")
					Return True
				End If
				If cur_visit.Visit_No < 1 Then
					temp = "Some information about the visit must be entered." & CRLF
					temp &= "Please enter visit information for the Student."
					SharedFns.ShowMsg(temp, "Visit Info Missing")
					If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-No Visit_No in record; exit")
					Return True
				End If
				If cur_visit.Revision_No < 0 Then
					cur_visit.Revision_No = 0
				End If
			End If
			procPtr = 9 '' Visit Date Updates
			' Exit Try leaves toBeReturned False. The Finally block still runs, and the function
			' returns False.
			If Chk4ValidData(cur_visit) = False Then
				toBeReturned = False
				If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-Visit data is inconsistent or incomplete; exit")
				Exit Try
			End If
			'' All data is consistent and complete; so, continue!
			If checkVisitNo Then Call UpdateVisitNoIfNeeded()

			Call Do_Events()
			If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-Begin update process")
			If Me("Log") OrElse toBeReturned Then
				procPtr = 10 '' Visit Date Updates
				cur_visit.Recorded_By = NA_Globals.NursesInitials
				If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-Set default values when values are missing")
				' A missing departure time is set to now unless the notes mark a missed medication
				' or procedure.
				If cur_visit.Time_Out < 1 Then
					procPtr = 11 '' Visit Date Updates
					If Not cur_visit.Notes.ToUpper.Contains("MISSED MED") AndAlso
							Not cur_visit.Notes.ToUpper.Contains("MISSED PROC") Then
						procPtr = 12 '' Visit Date Updates
						cur_visit.Time_Out = CShort(Get_CurTime())
					End If
				End If
				procPtr = 13 '' Visit Date Updates
				If cur_visit.Admitted_By.Trim.Length = 0 Then
					procPtr = 14 '' Visit Date Updates
					cur_visit.Admitted_By = NA_Globals.NursesInitials
				End If

				procPtr = 15 '' Visit Date Updates
				If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-Start SQL Transaction")
				' Every write from here to Commit is undone by the Rollback below if any step
				' throws.
				DB_Access.Transaction("Begin")
				Try
					procPtr = 16 '' Visit Date Updates
					' tobe_Updated chooses between updating and inserting the visit row. It is set
					' True after a successful commit, so later saves update.
					If tobe_Updated Then
						procPtr = 17 '' Visit Date Updates
						visit_lst.DB_UpdRec(cur_visit)
						If vstr_typ = 0 Then
							TblsUpdated.DB_AddRec(TblsUpdated.Cre8Rec(cur_visit.Student_Key, "Visit_Log",
																	  "Updated in Clinic Visit"))
						End If
						If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-Visit record updated")
					Else
						procPtr = 18 '' Visit Date Updates
						visit_lst.DB_AddRec(cur_visit)
						If vstr_typ = 0 Then
							TblsUpdated.DB_AddRec(TblsUpdated.Cre8Rec(cur_visit.Student_Key, "Visit_Log",
																	  "Added in Clinic Visit"))
						End If
						If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-Visit record added")
					End If

					procPtr = 19 '' Visit Date Updates
					If Me("Med") Then
						procPtr = 20 '' Visit Date Updates
						' Each child table is replaced, not merged: rows for this student, visit
						' and revision are deleted, then the in-memory list is written back.
						meds_lst.DB_Delete(NA_Globals.DBType, cur_visit.Student_Key, cur_visit.Visit_No,
										   cur_visit.Revision_No)
						procPtr = 21 '' Visit Date Updates
						meds_lst.DB_Update()
						updMedList = (vstr_typ = 0)
						Call Do_Events()
						If vstr_typ = 0 Then _
								TblsUpdated.DB_AddRec(TblsUpdated.Cre8Rec(cur_visit.Student_Key,
																		  "Visit_Meds",
																		  "From Clinic Visit"))
						If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-Visit_Meds processing completed")

					End If

					If Me("Proc") Then
						procPtr = 22 '' Visit Date Updates
						procs_lst.DB_Delete(NA_Globals.DBType, cur_visit.Student_Key, cur_visit.Visit_No,
											cur_visit.Revision_No)
						procPtr = 23 '' Visit Date Updates
						procs_lst.DB_Update()
						Call Do_Events()
						If vstr_typ = 0 Then
							TblsUpdated.DB_AddRec(TblsUpdated.Cre8Rec(cur_visit.Student_Key,
																	  "Visit_Procs",
																	  "From Clinic Visit"))
						End If
						If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-Visit_Procs processing completed")
					End If

					procPtr = 24 '' Visit Date Updates
					If Me("Spcl") Then
						If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-Start 'Specials' processing")

						procPtr = 25 '' Visit Date Updates
						spcls_lst.DB_Delete(NA_Globals.DBType, cur_visit.Student_Key, cur_visit.Visit_No,
											cur_visit.Revision_No)
						If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-Special record deleted")

						procPtr = 26 '' Visit Date Updates
						spcls_lst.DB_Add()
						If vstr_typ = 0 Then
							TblsUpdated.DB_AddRec(TblsUpdated.Cre8Rec(cur_visit.Student_Key,
																	  "Visit_Special",
																	  "From Clinic Visit"))
						End If
						If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-Special record re-added")
					End If

					If Me("ImpAss") Then
						If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-Start 'Impairment Assessment' processing")

						procPtr = 251 '' Visit Date Updates
						impAss_lst.DB_Delete(NA_Globals.DBType, cur_visit.Student_Key, cur_visit.Visit_No,
											cur_visit.Revision_No)
						If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-Impairment Assessment record deleted")

						procPtr = 261 '' Visit Date Updates
						impAss_lst.DB_Add()
						If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-Impairment Assessment record re-added")
					End If

					procPtr = 27 '' Visit Date Updates
					If cur_stud.Modified("IHPz") Then
						procPtr = 28 '' Visit Date Updates
						If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-Begin NIC-NOC updates")

						'' Backward search thru IHPz for entries dated 'Today'; start with most recent entry.
						'' Don't stop with first entry, but keep going since more than 1 entry could have today's date
						For ndx = IHPz.Count - 1 To 0 Step -1
							' The backward loop keeps indices valid when RemoveAt drops new,
							' unmodified entries dated today. Other entries from today are stamped
							' with this visit and saved.
							If IHPz(ndx).ChangeDate = Date.Today Then
								If IHPz(ndx).IsNew AndAlso Not IHPz(ndx).NicNocs.Modified Then
									'' Delete the record
									IHPz.RemoveAt(ndx)
								Else
									'' Update record
									IHPz(ndx).Changed_By = NA_Globals.NursesInitials
									IHPz(ndx).Visit_No = cur_visit.Visit_No
									IHPz(ndx).Revision_No = cur_visit.Revision_No
									procPtr = 29 '' Visit Date Updates
									IHPz.DB_UpdRec(IHPz(ndx))
								End If
							End If
						Next
						procPtr = 30 '' Visit Date Updates
						If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-NIC_NOC updates succeeded")
					End If

					Call Do_Events()

					If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-Update process succeeded; do SQL Commit")
					procPtr = 31 '' Visit Date Updates
					DB_Access.Transaction("Commit")

					SoundBeep()

					toBeReturned = True
					' StartUp_Shutdown is forced False only while every change flag is cleared,
					' then restored.
					Dim tmpStartUp As Boolean = StartUp_Shutdown
					StartUp_Shutdown = False
					Me("All") = False
					StartUp_Shutdown = tmpStartUp
					cur_stud.Modified("IHPz") = False
					tobe_Updated = True
					checkVisitNo = False
					procPtr = 32 '' Visit Date Updates
				Catch ex As Exception
					' After a rollback the flags stay set, so a later save retries the same
					' changes.
					DB_Access.Transaction("Rollback")
					toBeReturned = False
					Call Do_Events()
					If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-Update process failed; do SQL Rollback")
					Call errhdlr.HandleError(Error_Handler.ErrActions.Warning, 235396,
											 "Error occurred when Updating the Clinic Visit record" &
											 " (location=" & procPtr.ToString & ").",
											 ex, "No remedy is available.", "VisitDtl:Update_Visit_Recs")
					Return False
				End Try

				'' Update_All_MedCounts AFTER database commit is completed for changes to the Cur_Visit
				'' and related tables
				If updMedList Then
					procPtr = 33 '' Visit Date Updates
					' Stock counts change only after the commit. If the caller defers them, the
					' Med flag is raised again so the medications are handled on a later pass.
					If updMedCnts Then
						If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-Medications list updated")
						Call Update_All_MedCounts("Update")
					Else
						Me("Med") = True
					End If
					procPtr = 34 '' Visit Date Updates
				End If
			Else
				procPtr = 35 '' Visit Date Updates
				If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-No modifications, so exit")
				Return True
			End If
			procPtr = 36 '' Visit Date Updates
			If uiTrace Then Logit.LogMulti("VisitDtl:Update_Visit_Recs-Exiting procedure")
		Catch ex As Exception
			rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Warning, 235397, "Error saving visit record data" &
										  " (location=" & procPtr.ToString & ").",
										  ex, "No remedy is available.", "VisitDtl:Update_Visit_Recs")
			If rethrow Then Throw
		Finally
			inProc.ProgStop()
			cmd_Cancel.IsEnabled = is_editable
			' Clearing the guard here lets the next save run, whatever path this one took.
			re = False
		End Try
		Return toBeReturned
	End Function

	''' <summary>
	''' Gets the next visit key for the visitor. If it differs, the key is copied to the visit and
	''' to every row of each child list, so their keys match the renumbered visit, and the backup is
	''' rewritten under the new number.
	''' </summary>
	Private Sub UpdateVisitNoIfNeeded()
		Dim tempOrgVisitNo As Integer
		Dim tempVisitNo As Integer

		visit_key = visit_lst.Get_Next_Key(vstr_key)
		If cur_visit.Visit_No <> visit_key Then
			tempOrgVisitNo = cur_visit.Visit_No

			'' Update ALL tables where Visit_No is part of key
			cur_visit.Visit_No = visit_key
			For tempVisitNo = 0 To visit_lst.Count - 1
				visit_lst(tempVisitNo).Visit_No = visit_key
			Next
			For tempVisitNo = 0 To meds_lst.Count - 1
				meds_lst(tempVisitNo).Visit_No = visit_key
			Next
			For tempVisitNo = 0 To procs_lst.Count - 1
				procs_lst(tempVisitNo).Visit_No = visit_key
			Next
			For tempVisitNo = 0 To spcls_lst.Count - 1
				spcls_lst(tempVisitNo).Visit_No = visit_key
			Next
			For tempVisitNo = 0 To impAss_lst.Count - 1
				impAss_lst(tempVisitNo).Visit_No = visit_key
			Next

			'' Now update backup file
			backupRec.Delete(cur_visit.Student_Key, "VL", tempOrgVisitNo.ToString)
			' The Log flag is raised so the renumbered visit row is written on this save, and the
			' backup is then saved with the current changed elements.
			Me("Log") = True
			backupRec.Backup("VL", ChangedElements)
		End If
	End Sub
#End Region

End Class
