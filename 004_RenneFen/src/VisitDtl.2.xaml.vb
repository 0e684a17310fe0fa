' Edits one clinic visit record together with its medication, procedure, special and
' impaired-assessment lists. The constructor resets the shared state and raises StartUp_Shutdown,
' so modification flags are ignored while the record is being filled, and Loaded then runs
' InitForm. During editing, the VstRecModified setter writes each change to a backup record keyed
' by student and visit number. Closing either saves through Update_Visit_Recs and deletes that
' backup, or cancels the close. Other windows drive the form through Remote_Cmd, and on close it
' notifies them; Option Compare Text makes its string comparisons case-insensitive.
Option Compare Text

Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Threading
Imports NAV4_DBAcc
Imports RenneFen.ProjStuf
Imports DorvaLor.Share_Rpts

Partial Public Class VisitDtl
	Inherits System.Windows.Window

	''' <summary>
	''' Stopped and set to Nothing when the window closes.
	''' </summary>
	Private WithEvents tmr_Alerts As DispatcherTimer

	Public Sub New()
		InitializeComponent()
		lastTop = 0
		lastLeft = 0
		lastHt = 0
		lastWid = 0
		Generic.SetWindow("VisitDtl", Me)
		' While this is True, the VstRecModified setter returns at once, so filling the record
		' creates no backup; Closing sets it again and clears it only when the close is cancelled.
		StartUp_Shutdown = True
		' With these defaults the Remote_Cmd getter reports "-1|0" until a record is loaded.
		vstr_key = -1
		visit_key = 0
		visit_revno = 0
		vstr_typ = 0
		tobe_Updated = False
		log_review = False
		isNewVrec = True
		is_editable = False
		' View-only whenever the user's access level for tCV_Record is below WRITE.
		is_ViewOnly = UserAccess.GetAccess("tCV_Record") < NA3_Util.UserAccess_Type.WRITE
		progctrl = True
		PrivChanged = False
		OK2Proceed = False
		prog_ctrl = True
		checkVisitNo = False
		flag_tabEntered = False
		dateRecOpened = Date.Today.ToString("M/dd/yy")
		chkInReason = ""
		selectSubTab = "*"
		cur_stud = New Student
		cur_tchr = New Teacher
		visit_lst = New Visit_Logs
		cur_visit = New Visit_Log
		meds_lst = New Visit_Meds
		procs_lst = New Visit_Procs
		spcls_lst = New Visit_Spcls
		impAss_lst = New Visit_ImpAsses
		IHPz = New IHPs
		NoticesSent = New ImmuNots
		docs2BDeleted = New List(Of String)
		lastType = -1
		lvTabWasLastKey = False
	End Sub

	Private Sub VisitDtl_Closing(ByVal sender As Object, ByVal e As CancelEventArgs) Handles Me.Closing
		' Captured before StartUp_Shutdown is raised below, so a window closed during startup
		' skips the save prompt.
		Dim Empty_screen As Boolean = StartUp_Shutdown
		' Guards against a nested Closing raised while this handler runs; the nested call does
		' nothing, and the Finally clears the flag even after an exception.
		Static in_Closing As Boolean
		If Not in_Closing Then
			in_Closing = True
			Try
				Dim i As Integer
				Dim s As String
				Dim privWhy As String
				Dim dte As Date
				Dim lst_Todo As To_Dos
				Dim cur_Todo As To_Do

				Try
					Generic.lv_Config_Save(gv_PrivRecs, "VisitDtl_lv_PrivRecs")
					saveTypeConfig()
					setWindowValues("VisitDtl", lastHt, lastWid, lastTop, lastLeft)
					' Raised so that changes made by the Finished or Cancel handlers below do not
					' write new backups.
					StartUp_Shutdown = True
					If uiTrace Then Logit.LogMulti("VisitDtl:VisitDtl_FormClosing-Entering procedure")

					' Focus is moved and pending events are pumped before the modification checks,
					' so the control that had focus can finish its lost-focus handling first.
					If cbo_Teacher.IsReadOnly = False AndAlso cbo_Teacher.Visibility = Visibility.Visible Then cbo_Teacher.Focus()
					Call SafeNativeMethods.Do_Events()
					Call Set_Editable_Record()
					' The prompt appears only for an editable record that was fully loaded, and
					' only when the close did not come from a Button.
					If Not Empty_screen AndAlso is_editable AndAlso Not TypeOf sender Is Button Then
						' A sender other than this window, per the note below, means an impaired
						' assessment is being processed: empty admit times are filled in and the
						' record is finished without asking.
						If sender.GetType.Name.Contains("VisitDtl") Then
							' Yes runs Finished; No runs Cancel and clears is_editable, so the
							' update below is skipped.
							If Me.VstRecModified("Any") OrElse cur_stud.Modified("IHPz") Then
								s = "To close this record and save it, press 'Yes'." & CRLF
								s &= "       (This is the same as pressing the 'Finished' button.)" & CRLF & CRLF
								s &= "To close this record without saving it, press 'No'." & CRLF
								s &= "       (This is the same as pressing the 'Cancel' button.)"
								If MessageBoxResult.Yes = MessageBox.Show(s, "Close and Save?",
																		  MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.Yes) Then
									Call cmd_Finished_Click(cmd_Finished, New RoutedEventArgs)
								Else
									Call cmd_Cancel_Click(cmd_Cancel, New RoutedEventArgs)
									is_editable = False
								End If
							Else
								Call cmd_Finished_Click(cmd_Finished, New RoutedEventArgs)
							End If
						Else
							'must be processing impaired assessment form...do NOT save open record before proceediug
							dte = Date.Now()
							' Time is passed as hour*100+minute, e.g. 14:07 becomes 1407.
							If txt_AdmitTimes_0.Text.Trim.Length = 0 Then txt_AdmitTimes_0.Text = SharedFns.FmtTime(dte.Hour * 100 + dte.Minute)
							If txt_AdmitTimes_1.Text.Trim.Length = 0 Then txt_AdmitTimes_1.Text = SharedFns.FmtTime(dte.Hour * 100 + dte.Minute)
							Call cmd_Finished_Click(cmd_Finished, New RoutedEventArgs)
						End If
					End If
					If is_editable Then
						If uiTrace Then Logit.LogMulti("VisitDtl:VisitDtl_FormClosing-Call Update_Visit_Recs procedure")
						' A successful save removes the backup file; a failed save cancels the
						' close and keeps the backup.
						If Update_Visit_Recs(True) Then
							backupRec.Delete(cur_visit.Student_Key, "VL", cur_visit.Visit_No.ToString)
						Else
							If uiTrace Then Logit.LogMulti("VisitDtl:VisitDtl_FormClosing-Update_Visit_Recs did not succeed; exiting")
							e.Cancel = True
						End If
					Else
						backupRec.Delete(cur_visit.Student_Key, "VL", cur_visit.Visit_No.ToString)
					End If

					' The review audit record is posted only when the close goes ahead.
					If log_review AndAlso Not e.Cancel Then
						If uiTrace Then Logit.LogMulti("VisitDtl:VisitDtl_FormClosing-Posting review record")
						s = Get_Combined_Text(disp_SL_PrivWho, txt_PrivDoc_0)
						privWhy = Get_Combined_Text(disp_SL_PrivWhy, txt_PrivDoc_1)
						' An asterisk on the who-text marks a review in which the privacy fields
						' were not changed.
						If Not PrivChanged Then s &= "*"
						Try
							revs.DB_AddRec_Vals(Stud_Key:=cur_visit.Student_Key,
												VstNo:=cur_visit.Visit_No,
												DatTim:=Now,
												Action:="Close",
												Inits:=NA_Globals.NursesInitials,
												ForWhm:=s, Reson:=privWhy, SchlNo:=cur_stud.School_No)
						Catch exque As Exception
							rethrow = errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.Pseudo_MsgBox,
									  errNum:=235376,
									  msg:="Error saving visit review audit data.",
									  ex:=exque,
									  remedy:="No remedy is available.",
									  codeLoc:="VisitDtl:VisitDtl_FormClosing")
							If rethrow Then Throw
						End Try
					End If

					' A cancelled close reopens editing by clearing StartUp_Shutdown, so later
					' edits are backed up again.
					If e.Cancel Then
						StartUp_Shutdown = False
						Exit Sub
					Else
						Call Delete_TempDocs()
						' A follow-up To-Do is created only for a new visit whose result, or whose
						' first medication's interventions, contain "REFER" in any case.
						If isNewVrec Then
							'create To-Do for Nurse to follow-up and file MD/MA's response
							If cur_visit.VisitResult.ToUpper.Contains("REFER") OrElse
							   (meds_lst.Count > 0 AndAlso meds_lst.Item(0).Interventions.ToUpper.Contains("REFER")) Then
								lst_Todo = New To_Dos
								lst_Todo.Add(New To_Do(cur_visit.School_No, NA_Globals.NursesInitials))
								cur_Todo = lst_Todo(0)
								cur_Todo.Action = "Visit: " & cur_visit.Visit_No.ToString
								' vstr_typ 0 uses the student's name, 1 the teacher's, and any
								' other value gives an administrative task, e.g. "<name>: Referral
								' follow-up on visit [M/d/yy]".
								Select Case vstr_typ
									Case 0
										s = cur_stud.FullName(False) & ": Referral follow-up on visit ["
									Case 1
										s = cur_tchr.FullName(False) & ": Referral follow-up on visit ["
									Case Else
										s = "Administrative task ["
								End Select
								cur_Todo.ShortDescription = s & cur_visit.Visit_Date.ToString("M/d/yy") & "]"
								cur_Todo.Start_Date = Date.Today
								cur_Todo.Start_Time = 800
								cur_Todo.Status = "Pending"
								cur_Todo.Status_Date = Date.Now
								cur_Todo.Student_Key = cur_visit.Student_Key
								cur_Todo.Type = "Follow-Up"
								cur_Todo = Nothing    'release memory
								Try
									lst_Todo.DB_AddRec(lst_Todo.Item(0))
								Catch exqt As Exception
									' A failed To-Do insert is only logged, and the close
									' continues.
									Put2LogFile("VisitDtl.Closing: Error adding To-Do - " & exqt.Message)
								End Try
							End If
						End If
					End If
					disp_VisitRecs.DeleteItem(Me)
					If uiTrace Then Logit.LogMulti("VisitDtl:VisitDtl_FormClosing-Begin notifying associated forms of this closure")
					' Windows are walked from the end, so closing an ImpairAssess window cannot
					' shift the indexes still to be visited.
					For i = My.Application.Windows.Count - 1 To 0 Step -1
						Select Case My.Application.Windows(i).GetType.Name
							Case "Visits"
								CType(My.Application.Windows(i), Visits).Remote_Cmd("Refresh") = ""
							Case "StudentInfo"
								If uiTrace Then Logit.LogMulti("VisitDtl:VisitDtl_FormClosing-Notify Student Info Form of closure")
								With CType(My.Application.Windows(i), StudentInfo)
									' Only a StudentInfo window whose Remote_Cmd getter returns
									' this visit's student key is told to update its visits and
									' then its medications.
									If .Remote_Cmd = cur_visit.Student_Key.ToString Then
										.Remote_Cmd = "UpdV"
										.Remote_Cmd = "Meds"
									End If
								End With
							Case "ImpairAssess"
								CType(My.Application.Windows(i), ImpairAssess).Close()
							Case "DaysMedsProcs"
								If vstr_typ = 0 AndAlso vstr_key > 0 Then
									If uiTrace Then Logit.LogMulti("VisitDtl:Form_Unload-Update DaysMedsProcs form")
									' Sends e.g. "Refresh 123,45": the visitor key, then the visit
									' key.
									CType(My.Application.Windows(i), DaysMedsProcs).Remote_Cmd = "Refresh " & vstr_key.ToString & "," & visit_key.ToString
								End If
							Case "ToDo_Clock"
								If vstr_typ = 0 Then CType(My.Application.Windows(i), ToDo_Clock).Remote_Cmd("Refresh") = ""
						End Select
					Next
					If uiTrace Then Logit.LogMulti("VisitDtl:VisitDtl_FormClosing-End notifying associated forms of this closure")
					If tmr_Alerts IsNot Nothing Then
						tmr_Alerts.Stop()
						tmr_Alerts = Nothing
					End If
					Me.cbo_Teacher.ItemsSource = Nothing
					If uiTrace Then Logit.LogMulti("VisitDtl:VisitDtl_FormClosing-Unload this VisitDtl form")
				Catch exrtn As Exception
					rethrow = errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.Pseudo_MsgBox,
												  errNum:=235377, msg:="Error closing the Clinic Visit Detail form.",
												  ex:=exrtn, remedy:="No remedy is available.",
												  codeLoc:="VisitDtl:VisitDtl_FormClosing")
					If rethrow Then Throw
				End Try
			Finally
				in_Closing = False
			End Try
		End If
	End Sub

	''' <summary>
	''' InitForm runs only after the window has been shown.
	''' </summary>
	Private Sub VisitDtl_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
		Me.Show()

		Call InitForm()
	End Sub

	''' <summary>
	''' Ctrl+Enter is swallowed with a beep. Enter or Tab on three controls moves focus by a fixed
	''' order, and Shift moves backward. The two text boxes handle Tab only, so Enter keeps its
	''' normal action there. Other controls keep default behaviour, and errors are only logged.
	''' </summary>
	Private Sub VisitDtl_PreviewKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.PreviewKeyDown
		Try
			Dim ctrl As Control
			Dim ctrl_nm As String

			With e
				If .KeyboardDevice.Modifiers = ModifierKeys.Control Then
					If .Key = Key.Return Then              'somehow, the Enter key is generated AND this case as well!
						Call SharedFns.SoundBeep()
						.Handled = True
					End If
				ElseIf .Key = Key.Return OrElse .Key = Key.Tab Then
					ctrl = TryCast(.Source, Control)
					If ctrl IsNot Nothing Then
						' Exact match, so Ctrl+Shift does not count as Shift.
						Dim shift As Boolean = (.KeyboardDevice.Modifiers = ModifierKeys.Shift)

						ctrl_nm = ctrl.Name.ToUpper
						If ctrl_nm = "LV_VISITRES" Then
							If shift Then
								cbo_Teacher.Focus()
							Else
								txt_ShortDescrip.Focus()
							End If
						ElseIf ctrl_nm = "TXT_EXPLAINED_0" Then
							If e.Key = Key.Return Then Exit Sub
							If shift Then
								lv_Complaints_0.Focus()
							Else
								tab_Assessments.Focus()
							End If
						ElseIf ctrl_nm = "TXT_INTERVENTIONS" Then
							If e.Key = Key.Return Then Exit Sub
							If shift Then
								lv_Interventions.Focus()
							Else
								chk_OnGoing.Focus()
							End If
						Else
							Exit Sub
						End If
						e.Handled = True
					End If
				End If
			End With
		Catch exh As Exception
			Put2LogFile("VisitDtl_PreviewKeyDown: Error - " & exh.Message)
		End Try
	End Sub
	Private Sub Form_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
		' Mod 10000 keeps the value within Integer range before CInt; e.g. a Top of 10234.6 is
		' stored as 235. The values are saved by setWindowValues on close.
		lastTop = CInt(Me.Top Mod 10000)
		lastLeft = CInt(Me.Left Mod 10000)
	End Sub

	Private Sub Form_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles Me.SizeChanged    'resize window in x and/or y
		' Kept within the same range as the position values.
		lastHt = CInt(Me.ActualHeight Mod 10000)
		lastWid = CInt(Me.ActualWidth Mod 10000)
	End Sub

	''' <summary>
	''' Encodes which parts are modified as letters, e.g. a changed visit log and procedure list
	''' give "LP". The setter reads the same letters, and impaired assessments have no letter.
	''' VstRecModified passes this string to backupRec.Backup.
	''' </summary>
	Private Property ChangedElements As String
		Get
			Return If(cur_visit.Modified, "L", "") &
				   If(meds_lst.Modified, "M", "") &
				   If(procs_lst.Modified, "P", "") &
				   If(spcls_lst.Modified, "S", "")
		End Get
		Set(value As String)
			cur_visit.Modified = value.Contains("L")
			meds_lst.Modified = value.Contains("M")
			procs_lst.Modified = value.Contains("P")
			spcls_lst.Modified = value.Contains("S")
			'Impaired assessments is most likely never modified here or directly visible
		End Set
	End Property
	Public Property Remote_Cmd As String
		Set(value As String)
			' Padding to four characters stops Substring from throwing on short values; e.g. "Me"
			' becomes "Me  " and matches no case. Longer values are cut, so "Save now" runs
			' "Save".
			Dim cmd As String = (value & Space(4)).Substring(0, 4)
			Select Case cmd
				Case "Meds"
					cur_stud.Medz.Get_Meds(cur_stud.Student_Key)
					Call Fill_MedsList()
				Case "Proc"
					cur_stud.Procs.Get_Procs(cur_stud.Student_Key)
					Call Fill_ProcsList()
				Case "Save"										'command to simulate the finished button being clicked
					cmd_Finished_Click(cmd_Finished, New RoutedEventArgs)
				Case "Upda"										'updates visit record; emulates "closing" w/o the closing; used when "Responded to" button is clicked
					If is_editable Then Call Update_Visit_Recs(False)
				Case "Canc"										'cancels edit on visit record; closes editing
					cmd_Cancel_Click(cmd_Cancel, New RoutedEventArgs)
			End Select
		End Set
		Get
			Return vstr_key.ToString & "|" & visit_key.ToString
		End Get
	End Property

	''' <summary>
	''' Indexed by part name. "ALL" reads true only if every part is modified and "ANY" if at least
	''' one is; unknown names read False.
	''' </summary>
	Default Friend Property VstRecModified(ByVal typ As String) As Boolean
		Get
			Select Case typ.Trim.ToUpper
				Case "ALL"
					Return (cur_visit.Modified AndAlso meds_lst.Modified AndAlso
					   procs_lst.Modified AndAlso spcls_lst.Modified AndAlso impAss_lst.Modified)
				Case "ANY"
					Return (cur_visit.Modified OrElse meds_lst.Modified OrElse
					   procs_lst.Modified OrElse spcls_lst.Modified OrElse impAss_lst.Modified)
				Case "LOG"
					Return (cur_visit.Modified)
				Case "MED"
					Return (meds_lst.Modified)
				Case "PROC"
					Return (procs_lst.Modified)
				Case "SPCL"
					Return (spcls_lst.Modified)
				Case "IMPASS"
					Return (impAss_lst.Modified)
				Case Else
					Return False
			End Select
		End Get
		Set(value As Boolean)
			If StartUp_Shutdown Then Exit Property   'We don't want to mess with the first time thru the record...
			' "ANY" is not settable: it falls to Case Else, and the property exits without
			' touching the label or backup.
			Select Case typ.Trim.ToUpper
				Case "ALL"
					cur_visit.Modified = value
					meds_lst.Modified = value
					procs_lst.Modified = value
					spcls_lst.Modified = value
					impAss_lst.Modified = value
				Case "LOG"
					cur_visit.Modified = value
				Case "MED"
					meds_lst.Modified = value
				Case "PROC"
					procs_lst.Modified = value
				Case "SPCL"
					spcls_lst.Modified = value
				Case "IMPASS"
					impAss_lst.Modified = value
				Case Else
					Exit Property
			End Select
			' The label's enabled state records whether any part is still modified; the backup
			' branch below depends on it.
			lbl_Student.IsEnabled = Me.VstRecModified("Any")		'All backup file actions depends on the label being enabled.
			' Setting any part modified copies all five parts into backupRec and backs them up
			' with the ChangedElements letters.
			If value Then											'Mark one or more modifications to the physical record
				backupRec.VisitLog_Rec = cur_visit
				backupRec.VisitMed_Rec = meds_lst
				backupRec.VisitProc_Rec = procs_lst
				backupRec.VisitSpcl_Rec = spcls_lst
				backupRec.VisitImpAss_Rec = impAss_lst
				backupRec.Backup("VL", ChangedElements)
			ElseIf Not lbl_Student.IsEnabled Then					'Not modified; when this is called from InitForm(), lbl_Student will be false, triggerimg this section
				backupRec.Delete(cur_visit.Student_Key, "VL", cur_visit.Visit_No.ToString)
			End If
		End Set
	End Property

End Class
