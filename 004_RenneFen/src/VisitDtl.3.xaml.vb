' Handles the buttons of a visit-detail window: cancel, finish, control panel, impairment
' assessment, print, student info and template deletion. The handlers share the form's state:
' is_editable (refreshed by Set_Editable_Record), cur_visit and visit_lst for the open visit,
' vstr_typ for the kind of visit, and StartUp_Shutdown as the close guard. Cancel and Finished
' validate or confirm first, then close the window only once. Option Compare Text makes every
' string comparison here case-insensitive, so "bloodpress" still matches "BloodPress".
Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports DorvaLor

Partial Public Class VisitDtl
	Inherits System.Windows.Window

'================================================================================
Private Sub cmd_Cancel_Click(sender As Object, e As RoutedEventArgs) _
		Handles cmd_Cancel.Click

 ' The Static flag keeps its value between calls, so a second click is ignored while this handler
 ' is still running, for example while one of its message boxes is open; Finally always clears it.
 Static InProc As Boolean
	If InProc Then Exit Sub

	Try
		Dim Cmt, Msg, Today_str As String
		Dim this_Day As Date
		Dim indx As Integer
		Dim recordHandled As Boolean

		InProc = True
		' The button is turned back on only on the path where the user chooses to keep the record;
		' the other paths go on to close the window.
		cmd_Cancel.IsEnabled = False

		If uiTrace Then Logit.LogMulti("VisitDtl:cmd_Buttons_Click-Cancel button clicked")

		' is_editable must be refreshed before the three-way branch: editable non-template visit,
		' template (vstr_typ 3), or read-only.
		Call Set_Editable_Record()
		If is_editable AndAlso vstr_typ <> 3 Then
			this_Day = Date.Today
			' Dates are compared as "M/dd/yy" text, so only the calendar day counts. A
			' Last_Changed of 3/05/24 14:10 matches a today of 3/05/24.
			Today_str = this_Day.ToString("M/dd/yy")

			' Deletion is offered only for a saved visit (Visit_No > 0) that is being updated and
			' was last changed today; any other case falls through to the plain cancel prompt.
			If tobe_Updated AndAlso cur_visit.Visit_No > 0 Then
				this_Day = cur_visit.Last_Changed
				If this_Day.ToString("M/dd/yy") = Today_str Then
					' With a single revision in the list the whole visit is deleted; with more,
					' only today's revision is removed.
					If visit_lst.Count() = 1 Then
						Cmt = "Do you want to delete this record (press 'Yes')?" & CRLF

					Else
						Cmt = "Do you want to delete today's updates of this record (press 'Yes')?" & CRLF

					End If
					Cmt &= "Or, do you just want to exit and leave it as is (press 'No')?"

					' The default button is No, so pressing Enter never deletes.
					If MessageBoxResult.Yes = MessageBox.Show(Cmt, "Delete Record?",
							MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) Then
						Try
							' This runs only when previouslyEntered has entries, and it runs
							' before the visit rows are deleted.
							If previouslyEntered.Count > 0 Then
								Call Update_All_MedCounts("Cancel")
							End If

							If visit_lst.Count() = 1 Then
								visit_lst.DB_Delete(NA_Globals.DBType, cur_visit.Student_Key, cur_visit.Visit_No)
							Else
								' The extra Revision_No argument limits the delete to the one
								' revision.
								visit_lst.DB_Delete(NA_Globals.DBType, cur_visit.Student_Key, cur_visit.Visit_No, cur_visit.Revision_No)
							End If
							' Records the deletion in the updated-tables log for this student.
							TblsUpdated.DB_AddRec(TblsUpdated.Cre8Rec(cur_visit.Student_Key, "Visit_Log",
								"Deleted in Clinic Visit"))

							' Notice rows are matched on an Immunizations value of
							' "[Visit_No-Revision_No]"; visit 42, revision 3 gives '[42-3]'. Both
							' parts are numbers converted with ToString.
							Cmt = "Delete From ImmunNotice" & " Where Student_Key = " & cur_visit.Student_Key.ToString() &
									" And Immunizations = '" & "[" & cur_visit.Visit_No.ToString() & "-" &
									cur_visit.Revision_No.ToString() & "]'"

							Call DB_Access.Run_SQL_Cmd(NA_Globals.DBType, Cmt)

							' Clears the list and replaces cur_visit so that no in-memory copy of
							' the deleted record is left behind.
							visit_lst.Clear()
							Call Set4Cancel()
							cur_visit = New Visit_Log()
							Call SoundBeep()

						Catch Ex As Exception
							' If the error is handled and not rethrown, recordHandled is still set
							' below, so the user is not asked a second time.
							rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Msg_Log_Cont,
							        235378, "Error removing visit record.", Ex,
								"No remedy is available.", "VisitDtl:VisitDtl_cmd_Buttons_Click")
							If rethrow Then Throw
						End Try

					Else
						Call Set4Cancel()
					End If
					' This is set after either answer, so the generic cancel prompt is skipped for
					' a same-day record.
					recordHandled = True
				End If
			End If

			' Reached for new records, records not under update, and records last changed on an
			' earlier day.
			If Not recordHandled Then
				Cmt = "Are you sure want to Cancel this record (press 'Yes')?" & CRLF
				Cmt &= "Or, do you want to retain the data in this record (press 'No')?"

				Dim ans As MessageBoxResult = MessageBox.Show(Cmt, "Cancel Record?",
													MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No)

				' Answering No leaves the window open with its data; the Finally block still
				' clears InProc.
				If MessageBoxResult.No = ans Then
					cmd_Cancel.IsEnabled = True
					Exit Sub
				End If
				Call Set4Cancel()
			End If

		ElseIf vstr_typ = 3 Then
			' For a template, either modified flag triggers the save offer. The window closes
			' below whatever the answer is.
			If VstRecModified("Med") OrElse VstRecModified("Log") Then
				Msg = "Changes have been made to this template." & CRLF
				Msg &= "Would you like to save these changes before exiting?"
				Dim ans As MessageBoxResult = MessageBox.Show(Msg, "Save Before Exiting?",
						MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No)
				If MessageBoxResult.Yes = ans Then
					cmd_TemplateSave_Click(sender, e)
				End If
			End If

		Else
			' In read-only mode, the first visit in the list changed today becomes cur_visit
			' before Set4Cancel. If none matches, cur_visit is left as it was.
			this_Day = Date.Today
			Today_str = this_Day.ToString("M/dd/yy")
			For indx = 0 To visit_lst.Count() - 1 Step 1
				this_Day = visit_lst(indx).Last_Changed
				If this_Day.ToString("M/dd/yy") = Today_str Then
					cur_visit = visit_lst(indx)
					Exit For
				End If
			Next
			Call Set4Cancel()
		End If

		If uiTrace Then Logit.LogMulti("VisitDtl:cmd_Buttons_Click-Call Form_Unload procedure")
		' The flag is set before Close, so a repeated close request is skipped. Clearing
		' is_editable here marks the record as no longer open for editing.
		If Not StartUp_Shutdown Then
			StartUp_Shutdown = True
			is_editable = False
			Me.Close()
		End If

	Catch Ex As Exception
		rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Msg_Log_Cont,
						235379, "Error processing 'Cancel' action.", Ex,
				"No remedy is available.", "VisitDtl:cmd_Cancel_Click")
		If rethrow Then Throw

	Finally
		If uiTrace Then Logit.LogMulti("VisitDtl:cmd_Cancel_Click-Exit")
		InProc = False
	End Try
End Sub

'================================================================================
Private Sub cmd_ControlPanel_Click(sender As Object, e As RoutedEventArgs) _
		Handles cmd_ControlPanel.Click
	' A negative index means no control panel window is open, and then nothing happens. Otherwise
	' the panel is restored from minimized and brought forward.
	Dim Cur_Indx As Integer = CntrlHelpers.Get_Form_Index("ControlPanel")
	If Cur_Indx >= 0 Then
		Dim frm As ControlPanel = My.Application.Windows(Cur_Indx)
		frm.WindowState = WindowState.Normal
		CntrlHelpers.Form2Front(frm)
	End If
End Sub

'================================================================================
Private Sub cmd_Finished_Click(sender As Object, e As RoutedEventArgs) _
		Handles cmd_Finished.Click
	' This procedure updates any changes to the visit file and then exits.

 Static InProc As Boolean
	If InProc Then Exit Sub

	Try
		Dim Msg, sTime, iTime As String
		Dim iCopy As Integer

		InProc = True

		If uiTrace Then Logit.LogMulti("VisitDtl:cmd_Finished_Click-Finish button clicked")

		Call Set_Editable_Record()
		If is_editable AndAlso cmd_Cancel.Visibility = Visibility.Visible Then
			' sTime and iTime are Time In and Time Out. An existing visit (visit_key > 0) with a
			' blank Time In skips the time checks, as does a visit with both fields empty. Only
			' the first test trims spaces.
			sTime = txt_AdmitTimes_0.Text
			iTime = txt_AdmitTimes_1.Text

			' An existing visit that is being viewed should never end up in the
			' situation that follows. However, the code below would be best if
			' someone decides enable the changing of the visit dates in the future.
			'
			If visit_key > 0 AndAlso sTime.Trim.Length = 0 Then
			ElseIf sTime.Length <> 0 OrElse iTime.Length <> 0 Then
				' A missing Time In switches to the first tab and focuses the field, and the
				' window stays open.
				If sTime.Length = 0 Then
					ShowMsg("To record this visit properly, you must enter a 'Time In'.", "Start Time Missing")
					tab_VisDtl.SelectedIndex = 0
					txt_AdmitTimes_0.Focus()
					Exit Sub

				ElseIf iTime.Length = 0 Then
					' A missing Time Out can be filled with the current time, or the user is sent
					' back to the field.
					Msg = "To record this visit properly, you must enter a 'Time Out'." & CRLF & CRLF
					Msg &= "    To use the current time as 'Time Out', press 'Yes'." & CRLF
					Msg &= "    To enter a different time for 'Time Out', press 'No'."
					Dim ans As MessageBoxResult = MessageBox.Show(Msg, "Use Current Time for 'Time Out'?",
						 MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No)
					If MessageBoxResult.No = ans Then
						tab_VisDtl.SelectedIndex = 0
						txt_AdmitTimes_1.Focus()
						Exit Sub

					Else
						' The new Time_Out is formatted into the text box and marked as a log
						' change, and Set_Buttons refreshes the buttons for the changed state.
						cur_visit.Time_Out = Get_CurTime()
						iTime = FmtTime(cur_visit.Time_Out)
						txt_AdmitTimes_1.Text = iTime
						VstRecModified("Log") = True
						Call Set_Buttons()

					End If
				End If
			End If

			' The med record count is refreshed before the med and procedure time checks; either
			' check failing keeps the window open.
			Call Get_NumMedRecs()
			If Chk_MedTimes() = False Then Exit Sub
			If Chk_ProcTimes() = False Then Exit Sub

			' An Impairment Assessment window still open for this visitor blocks closing; it is
			' brought forward instead.
			iCopy = Get_ImpAss_FormIndex(vstr_key.ToString())
			If -1 <> iCopy Then
				Msg = "Before you close this record you must first" & CRLF
				Msg &= "close the Impairment Assessment form."
				ShowMsg(Msg, "Impairment Assessment Form Still Open")
				Dim frm As ImpairAssess = My.Application.Windows(iCopy)
				CntrlHelpers.Form2Front(frm)
				Exit Sub
			End If
		End If

		If uiTrace Then Logit.LogMulti("VisitDtl:cmd_Buttons_Click-Call Form_Unload procedure")
		' This uses the same single-close guard as Cancel, but is_editable is not cleared here.
		If Not StartUp_Shutdown Then
			StartUp_Shutdown = True
			Me.Close()
		End If

	Catch Ex As Exception
		rethrow = errhdlr.HandleError(Error_Handler.ErrActions.Msg_Log_Cont,
						235379, "Error processing 'Finished' action.", Ex,
				"No remedy is available.", "VisitDtl:cmd_Finished_Click")
		If rethrow Then Throw

	Finally
		If uiTrace Then Logit.LogMulti("VisitDtl:cmd_Finished_Click-Exit")
		InProc = False
	End Try
End Sub

'================================================================================
Private Sub cmd_ImpairAssess_Click(sender As Object, e As RoutedEventArgs) _
		Handles cmd_ImpairAssess.Click

	Dim frmIAss As ImpairAssess
	Dim Cur_Indx As Integer
	Try
		' Only one assessment window per visitor key: an open one is brought forward, and
		' otherwise a new one is built.
		Cur_Indx = Get_ImpAss_FormIndex(vstr_key.ToString)
		If Cur_Indx = -1 Then
			frmIAss = New ImpairAssess()
			frmIAss.Student_Rec = cur_stud

			' Looks for the assessment whose Revision_No matches the current visit revision; iMax
			' stays -1 if there is none.
			Dim iMax As Integer = -1
			For Cur_Indx = 0 To impAss_lst.Count() - 1
				If impAss_lst(Cur_Indx).Revision_No = visit_revno Then
					iMax = Cur_Indx
					Exit For
				End If
			Next

			' When no entry matches, a record is appended and keyed to the current visit. It is a
			' blank record if the list is empty, otherwise a copy of entry 0. With 2 entries and
			' no match, iMax becomes 2, the index of the new entry.
			If iMax = -1 Then
				iMax = impAss_lst.Count()
				If iMax = 0 Then
					impAss_lst.Add(New Visit_ImpAss())
				Else
					impAss_lst.Add(impAss_lst(0).Copy())
				End If
				With impAss_lst(iMax)
					.Student_Key = cur_visit.Student_Key
					.Visit_No = cur_visit.Visit_No
					.Revision_No = visit_revno
				End With

			End If

			frmIAss.ImpAss_AllRecs = impAss_lst
			frmIAss.ImpAss_Rec = impAss_lst(iMax)
			frmIAss.CallingForm = Me
			' The assessment form can edit only when this visit can.
			frmIAss.CanEdit = is_editable
			frmIAss.Show()

		Else
			frmIAss = My.Application.Windows(Cur_Indx)
			CntrlHelpers.Form2Front(frmIAss)
		End If

	Catch ex as Exception
		rethrow = Errhdlr.HandleError(Error_Handler.ErrActions.Msg_Log_Cont,
				235548, "Error displaying Impairment Assessment record.", ex,
				"No remedy is available.", "VisitDtl:cmd_ImpairAssess_Click")
		If rethrow Then Throw
	End Try
End Sub

	'================================================================================
	Private Sub cmd_Print_Click(eventSender As Object, eventArgs As EventArgs) Handles cmd_Print.Click

		Dim msg, RptName, subTitle As String
		' crit is Static and reused across prints, so it is cleared before each new criteria list
		' is built.
		Static crit As RptCriteria = Nothing
		Dim rpt As GenericReport = Nothing, item As sqlItem
		'cmd_Print_Click:
		' This process is called to initiate the printing of Reports

		Static locked As Boolean
		' Re-entry guard. The Finally block resets it even when the code leaves early through Exit
		' Sub inside the Try.
		If locked Then Exit Sub
		locked = True

		Try
			RptName = ""
			RptName = PrtList.GetRpt(cbo_Reports)
			RptName = RptName.Trim()
			If RptName.Length = 0 Then
				msg = "Please select the report that you want from the list to the left"
				ShowMsg(msg, "No Report selected")
				Exit Sub

			Else
				rpt = clsRptList.Get_RptByName(RptName)
				' When vstr_typ is 1, the blood pressure report reads Visit_Log and uses subreport
				' 12.
				If vstr_typ = 1 AndAlso RptName = "BloodPress" Then
					rpt.MainTable = "Visit_Log"
					rpt.SubReportNo = 12
				End If

				If crit Is Nothing Then crit = New RptCriteria
				crit.Clear()

				' Every report is filtered to this visitor by a Student_Key criterion.
				item = New sqlItem(crit.Count)
				With item
					.Type = sqlItem.sqlItemType.Compare
					.Level = 1
					.DataType = sqlItem.sqlItemDataType.GenNumber
					.DataLength = 1
					.DisplayText = "Student Key"
					.TableName = "Visit_Log"
					.ColumnName = "Student_Key"
					.Translate = False
					.SortOrder = 0
					.DataSelected = vstr_key.ToString
				End With
				crit.Add(item)

				'Write current visit info to the db so that the reports that follow will print it properly.
				If is_editable Then
					' The open visit is written first so the report reads current data; a failed
					' save stops printing.
					If Update_Visit_Recs(False) = False Then Exit Sub

					' A Time_Out of 0 or less, or 2360 or more, counts as missing. For new visits
					' (visit_key <= 0) printing stops, even though the save above has already run.
					If cur_visit.Time_Out <= 0 OrElse cur_visit.Time_Out >= 2360 Then
						If visit_key <= 0 Then
							RptName = "Please specify the Time Out for this visit record."
							ShowMsg(RptName, "Visit Record Incomplete")
							Exit Sub
						End If
					End If
				End If

				' The subtitle names the student or teacher, or a fixed label for administrative
				' and template visits.
				Select Case vstr_typ
					Case 0
						subTitle = cur_stud.FullName(True)
					Case 1
						subTitle = cur_tchr.FullName(True)

					Case 2
						subTitle = "Administrative Tasks"

					Case 3
						subTitle = "Visit Template"

					Case Else
						subTitle = cur_stud.FullName(True)
				End Select

				' Visit-level reports add Visit_No and Revision_No filters. The title is the bare
				' subtitle for vstr_typ 2 and 3 and "Visit: " plus the subtitle otherwise.
				If RptName = "Visit_Dtl" OrElse RptName = "Visit_Hist" OrElse RptName = "Visit_Mid" OrElse
									RptName = "ImpAssess" Then
					If vstr_typ >= 2 Then
						RptName = subTitle
					Else
						RptName = "Visit: " & subTitle
					End If

					item = New sqlItem(crit.Count)
					With item
						.Type = sqlItem.sqlItemType.Compare
						.Level = 1
						.DataType = sqlItem.sqlItemDataType.GenNumber
						.DataLength = 1
						.DisplayText = "Visit Number"
						.TableName = "Visit_Log"
						.ColumnName = "Visit_No"
						.Translate = False
						.SortOrder = 0
						.DataSelected = visit_key.ToString
					End With
					crit.Add(item)

					item = New sqlItem(crit.Count)
					With item
						.Type = sqlItem.sqlItemType.Compare
						.Level = 1
						.DataType = sqlItem.sqlItemDataType.GenNumber
						.DataLength = 1
						.DisplayText = "Revision Number"
						.TableName = "Visit_Log"
						.ColumnName = "Revision_No"
						.Translate = False
						.SortOrder = 0
						.DataSelected = visit_revno.ToString
					End With
					crit.Add(item)

				ElseIf RptName = "Asthma" Then
					RptName = "Flowmeter: " & subTitle

				ElseIf RptName = "Diabetes" Then
					RptName = "Glucometer: " & subTitle

				ElseIf RptName = "BloodPress" Then
					RptName = "Blood Pressure: " & subTitle

				ElseIf RptName = "PulseOx" Then
					RptName = "Pulse Oximeter: " & subTitle

				ElseIf RptName = "Visit_Privacy" Then
					' The privacy report filters by Visit_No only, so every revision of the visit
					' is included.
					item = New sqlItem(crit.Count)
					With item
						.Type = sqlItem.sqlItemType.Compare
						.Level = 1
						.DataType = sqlItem.sqlItemDataType.GenNumber
						.DataLength = 1
						.DisplayText = "Visit Number"
						.TableName = "Visit_Log"
						.ColumnName = "Visit_No"
						.Translate = False
						.SortOrder = 0
						.DataSelected = visit_key.ToString
					End With
					crit.Add(item)

					RptName = "Privacy Review"
				End If
				' RptName now holds the display title, not the report key.
				rpt.Title = RptName

				' A report is tracked and submitted only if PrepareReport succeeds.
				If PrepareReport(rpt, crit) Then
					Open_IRpts.Add(rpt)
					clsRptList.Submit(rpt.KeyName, cur_stud.Student_Key)
				End If
			End If

		Catch ex as Exception
			rethrow = Errhdlr.HandleError(Error_Handler.ErrActions.Msg_Log_Cont,
					235534, "Error printing visit report.", ex,
					"No remedy is available.", "VisitDtl:cmd_Print_Click")
			If rethrow Then Throw

		Finally
			rpt = Nothing
			locked = False
		End Try
	End Sub

'================================================================================
Private Sub cmd_StudenInfo_Click(sender As Object, e As RoutedEventArgs) _
		Handles cmd_StudenInfo.Click

	Static InProc As Boolean
	If InProc Then Exit Sub

	Try
		InProc = True

		' A Remote_Cmd that is empty or "-1" marks a form that still has to be shown. It is shown
		' first and then given a "Slct" command with the visitor key.
		Dim frmSI As StudentInfo = Find_Open_StudentForm(vstr_key)
		If 0 = frmSI.Remote_Cmd.Length OrElse frmSI.Remote_Cmd = "-1" Then
			frmSI.Show()
			frmSI.Remote_Cmd = "Slct " & vstr_key.ToString
		Else
			CntrlHelpers.Form2Front(frmSI)
		End If

	Catch ex As Exception
		rethrow = Errhdlr.HandleError(Error_Handler.ErrActions.Msg_Log_Cont,
				235405, "Error initializing Student Information form.", ex,
				"No remedy is available.", "VisitDtl:cmd_StudentInfo_Click")
		If rethrow Then Throw

	Finally
		InProc = False
	End Try
End Sub

'================================================================================
Private Sub cmd_TemplateDelete_Click(sender As Object, e As RoutedEventArgs) Handles cmd_TemplateDelete.Click
	'User wants to delete this template name

	Try
		Dim SchlNo, SchlNo2, indx2, indx As Integer
		Dim txt, item As String

		indx = cbo_Templates.SelectedIndex
		If indx = -1 Then Exit Sub
		item = txt_TemplateName.Text.Trim()

		' Administrators, and schools numbered outside 1–999, use 999; otherwise the local school
		' number is used.
		If NA_Globals.IsAdministrator Then
			SchlNo = 999
		ElseIf Lcl_School.School_No > 0 AndAlso Lcl_School.School_No < 1000 Then
			SchlNo = Lcl_School.School_No
		Else
			SchlNo = 999
		End If

		txt = Get_cbo_SelectedText(cbo_Templates)
		If txt.Length = 0 Then Exit Sub
		' Combo text such as "12-Sprains" splits at the first hyphen into school 12 and name
		' "Sprains". Text with no hyphen counts as belonging to this user's school.
		indx2 = txt.IndexOf("-"c)
		If indx2 > -1 Then
			SchlNo2 = ParseInt(txt.Substring(0, indx2))
			txt = txt.Substring(indx2 + 1).Trim()
		Else
			SchlNo2 = SchlNo
		End If

		' The name typed in the text box takes priority; the combo name is used only when the box
		' is blank.
		If item.Length = 0 Then
			item = txt
		End If

		' Another school's template can be deleted only when the user type is NotDefined or
		' StandAlone.
		If SchlNo <> SchlNo2 AndAlso CurrentUser <> UserType.NotDefined AndAlso
								CurrentUser <> UserType.StandAlone Then
			txt = "You are not allowed to delete this template."
			ShowMsg(txt, "Permission to Delete Denied")
			Exit Sub
		End If

		txt = "Are you sure you want to permanently delete the template" & CRLF & CRLF
		txt &= "      '" & item & "' ?"
		If MessageBoxResult.No = MessageBox.Show(txt, "Verify Template deletion",
					MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) Then Exit Sub

		' The name, school number and fixed type together pick out the row; Prep_Fld formats each
		' text value with limits of 64 and 32.
		txt = "Delete From FormLetters Where FormLetter_Name = " & Prep_Fld(item, 64)
		txt &= " And School_No = " & SchlNo2.ToString()
		txt &= " And FormLetter_Type = " & Prep_Fld("Visit Template", 32)

		' Administrators run the delete against NA_Globals.DBType, and other users against
		' database type 1.
		If NA_Globals.IsAdministrator Then
			Call DB_Access.Run_SQL_Cmd(NA_Globals.DBType, txt)
		Else
			Call DB_Access.Run_SQL_Cmd(1, txt)
		End If

		' After removal, the previous item is selected, or the new first item when item 0 was
		' deleted. Deleting index 3 selects 2, and deleting index 0 selects 0.
		cbo_Templates.Items.RemoveAt(indx)
		If cbo_Templates.Items.Count > 0 Then
			If indx > 0 Then
				indx -= 1
			End If

			cbo_Templates.SelectedIndex = indx
		End If

	Catch ex as Exception
		rethrow = Errhdlr.HandleError(Error_Handler.ErrActions.Msg_Log_Cont,
				235565, "Error encountered while deleting the template.", ex,
				"No remedy is available.", "Admin:cmd_TemplateDelete_Click")
		If rethrow Then Throw
	End Try
End Sub

End Class
