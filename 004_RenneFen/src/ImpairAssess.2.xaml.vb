' Runs the impairment assessment window for one student visit: it shows the student's details,
' checks the numeric and text input, writes each edited number into the current assessment record,
' and prints the assessment report. The caller sets Student_Rec, ImpAss_Rec and ImpAss_AllRecs
' before the window loads. Setting ImpAss_Rec also keeps a copy, which Cancel puts back. Edits set
' lclmodified, and on closing that flag is passed to the collection's Modified flag. Remote_Cmd
' lets other code trigger Cancel or Finish, and several handlers use Static flags so they cannot
' be entered again while already running. Option Compare Text makes the string comparisons in the
' Select Case blocks ignore case.
Option Compare Text
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Automation
Imports System.Windows.Controls
Imports System.Windows.Input
Imports NAV4_DBAcc
Imports DorvaLor

Partial Public Class ImpairAssess
	Inherits System.Windows.Window

#Region "Property Definitions"
#Region "Window & Control locations and sizes"
	''' <summary>
	''' Last known window position and size. The move and resize handlers update them, and Closing
	''' passes them to SetWindowValues.
	''' </summary>
	Dim lastTop As Integer = 0
	Dim lastLeft As Integer = 0
	Dim lastHt As Integer = 0
	Dim lastWid As Integer = 0
#End Region
#Region "Public Variables"
	Private lclCanEdit As Boolean = False

	''' <summary>
	''' Starts True and is not changed in this code, so the CanEdit setter does not call Set_Access
	''' while it stays True.
	''' </summary>
	Private prog_ctrl As Boolean = True
#End Region
#Region "Private Variables"
	''' <summary>
	''' Tick count (Date.Now.Ticks) of the last integer focus-loss check. The next check uses it to
	''' measure how much time has passed.
	''' </summary>
	Private lclChkPtTics As Long = 0

	''' <summary>
	''' Snapshot taken when ImpAss_Rec is set. Cancel puts it back as the current record.
	''' </summary>
	Private orig_impAss_Rec As New Visit_ImpAss
	Private cur_impAss_Rec As New Visit_ImpAss
	Private lclimpAss_AllRecs As New Visit_ImpAsses
	Private stud_Rec As New Student
#End Region
#End Region

#Region "Form Setup Code"
	Public Sub New()
		' After the window is set up, the modified flag is cleared so a new window starts out
		' unchanged.
		MyBase.New()
		InitializeComponent()
		SetWindow("ImpairAssess", Me)
		lclmodified = False
	End Sub

	Private Sub ImpairAssess_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
		' Static flag that makes a re-entrant Closing event return at once. The Finally block
		' clears it, so a later close attempt still runs.
		Static alreadyClosing As Boolean
		If alreadyClosing Then Exit Sub
		alreadyClosing = True
		Try
			' Moving focus to the Print button makes the focused text box lose focus, which starts
			' its lost-focus handler. Do_Events then lets that handler store any pending edit
			' before lclmodified is read below.
			cmd_Print.Focus()
			SafeNativeMethods.Do_Events()
			' Only a local edit sets the collection's Modified flag, and it is never cleared here.
			' Cancel has already set lclmodified to False, so a cancelled window leaves the
			' collection untouched.
			If lclmodified AndAlso Not lclimpAss_AllRecs.Modified Then
				lclimpAss_AllRecs.Modified = True
			End If
			SetWindowValues("ImpairAssess", lastHt, lastWid, lastTop, lastLeft)
		Catch ex As Exception
			rethrow = errhdlr.HandleError(Error_Handler.ErrActions.CancelContinue,
										  235338,
										  "Error closing Impairment Assessment form.",
										  ex,
										  "No remedy is available.", "ImpairAssess:FormClosing")
			If rethrow Then Throw
		Finally
			alreadyClosing = False
		End Try
	End Sub

	''' <summary>
	''' The student and assessment records must be set before this runs, because the text boxes are
	''' filled straight from them.
	''' </summary>
	Private Sub ImpairAssess_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
		'we've already read the various records in by this time so just fill the form from the global vars
		txt_Student.Text = stud_Rec.FullName()
		txt_StudentID.Text = stud_Rec.Student_ID
		txt_DOB.Text = stud_Rec.Date_of_Birth.ToString("M/d/yy")
		txt_Gender.Text = stud_Rec.Gender
		txt_Grade.Text = Convert_Grade(stud_Rec.Grade)
		FillForm()
		Set_Access()
		' Filling the controls in code is not a user edit, so the modified flag is cleared once
		' the form is fully populated.
		txt_ReferReason.Focus()

		lclmodified = False

	End Sub

	Private Sub Form_LocationChanged(sender As Object, e As EventArgs) Handles Me.LocationChanged
		' Mod 10000 keeps the stored value inside four digits in either direction. For example, a
		' Top of 12345 is stored as 2345, and -32000 becomes -2000.
		lastTop = Top Mod 10000
		lastLeft = Left Mod 10000
	End Sub

	Private Sub Form_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles Me.SizeChanged
		' Same Mod 10000 limit as the position handler, applied to the rendered height and width.
		lastHt = ActualHeight Mod 10000
		lastWid = ActualWidth Mod 10000
	End Sub

#End Region

#Region "Public Property Definitions"
	Property CallingForm As VisitDtl
		Get
			CallingForm = lclCallingForm
		End Get
		Set(value As VisitDtl)
			lclCallingForm = value
		End Set
	End Property

	''' <summary>
	''' Setting the current value again does nothing. Only a real change to edit rights can refresh
	''' control access.
	''' </summary>
	Public Property CanEdit() As Boolean
		Get
			CanEdit = lclCanEdit
		End Get
		Set(value As Boolean)
			If lclCanEdit <> value Then
				lclCanEdit = value
				' Set_Access is only called here once prog_ctrl is False, whether editing is
				' switched on or off.
				If Not prog_ctrl Then
					Set_Access()
				End If
			End If
		End Set
	End Property

	Property ImpAss_AllRecs As Visit_ImpAsses
		Get
			ImpAss_AllRecs = lclimpAss_AllRecs
		End Get
		Set(value As Visit_ImpAsses)
			lclimpAss_AllRecs = value
		End Set
	End Property

	Public Property ImpAss_Rec As Visit_ImpAss
		Get
			ImpAss_Rec = cur_impAss_Rec
		End Get
		Set(value As Visit_ImpAss)
			cur_impAss_Rec = value
			orig_impAss_Rec = cur_impAss_Rec.Copy
		End Set
	End Property

	Property Modified As Boolean
		Get
			Modified = lclmodified
		End Get
		Set(value As Boolean)
			lclmodified = value
		End Set
	End Property

	ReadOnly Property Student_ID As String
		Get
			' Returns the numeric Student_Key as text, not the Student_ID shown in the form's
			' student ID box.
			Student_ID = stud_Rec.Student_Key.ToString
		End Get
	End Property

	Public Property Student_Rec() As Student
		Get
			Student_Rec = stud_Rec
		End Get
		Set
			stud_Rec = Value
		End Set
	End Property

	Public Property Remote_Cmd As String
		Get
			' Reading Remote_Cmd returns the student key, so other code can see which student this
			' window shows.
			Remote_Cmd = Student_ID
		End Get
		Set
			' The value is upper-cased, and Option Compare Text also ignores case, so "cancel" and
			' "Finish" both match. Any other text is ignored without error.
			Dim test_str As String = Value.ToUpper

			Select Case test_str
				Case "CANCEL"
					cmd_Cancel_Click("Remote_Cmd", New RoutedEventArgs())

				Case "FINISH"
					cmd_Finished_Click("Remote_Cmd", New RoutedEventArgs())
			End Select
		End Set
	End Property

#End Region

#Region "Button Click Code"
	Private Sub cmd_Cancel_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Cancel.Click
		' If the user decides to cancel any changes they may have made, just replace the visit_log rec
		' with one held inside and close.  Don't need to undo the changes to the ImpAsses collection as
		' their modified flag has not yet been set.
		lclmodified = False
		' Puts the snapshot object back in place of the edited record. ImpAss_Rec then returns the
		' unedited copy to the caller.
		cur_impAss_Rec = orig_impAss_Rec
		Me.Close()
	End Sub

	Private Sub cmd_Finished_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Finished.Click
		Me.Close()
	End Sub

	Private Sub cmd_Print_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Print.Click
		' Static guard: a second Print click while one is still running returns at once. It is
		' cleared in Finally on every path, including the early exit when saving fails.
		Static reportIsOpening As Boolean
		Dim rpt_rec As GenericReport = Nothing

		' Wrap the core of this function in a lock so that we can't come in here multiple times.
		Static rptCriteria As RptCriteria = Nothing
		Dim rpt_item As sqlItem
		If reportIsOpening Then Exit Sub
		reportIsOpening = True
		Try
			rpt_rec = clsRptList.Get_RptByName("ImpAssess")
			If rptCriteria Is Nothing Then rptCriteria = New RptCriteria
			rptCriteria.Clear()
			' Each item is given the current Count as its index, so the student key, visit number
			' and revision number get 0, 1 and 2 in that order.
			rpt_item = New sqlItem(rptCriteria.Count)
			rpt_item.Type = sqlItem.sqlItemType.ConstVal
			rpt_item.Level = 1
			rpt_item.DataType = sqlItem.sqlItemDataType.dbInteger
			rpt_item.DataLength = 1
			rpt_item.DisplayText = "Student Key"
			rpt_item.TableName = "Visit_Log"
			rpt_item.ColumnName = "Student_Key"
			rpt_item.Translate = False
			rpt_item.SortOrder = 0
			rpt_item.DataSelected = cur_impAss_Rec.Student_Key.ToString
			rptCriteria.Add(rpt_item)

			' Go save the current data to the db before we try to print...
			If Not Update_Rec() Then Exit Sub

			rpt_item = New sqlItem(rptCriteria.Count)
			rpt_item.Type = sqlItem.sqlItemType.ConstVal
			rpt_item.Level = 1
			rpt_item.DataType = sqlItem.sqlItemDataType.dbInteger
			rpt_item.DataLength = 1
			rpt_item.DisplayText = "Visit Number"
			rpt_item.TableName = "Visit_Log"
			rpt_item.ColumnName = "Visit_No"
			rpt_item.Translate = False
			rpt_item.SortOrder = 0
			rpt_item.DataSelected = cur_impAss_Rec.Visit_No.ToString
			rptCriteria.Add(rpt_item)
			rpt_item = New sqlItem(rptCriteria.Count)
			rpt_item.Type = sqlItem.sqlItemType.ConstVal
			rpt_item.Level = 1
			rpt_item.DataType = sqlItem.sqlItemDataType.dbInteger
			rpt_item.DataLength = 1
			rpt_item.DisplayText = "Revision Number"
			rpt_item.TableName = "Visit_Log"
			rpt_item.ColumnName = "Revision_No"
			rpt_item.Translate = False
			rpt_item.SortOrder = 0
			rpt_item.DataSelected = cur_impAss_Rec.Revision_No.ToString
			rptCriteria.Add(rpt_item)

			' The report is added to Open_IRpts and submitted only when PrepareReport succeeds.
			' Setting rpt_rec to Nothing in Finally drops only this local reference, not the entry
			' in Open_IRpts.
			If PrepareReport(rpt_rec, rptCriteria) Then
				' add it to the list of open reports
				Open_IRpts.Add(rpt_rec)
				clsRptList.Submit(rpt_rec.KeyName, cur_impAss_Rec.Student_Key)
			End If
		Catch ex As Exception
			rethrow = errhdlr.HandleError(Error_Handler.ErrActions.CancelContinue,
										  235534,
										  "Error printing Impairment Assessment report.",
										  ex,
										  "No remedy is available.", "ImpairAssess:cmd_Print_Click")
			If rethrow Then Throw
		Finally
			rpt_rec = Nothing
			reportIsOpening = False
		End Try
	End Sub

	Private Sub cmd_StudenInfo_Click(sender As Object, e As RoutedEventArgs) Handles cmd_StudenInfo.Click
		' Static guard against re-entry while the student form is being found or shown. It is
		' reset in Finally.
		Static ShowingStudentInfo As Boolean
		If ShowingStudentInfo Then Exit Sub
		Try
			ShowingStudentInfo = True
			Dim stud_form As StudentInfo = Find_Open_StudentForm(stud_Rec.Student_Key)
			' When the found form's Remote_Cmd is empty or "-1", the form is shown and told to
			' select this student with "Slct " plus the key. Otherwise it is brought to the front
			' as it is.
			If stud_form.Remote_Cmd.Length = 0 OrElse stud_form.Remote_Cmd = "-1" Then
				stud_form.Show()
				stud_form.Remote_Cmd = "Slct " & stud_Rec.Student_Key.ToString
			Else
				CntrlHelpers.Form2Front(stud_form)
			End If
		Catch ex As Exception
			rethrow = errhdlr.HandleError(Error_Handler.ErrActions.CancelContinue,
										  235405,
										  "Error initializing Student Information form.",
										  ex,
										  "No remedy is available.", "VisitDtl:cmd_StudentInfo_Click")
			If rethrow Then Throw
		Finally
			ShowingStudentInfo = False
		End Try
	End Sub
#End Region

#Region "Control Key & LostFocus Press Code"
	''' <summary>
	''' Passes typed characters for every whole-number box to the shared integer validator before
	''' they reach the text box.
	''' </summary>
	Private Sub Check_KeyPress_Integer(sender As Object, e As TextCompositionEventArgs) Handles txt_InitialPulse.PreviewTextInput,
																								txt_30SecEstimate.PreviewTextInput,
																								txt_SwaySide2Side.PreviewTextInput,
																								txt_SwayFront2Back.PreviewTextInput,
																								txt_SwayCircular.PreviewTextInput,
																								txt_LegStandFootDown.PreviewTextInput,
																								txt_FinalPulse.PreviewTextInput,
																								txt_Respirations.PreviewTextInput,
																								txt_BP_Systolic.PreviewTextInput,
																								txt_LegStandHops.PreviewTextInput,
																								txt_LegStandSwaying.PreviewTextInput,
																								txt_LegStandUsesArms.PreviewTextInput,
																								txt_BP_Diastolic.PreviewTextInput
		KeypressValidate_Integer(sender, e)
	End Sub

	''' <summary>
	''' Passes typed characters for pupil sizes, hours slept and temperature to the shared
	''' decimal-number validator.
	''' </summary>
	Private Sub Check_KeyPress_Real(sender As Object, e As TextCompositionEventArgs) Handles txt_Eye_RoomLight_R.PreviewTextInput,
																						   txt_Eye_RoomLight_L.PreviewTextInput,
																						   txt_Eye_Darkness_R.PreviewTextInput,
																						   txt_Eye_Darkness_L.PreviewTextInput,
																						   txt_Eye_DirectLight_R.PreviewTextInput,
																						   txt_Eye_DirectLight_L.PreviewTextInput,
																						   txt_SleptHours.PreviewTextInput,
																						   txt_Temperature.PreviewTextInput
		KeypressValidate_Real(sender, e)
	End Sub

	''' <summary>
	''' Passes typed characters for every free-text box to the shared text validator.
	''' </summary>
	Private Sub Check_KeyPress_Text(sender As Object, e As TextCompositionEventArgs) Handles txt_ReferReason.PreviewTextInput,
																							  txt_ReferBy.PreviewTextInput,
																							  txt_AdminPresent.PreviewTextInput,
																							  txt_Witnesses.PreviewTextInput,
																							  txt_AssessLocation.PreviewTextInput,
																							  txt_IllnessInjury.PreviewTextInput,
																							  txt_AteWhat.PreviewTextInput,
																							  txt_Medications.PreviewTextInput,
																							  txt_MentalEmotional_Other.PreviewTextInput,
																							  txt_SpeechOther.PreviewTextInput,
																							  txt_BreathOther.PreviewTextInput,
																							  txt_OtherComments_Prelim.PreviewTextInput,
																							  txt_Eye_GeneralObs.PreviewTextInput,
																							  txt_TongueInspect.PreviewTextInput,
																							  txt_NasalInspect.PreviewTextInput,
																							  txt_ClinicalNotes.PreviewTextInput
		KeypressValidate_Text(sender, e)
	End Sub

	''' <summary>
	''' Passes typed characters for the three time-of-day boxes to the shared time validator.
	''' </summary>
	Private Sub Check_KeyPress_Time(sender As Object, e As TextCompositionEventArgs) Handles txt_MedicationsTime.PreviewTextInput,
																							 txt_TimeAteLast.PreviewTextInput,
																							 txt_TimeSleptLast.PreviewTextInput
		KeypressValidate_Time(sender, e)
	End Sub

	Private Sub txt_Integer_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles txt_BP_Diastolic.GotFocus, txt_BP_Systolic.GotFocus,
																								  txt_FinalPulse.GotFocus,
																								  txt_InitialPulse.GotFocus,
																								  txt_30SecEstimate.GotFocus,
																								  txt_LegStandFootDown.GotFocus,
																								  txt_LegStandUsesArms.GotFocus,
																								  txt_LegStandHops.GotFocus,
																								  txt_LegStandSwaying.GotFocus,
																								  txt_Respirations.GotFocus,
																								  txt_SwayCircular.GotFocus,
																								  txt_SwayFront2Back.GotFocus,
																								  txt_SwaySide2Side.GotFocus
		Dim curControl As TextBox = Nothing

		curControl = CType(eventSender, TextBox)
		GotFocusTasks(curControl)
		' Controls are told apart by the last 8 characters of their name, upper-cased. For
		' example, txt_InitialPulse gives "IALPULSE" and txt_BP_Diastolic gives "IASTOLIC". A
		' control named with fewer than 8 characters would make Substring throw.
		Dim ctrl_name As String = curControl.Name.ToUpper.Substring(curControl.Name.Length - 8)
		Select Case ctrl_name
			Case "FOOTDOWN"
				DisplayInfo.Text = "Enter the number of times the foot is used for support."

			Case "TANDHOPS"
				DisplayInfo.Text = "Enter the number of times the student hops on one foot."

			Case "DSWAYING"
				DisplayInfo.Text = "Enter the number of times the student sways from side to side."

			Case "USESARMS"
				DisplayInfo.Text = "Enter the number of times the arms are used for balance."

			Case "ESTIMATE"
				DisplayInfo.Text = "Enter the number of seconds guessed to be 30 by the student."

			Case "IALPULSE"
				DisplayInfo.Text = "Enter the initial pulse rate for the student."

			Case "CIRCULAR"
				DisplayInfo.Text = "Enter the number of inches swayed in a circular direction."

			Case "ONT2BACK"
				DisplayInfo.Text = "Enter the number of inches swayed in a front to back direction."

			Case "IDE2SIDE"
				DisplayInfo.Text = "Enter the number of inches swayed in a side to side direction."

			Case "NALPULSE"
				DisplayInfo.Text = "Enter the final pulse rate for the student."

			Case "IRATIONS"
				DisplayInfo.Text = "Enter the breaths per minute for the student."

			Case "SYSTOLIC"
				DisplayInfo.Text = "Enter the systolic blood pressure for the student."

			Case "IASTOLIC"
				DisplayInfo.Text = "Enter the diastolic blood pressure for the student."

		End Select
	End Sub

	Private Sub txt_Integer_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_BP_Diastolic.PreviewLostKeyboardFocus,
																												   txt_BP_Systolic.PreviewLostKeyboardFocus,
																												   txt_FinalPulse.PreviewLostKeyboardFocus,
																												   txt_InitialPulse.PreviewLostKeyboardFocus,
																												   txt_SwayCircular.PreviewLostKeyboardFocus,
																												   txt_SwayFront2Back.PreviewLostKeyboardFocus,
																												   txt_SwaySide2Side.PreviewLostKeyboardFocus,
																												   txt_30SecEstimate.PreviewLostKeyboardFocus,
																												   txt_LegStandSwaying.PreviewLostKeyboardFocus,
																												   txt_LegStandUsesArms.PreviewLostKeyboardFocus,
																												   txt_LegStandHops.PreviewLostKeyboardFocus,
																												   txt_LegStandFootDown.PreviewLostKeyboardFocus,
																												   txt_Respirations.PreviewLostKeyboardFocus
		' Static guard: setting e.Handled or showing a message box can raise focus changes again,
		' and this flag makes those nested calls return at once.
		Static doing_control_exit As Boolean

		If doing_control_exit Then Exit Sub
		doing_control_exit = True
		Dim testTxt As String
		Dim validTxt As String
		Dim intValue As Short
		Try
			' If the helper reports that not enough time has passed since lclChkPtTics (5000000
			' ticks of 100 ns is half a second), focus loss is cancelled. The Finally block then
			' stamps the current time again.
			If Not hasMinTimeElapsed(5000000, lclChkPtTics) Then
				e.Handled = True
				Exit Sub
			End If
			Dim curControl As TextBox = Nothing
			curControl = CType(sender, TextBox)
			' Read-only boxes are skipped entirely, so they never change the record or the
			' modified flag.
			If curControl.IsReadOnly Then Exit Sub

			testTxt = curControl.Text.Trim
			' A blank box is parsed as "0". testTxt keeps the blank, so the cases below can tell
			' an empty entry from a typed zero.
			If testTxt.Length = 0 Then
				validTxt = "0"
			Else
				validTxt = testTxt
			End If
			' intValue is a Short. If ParseInt returns a value outside -32768 to 32767, CShort
			' throws and the error handler below deals with it.
			intValue = CShort(ParseInt(validTxt))

			Dim ctrl_name As String = curControl.Name.ToUpper.Substring(curControl.Name.Length - 8)
			Select Case ctrl_name
				Case "FOOTDOWN"
					' Each case checks a range first. An out-of-range entry clears the box, keeps
					' focus in it and leaves the record unchanged.
					If Not Chk_Integer_Range(curControl, 0, 50, True) Then
						curControl.Text = ""
						e.Handled = True
						Exit Sub
					End If
					' For the leg-stand and sway fields, a blank box is stored as -1 instead of 0.
					' Pulse, respirations, blood pressure and the 30-second estimate store a blank
					' as 0.
					If testTxt.Length = 0 Then intValue = -1
					' If the value is unchanged, the handler exits before lclmodified is set, so
					' moving through a box without changing it does not mark the form as edited.
					If cur_impAss_Rec.LegStand_FootDownNo = intValue Then Exit Sub
					cur_impAss_Rec.LegStand_FootDownNo = intValue

				Case "TANDHOPS"
					If Not Chk_Integer_Range(curControl, 0, 50, True) Then
						curControl.Text = ""
						e.Handled = True
						Exit Sub
					End If
					If testTxt.Length = 0 Then intValue = -1
					If cur_impAss_Rec.LegStand_HopsNo = intValue Then Exit Sub
					cur_impAss_Rec.LegStand_HopsNo = intValue

				Case "DSWAYING"
					If Not Chk_Integer_Range(curControl, 0, 50, True) Then
						curControl.Text = ""
						e.Handled = True
						Exit Sub
					End If
					If testTxt.Length = 0 Then intValue = -1
					If cur_impAss_Rec.LegStand_SwayNo = intValue Then Exit Sub
					cur_impAss_Rec.LegStand_SwayNo = intValue

				Case "USESARMS"
					If Not Chk_Integer_Range(curControl, 0, 50, True) Then
						curControl.Text = ""
						e.Handled = True
						Exit Sub
					End If
					If testTxt.Length = 0 Then intValue = -1
					If cur_impAss_Rec.LegStand_UseArmsNo = intValue Then Exit Sub
					cur_impAss_Rec.LegStand_UseArmsNo = intValue

				Case "ESTIMATE"
					If Not Chk_Integer_Range(curControl, 0, 100, True) Then
						curControl.Text = ""
						e.Handled = True
						Exit Sub
					End If
					If cur_impAss_Rec.Romberg_Estimated30Secs = intValue Then Exit Sub
					cur_impAss_Rec.Romberg_Estimated30Secs = intValue

				Case "IALPULSE"
					If Not Chk_Integer_Range(curControl, 30, 250, True) Then
						curControl.Text = ""
						e.Handled = True
						Exit Sub
					End If
					If cur_impAss_Rec.PulseInitial = intValue Then Exit Sub
					cur_impAss_Rec.PulseInitial = intValue

				Case "CIRCULAR"
					If Not Chk_Integer_Range(curControl, 0, 36, True) Then
						curControl.Text = ""
						e.Handled = True
						Exit Sub
					End If
					If testTxt.Length = 0 Then intValue = -1
					If cur_impAss_Rec.Romberg_SwayCircular_Dist = intValue Then Exit Sub
					cur_impAss_Rec.Romberg_SwayCircular_Dist = intValue
					' A sway distance above zero conflicts with the "no" box, so the _1 box is
					' checked instead. For example, typing 4 in the circular box while
					' chk_SwayCircular_0 is checked checks chk_SwayCircular_1.
					If intValue > 0 Then
						'first, make sure that the "no" checkbox is not checked
						If chk_SwayCircular_0.IsChecked Then
							chk_SwayCircular_1.IsChecked = True
						End If
					End If

				Case "ONT2BACK"
					If Not Chk_Integer_Range(curControl, 0, 36, True) Then
						curControl.Text = ""
						e.Handled = True
						Exit Sub
					End If
					If testTxt.Length = 0 Then intValue = -1
					If cur_impAss_Rec.Romberg_SwayFront2Back_Dist = intValue Then Exit Sub
					cur_impAss_Rec.Romberg_SwayFront2Back_Dist = intValue
					If intValue > 0 Then
						'first, make sure that the "no" checkbox is not checked
						If chk_SwayFront2Back_0.IsChecked Then
							chk_SwayFront2Back_1.IsChecked = True
						End If
					End If

				Case "IDE2SIDE"
					If Not Chk_Integer_Range(curControl, 0, 36, True) Then
						curControl.Text = ""
						e.Handled = True
						Exit Sub
					End If
					If testTxt.Length = 0 Then intValue = -1
					If cur_impAss_Rec.Romberg_SwaySide2Side_Dist = intValue Then Exit Sub
					cur_impAss_Rec.Romberg_SwaySide2Side_Dist = intValue
					If intValue > 0 Then
						'first, make sure that the "no" checkbox is not checked
						If chk_SwaySide2Side_0.IsChecked Then
							chk_SwaySide2Side_1.IsChecked = True
						End If
					End If

				Case "NALPULSE"
					If Not Chk_Integer_Range(curControl, 30, 250, True) Then
						curControl.Text = ""
						e.Handled = True
						Exit Sub
					End If
					If cur_impAss_Rec.PulseFinal = intValue Then Exit Sub
					cur_impAss_Rec.PulseFinal = intValue

				Case "IRATIONS"
					If Not Chk_Integer_Range(curControl, 0, 99, True) Then
						curControl.Text = ""
						e.Handled = True
						Exit Sub
					End If
					If cur_impAss_Rec.Respirations = intValue Then Exit Sub
					cur_impAss_Rec.Respirations = intValue

				Case "SYSTOLIC"
					If Not Chk_Integer_Range(curControl, 40, 230, True) Then
						curControl.Text = ""
						e.Handled = True
						Exit Sub
					End If
					If cur_impAss_Rec.BP_Systolic = intValue Then Exit Sub
					cur_impAss_Rec.BP_Systolic = intValue
					' The new systolic value is stored before the comparison. If a nonzero
					' diastolic is larger (for example diastolic 90, systolic 80), a message is
					' shown, focus stays in the box and lclmodified is not set.
					If cur_impAss_Rec.BP_Diastolic > 0 AndAlso cur_impAss_Rec.BP_Diastolic > intValue Then
						testTxt = "The systolic pressure you just entered is smaller" & CRLF
						testTxt &= "than the current diastolic pressure." & CRLF & CRLF
						testTxt &= "Please change one or the other of these to be consistent."
						ShowMsg(testTxt, "Inconsistent data")
						e.Handled = True
						Exit Sub
					End If

				Case "IASTOLIC"
					If Not Chk_Integer_Range(curControl, 40, 230, True) Then
						curControl.Text = ""
						e.Handled = True
						Exit Sub
					End If
					If cur_impAss_Rec.BP_Diastolic = intValue Then Exit Sub
					cur_impAss_Rec.BP_Diastolic = intValue
					' This mirrors the systolic check: the diastolic value is stored first, then
					' compared with a nonzero systolic. Entering 95 against a systolic of 90 shows
					' the message and keeps focus.
					If cur_impAss_Rec.BP_Systolic > 0 AndAlso cur_impAss_Rec.BP_Systolic < intValue Then
						testTxt = "The diastolic pressure you just entered is larger" & CRLF
						testTxt &= "than the current systolic pressure." & CRLF & CRLF
						testTxt &= "Please change one or the other of these to be consistent."
						ShowMsg(testTxt, "Inconsistent data")
						e.Handled = True
						Exit Sub
					End If
			End Select
			' This is reached only when a value actually changed and passed its checks. Every
			' early Exit Sub skips it.
			lclmodified = True


		Catch ex As Exception
			rethrow = errhdlr.HandleError(Error_Handler.ErrActions.RetryContinue,
										  235499,
										  "Error updating integer input data.",
										  ex,
										  "No remedy is available.", "ImpairAssess:txt_Integer_PreviewLostKeyboardFocus")
			If rethrow Then Throw
		Finally
			' Runs on every exit, including the timing and unchanged-value exits, so the next
			' check measures time from this moment.
			lclChkPtTics = Date.Now.Ticks
			doing_control_exit = False
		End Try
	End Sub

	Private Sub txt_Real_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles txt_Temperature.GotFocus, txt_SleptHours.GotFocus,
																							   txt_Eye_RoomLight_R.GotFocus,
																							   txt_Eye_RoomLight_L.GotFocus,
																							   txt_Eye_Darkness_R.GotFocus,
																							   txt_Eye_Darkness_L.GotFocus,
																							   txt_Eye_DirectLight_R.GotFocus,
																							   txt_Eye_DirectLight_L.GotFocus

		Dim curControl As TextBox = Nothing
		curControl = CType(eventSender, TextBox)
		GotFocusTasks(curControl)
		' Uses the same last-8-character rule as the integer boxes. For example,
		' txt_Eye_DirectLight_L gives "TLIGHT_L" and txt_Temperature gives "PERATURE".
		Dim ctrl_name As String = curControl.Name.ToUpper.Substring(curControl.Name.Length - 8)
		Select Case ctrl_name
			Case "RKNESS_L"
				DisplayInfo.Text = "Enter pupil size (left eye) in a dark room."

			Case "RKNESS_R"
				DisplayInfo.Text = "Enter pupil size (right eye) in a dark room."

			Case "TLIGHT_L"
				DisplayInfo.Text = "Enter pupil size (left eye) in a dark room, light into the eye."

			Case "TLIGHT_R"
				DisplayInfo.Text = "Enter pupil size (right eye) in a dark room, light into the eye."

			Case "MLIGHT_L"
				DisplayInfo.Text = "Enter pupil size (left eye) in a normally lighted room."

			Case "MLIGHT_R"
				DisplayInfo.Text = "Enter pupil size (right eye) in a normally lighted room."

			Case "EPTHOURS"
				DisplayInfo.Text = "Enter the number of hours last slept by student."

			Case "PERATURE"

				DisplayInfo.Text = "Enter the student's temperature."

		End Select
	End Sub

#End Region

End Class
