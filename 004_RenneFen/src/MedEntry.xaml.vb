' Dialog that collects a medication's strength, the dose to give and the minutes to administer it,
' and hands them back to the caller in the shared Pass_Data string. The caller sets the write-only
' properties before showing the window, because the Loaded handler reads them. MedType colours the
' med name, and ForestGreen is the mark the rest of the code tests for a protocol med; Strength
' and Dosage are split into number, measure and release controls by Put_Strength. On OK, a visible
' parent-signature box is compared with its starting state and any change is written to the
' student's med records. Cancel, or a visible signature box left unchecked, leaves Pass_Data
' empty; Option Compare Text makes this file's = and <> string tests case-insensitive.
Option Compare Text

Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media

Imports NAV4_DBAcc

Imports DorvaLor.Share_Rpts

Partial Public Class MedEntry
	''' <summary>A med's Prescription type: 0 OTC (standing order), 1 prescription (ordered), 2 protocol.</summary>
	Private Enum MED_TYPES As Short
		STANDING_ORDER = 0
		SLI_ORDERED = 1
		PROTOCOL = 2
	End Enum
	''' <summary>
	''' Last window position and size, kept by the move and resize handlers and saved when the
	''' window closes.
	''' </summary>
	Private lastTop As Integer = 0
	Private lastLeft As Integer = 0
	Private lastHt As Integer = 0
	Private lastWid As Integer = 0

	''' <summary>
	''' Signature state passed in through ParentSig; OK compares the checkbox with it to tell
	''' whether the records need changing.
	''' </summary>
	Private StartAuthState As Boolean = False
	''' <summary>
	''' Keys parsed from Stud_Med_Keys, used on OK to find, add or delete the student's med record.
	''' </summary>
	Private studKey As Integer = -1
	Private medKey As Short = -1
	''' <summary>
	''' When True, OK stores the entered strength under the med name in the ProtocolStrength list so
	''' Loaded can restore it next time.
	''' </summary>
	Private UpdateINI As Boolean = False
	Public Sub New()
		InitializeComponent()

		Generic.SetWindow("MedEntry", Me)
		DisplayInfo.Text = ""

		' Both measure lists and the release list get an empty first entry so "no selection" can
		' be chosen; the dosage measure list is cloned from the strength list so the two hold the
		' same items.
		NAV4_DBAcc.CntrlHelpers.cbo_Load_from_INI(ProjStuf.INILists.GetSource("Med_Measure"), cbo_MedMeasure_0, "Med_Measure")
		Call NAV4_DBAcc.CntrlHelpers.Insert_cbo_Item(cbo_MedMeasure_0, 0, "")
		Call NAV4_DBAcc.CntrlHelpers.Clone_Combobox(cbo_MedMeasure_0, cbo_MedMeasure_1)

		NAV4_DBAcc.CntrlHelpers.cbo_Load_from_INI(ProjStuf.INILists.GetSource("Med_Release"), cbo_MedRelease, "Med_Release", True)
		Call NAV4_DBAcc.CntrlHelpers.Insert_cbo_Item(cbo_MedRelease, 0, "")

	End Sub
	Private Sub Form_LocationChanged(sender As Object, e As System.EventArgs) Handles Me.LocationChanged
		' Mod 10000 keeps the stored values within four digits before they are saved on close.
		lastTop = Me.Top Mod 10000
		lastLeft = Me.Left Mod 10000
	End Sub
	Private Sub Form_SizeChanged(sender As Object, e As System.Windows.SizeChangedEventArgs) Handles Me.SizeChanged
		lastHt = Me.ActualHeight Mod 10000
		lastWid = Me.ActualWidth Mod 10000
	End Sub
	Private Sub Form_PreviewKeyDown(sender As Object, e As KeyEventArgs) Handles Me.PreviewKeyDown
		Try
			' Only Ctrl with no other modifier matches; the key is beeped and marked handled so
			' Ctrl+Enter reaches no control.
			If e.KeyboardDevice.Modifiers = ModifierKeys.Control AndAlso e.Key = Key.Enter Then
				Call SoundBeep()
				e.Handled = True
			End If
			Exit Sub
		Catch ex As Exception
			Put2LogFile("MedEntry_PreviewKeyDown: Error - " & ex.Message)
			Exit Sub
		End Try
	End Sub
	Private Sub MedEntry_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing
		' Me.Close() below raises Closing again; the static flag makes that second call return at
		' once.
		Static AlreadyHere As Boolean
		If AlreadyHere Then Exit Sub
		Try
			AlreadyHere = True

			' Moving focus through the dosage fields and pumping events lets any pending
			' lost-focus validation run before the window goes.
			txt_MedNum_1.Focus()
			cbo_MedMeasure_1.Focus()
			Call SafeNativeMethods.Do_Events()

			Call SetWindowValues("MedEntry", lastHt, lastWid, lastTop, lastLeft)
			Me.Close()

		Catch ex As Exception
			If uiTrace Then Call Logit.LogMulti("MedEntry.FormClosing: Error - " & ex.Message)
		Finally
			Call SafeNativeMethods.Do_Events()

			AlreadyHere = False
		End Try
	End Sub
	Private Sub MedEntry_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
		' The strength fields are locked when a non-protocol med already has a strength number, or
		' when no number is given and the measure reads as NA; the user then starts on the dosage
		' number.
		If (Me.txt_MedNum_0.Text.Trim.Length > 0 AndAlso Me.Txt_Med.Foreground.ToString() <> Brushes.ForestGreen.ToString()) OrElse (Me.txt_MedNum_0.Text.Trim.Length = 0 AndAlso Generic.isStrength_NA(NAV4_DBAcc.CntrlHelpers.Get_cbo_SelectedText(Me.cbo_MedMeasure_0))) Then
			Me.UpdateINI = False

			Me.txt_MedNum_0.IsTabStop = False
			Me.cbo_MedMeasure_0.IsTabStop = False
			Me.cbo_MedRelease.IsTabStop = False
			Me.txt_MedNum_0.IsReadOnly = True
			Call NAV4_DBAcc.CntrlHelpers.cbo_IsReadOnly(Me.cbo_MedMeasure_0, True)
			Call NAV4_DBAcc.CntrlHelpers.cbo_IsReadOnly(Me.cbo_MedRelease, True)
			Me.txt_MedNum_1.Focus()
		End If


		Me.txt_Duration.Text = "2"
		' With no dosage measure chosen, "Unit" is selected by default.
		If Me.cbo_MedMeasure_1.SelectedIndex = -1 Then Me.cbo_MedMeasure_1.SelectedIndex = CntrlHelpers.Get_cbo_index(Me.cbo_MedMeasure_1, "Unit", False, "", False)

		If Me.Txt_Med.Foreground.ToString() = Brushes.ForestGreen.ToString() Then
			' At least currently, Protocol meds don't need parent sig
			If "TY".Contains((DB_Access.Get_from_Lists(INILists.GetSource("ProtocolMeds:NeedParentOK"), "ProtocolMeds", "NeedParentOK", "True") & "T").Substring(0, 1).ToUpper) = False Then
				Me.chk_Parent_Sig.Visibility = System.Windows.Visibility.Collapsed
			End If

			Dim txt = Me.Txt_Med.Text.Trim
			If txt.Length > 0 Then
				UpdateINI = True
				' A strength saved earlier for this protocol med replaces the one set by the
				' caller; when none is stored, Loaded stops here and UpdateINI stays True so OK
				' saves the new one.
				txt = DB_Access.Get_from_Lists(DBTypes.MSAccess, "ProtocolStrength", txt, "")
				If txt.Length > 0 Then
					Call Put_Strength(0, txt)
					Me.txt_MedNum_1.Focus()
				Else
					Exit Sub
				End If
			Else
				UpdateINI = False
			End If
		Else
			' Non-protocol meds need no signature box and never update the stored strength.
			Me.chk_Parent_Sig.Visibility = System.Windows.Visibility.Collapsed
			Me.UpdateINI = False
		End If
	End Sub

	Public WriteOnly Property Dosage As String
		Set(value As String)
			' Index 1 fills the dosage controls; the value "Sliding" clears them instead.
			Call Put_Strength(1, value)
		End Set
	End Property
	Public WriteOnly Property Medication As String
		Set(value As String)
			Me.Txt_Med.Text = value
		End Set
	End Property
	Public WriteOnly Property MedType As Short
		Set(value As Short)
			Select Case value
				Case MED_TYPES.SLI_ORDERED,
				     MED_TYPES.STANDING_ORDER : Me.Txt_Med.Foreground = ProjStuf.brush_Border
				Case MED_TYPES.PROTOCOL : Me.Txt_Med.Foreground = Brushes.ForestGreen
				Case Else
					Me.Txt_Med.Foreground = ProjStuf.brush_Border
			End Select
		End Set
	End Property
	Public WriteOnly Property Notes As String
		Set(value As String)
			Me.txt_Notes.Text = value
		End Set
	End Property
	Public WriteOnly Property ParentSig As Boolean
		Set(value As Boolean)
			' Sets both the checkbox and StartAuthState, so a value set here is not seen as a
			' change on OK.
			If value Then
				chk_Parent_Sig.IsChecked = True
				StartAuthState = True
			Else
				chk_Parent_Sig.IsChecked = False
				StartAuthState = False
			End If
		End Set
	End Property
	Public WriteOnly Property Strength As String
		Set
			Call Put_Strength(0, value)
		End Set
	End Property
	Public WriteOnly Property Stud_Med_Keys As String
		Set
			' should contain some kind of string based on getting these from the table.
			Dim pos As Integer = value.IndexOf(".")
			' Expects "student.med". With no dot both keys are 0; for "123.4" pos is 3 and medKey
			' becomes 4; for "123." the dot is last, so medKey is 0. The text after the dot is
			' converted implicitly to Short.
			If pos = -1 Then
				studKey = 0
				medKey = 0
			Else
				studKey = MaxLength(value, pos)
				If pos = value.Length - 1 Then ' no med key part of string?
					medKey = 0
				Else
					medKey = value.Substring(pos + 1)
				End If
			End If
		End Set
	End Property
	Private Sub cmd_Cancel_Click(sender As Object, e As RoutedEventArgs) Handles cmd_Cancel.Click
		' An empty Pass_Data tells the caller nothing was entered.
		Pass_Data = ""

		Me.Close()
	End Sub
	Private Sub cmd_OK_Click(eventSender As Object, eventArgs As RoutedEventArgs) Handles cmd_OK.Click
		Dim msg As String

		' Dosage number and measure are both required; each failure beeps, explains, focuses the
		' field and keeps the window open.
		If Me.txt_MedNum_1.Text.Trim.Length = 0 Then
			msg = "A numeric value must be entered into the dosage input area."
			Call NAV4_DBAcc.SharedFns.SoundBeep()
			Call SharedFns.ShowMsg(msg, "Dosage Number Required")
			Me.txt_MedNum_1.Focus()
			Exit Sub
		End If


		msg = NAV4_DBAcc.CntrlHelpers.Get_cbo_SelectedText(Me.cbo_MedMeasure_1).Trim

		If msg.Length = 0 Then
			msg = "A selection must be made from the dosage drop-down list."
			Call SharedFns.SoundBeep()
			Call SharedFns.ShowMsg(msg, "Dosage Measure Required")
			Me.cbo_MedMeasure_1.Focus()

			Exit Sub
		End If

		Dim OK As Boolean
		Dim stdKey As Integer
		Dim itm As MedGeneral
		Dim meds As MedGenerals
		'Med Auth stuff
		If Me.chk_Parent_Sig.Visibility = System.Windows.Visibility.Visible Then
			'Check to see if Parent is authorizing the med, if so, ask them if they want to?
			If Me.chk_Parent_Sig.IsChecked = Me.StartAuthState AndAlso Not Me.chk_Parent_Sig.IsChecked Then
				msg = "This Protocol med may not be administered without being authorized."
				msg = msg & CRLF & "To authorize this med, you can check the box at the bottom of the form."
				msg = msg & CRLF & CRLF & "Do you want to authorize this medication for this student now?"

				If MessageBox.Show(msg, "Authorize Protocol Med?", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) = MessageBoxResult.Yes Then
					chk_Parent_Sig.IsChecked = True
				End If
			End If

			' Records are touched only when the checkbox differs from the state the caller passed
			' in.
			If chk_Parent_Sig.IsChecked = Me.StartAuthState Then
				OK = True
			Else
				Try
					meds = New MedGenerals
					' Get_Meds loads any existing record for this student and med into meds; its
					' result decides between updating, adding and deleting.
					stdKey = meds.Get_Meds(studKey, medKey, 0)

					If chk_Parent_Sig.IsChecked Then
						If stdKey > 0 Then
							itm = meds.Item(0)
							itm.Parent_Sig = True
							Call meds.DB_UpdRec(itm)
						Else
							' No existing record, so a minimal one is built: the strength from the
							' strength controls, one "Sliding"/"PRN" dose and one tracking row,
							' all keyed to this med.
							itm = meds.InitializeAndAdd(studKey)
							With itm
								.Student_Key = studKey
								.Med_Key = medKey
								.Med_No = 0
								.Instructions = ""
								.Parent_Sig = True
								.Strength = (Me.txt_MedNum_0.Text & " " & Me.cbo_MedMeasure_0.Text & " " & Me.cbo_MedRelease.Text).Trim
								.Student_Take_Home = False
							End With

							With itm.Doses(0)
								.Med_Key = medKey
								.Med_No = 0
								.Dose_No = .Calc_Dose_No
								.Dosage = "Sliding"
								.Frequency = "PRN"
							End With

							Dim Trk = itm.Tracking(0) 'Used to be stock, but must track with a min record. or lose in codd.
							With Trk
								.Med_Key = medKey
								.Med_No = 0
							End With

							Call meds.DB_AddRec(itm)
						End If
					Else
						' Unchecking removes the student's record for this med when one was found.
						If stdKey <> 0 Then Call meds.DB_Delete(NA_Globals.DBType, studKey, medKey, 0)
					End If

					OK = True
				Catch ex As System.Exception

					OK = False
					' The error handler decides whether the exception is rethrown; otherwise OK
					' stays False and the dialog returns empty data.
					rethrow = errhdlr.HandleError(Error_Handler.ErrActions.FailOvrRide, 235306, "Error updating med record.", ex,
																				 "No remedy is available.", "MedEntry:cmd_OK_Click")
					If rethrow Then Throw

				End Try
			End If

			' With the box shown, data is returned only if the record work succeeded and the med
			' ends up authorized.
			If OK AndAlso chk_Parent_Sig.IsChecked Then
				OK = True
			Else
				OK = False
			End If
		Else
			OK = True
		End If

		If OK Then
			' The strength part is built first so exactly that text is stored in ProtocolStrength;
			' the result has the form "strength~dosage~duration", for example "5 mg ER~2 Unit~2".
			Pass_Data = Me.txt_MedNum_0.Text & " " & NAV4_DBAcc.CntrlHelpers.Get_cbo_SelectedText(Me.cbo_MedMeasure_0) & " " & NAV4_DBAcc.CntrlHelpers.Get_cbo_SelectedText(Me.cbo_MedRelease)
			If UpdateINI Then DB_Access.Put_to_Lists(DBTypes.MSAccess, "ProtocolStrength", Me.Txt_Med.Text, Pass_Data)
			Pass_Data &= "~" & Me.txt_MedNum_1.Text.Trim & " " & NAV4_DBAcc.CntrlHelpers.Get_cbo_SelectedText(Me.cbo_MedMeasure_1)
			Pass_Data &= "~" & Me.txt_Duration.Text.Trim
			Pass_Data = StrDeb(Pass_Data)
		Else
			Pass_Data = ""
		End If

		Me.Close()
	End Sub
	Private Sub Check_KeyPress_Integer(sender As Object, e As TextCompositionEventArgs) Handles txt_Duration.PreviewTextInput
		Call FldValidation.KeypressValidate_Integer(sender, e)
	End Sub
	Private Sub Check_KeyPress_Real(sender As Object, e As TextCompositionEventArgs) Handles txt_MedNum_0.PreviewTextInput, txt_MedNum_1.PreviewTextInput
		Call FldValidation.KeypressValidate_Real(sender, e)
	End Sub
	''' <summary>
	''' Raised when mouse capture enters or leaves the box, which stands in for a mouse-up in these
	''' text boxes.
	''' </summary>
	Private Sub txt_MouseUp(sender As Object, e As System.Windows.DependencyPropertyChangedEventArgs) Handles txt_Duration.IsMouseCaptureWithinChanged, txt_MedNum_0.IsMouseCaptureWithinChanged, txt_MedNum_1.IsMouseCaptureWithinChanged
		Call MouseClickInTextbox(DirectCast(sender, TextBox))
	End Sub
	Private Sub txt_Duration_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles txt_Duration.GotFocus
		Call FldValidation.GotFocusTasks(Me.txt_Duration)
		Me.DisplayInfo.Text = "Enter # minutes to administer med."
	End Sub
	Private Sub txt_Duration_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_Duration.PreviewLostKeyboardFocus
		' Focus() inside the handler can re-raise this event; the static flag stops the nested
		' call.
		Static AlreadyHere As Boolean
		If AlreadyHere Then Exit Sub
		Try
			AlreadyHere = True
			' Accepts whole minutes 1 to 99; anything else clears the box and marks the event
			' handled so focus stays here.
			If FldValidation.Chk_Integer_Range(Me.txt_Duration, 1, 99, True) = False Then
				e.Handled = True
				Me.txt_Duration.Text = ""
				Me.txt_Duration.Focus()
			End If
		Catch ex As Exception
		Finally
			AlreadyHere = False
		End Try
	End Sub
	Private Sub txt_Med_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles Txt_Med.GotFocus
		Call FldValidation.GotFocusTasks(Me.Txt_Med)
		DisplayInfo.Text = "The medication whose dosage is to be determined."
	End Sub
	Private Sub txt_MedNum_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles txt_MedNum_0.GotFocus, txt_MedNum_1.GotFocus
		Dim ctrl As TextBox = Nothing
		Dim indx = ResolveControlIndex(eventSender, ctrl)
		If indx <> -1 Then
			Call FldValidation.GotFocusTasks(ctrl)
			If indx = 0 Then
				If Me.txt_MedNum_0.IsReadOnly Then
					DisplayInfo.Text = "The strength of the medication (cannot be changed here)."
				Else
					DisplayInfo.Text = "Enter the strength of the medication here."
				End If
			Else
				DisplayInfo.Text = "Enter how much of the medication is to be given as a number."
			End If
		End If
	End Sub
	Private Sub txt_MedNum_PreviewLostKeyboardFocus(sender As Object, e As KeyboardFocusChangedEventArgs) Handles txt_MedNum_0.PreviewLostKeyboardFocus, txt_MedNum_1.PreviewLostKeyboardFocus
		Static AlreadyHere As Boolean
		If AlreadyHere Then Exit Sub
		Dim ctrl As TextBox = Nothing
		Dim indx = ResolveControlIndex(sender, ctrl)
		If indx <> -1 Then
			' A locked strength field is not checked or reformatted.
			If ctrl.IsReadOnly Then Exit Sub
			Try
				AlreadyHere = True
				' Accepts 0 to 9999; a valid entry is rewritten through FmtNumber, an invalid one
				' is cleared and keeps focus.
				If FldValidation.Chk_Real_Range(ctrl, 0, 9999, True) = False Then
					ctrl.Focus()
					ctrl.Text = ""
					e.Handled = True
				Else
					ctrl.Text = FmtNumber(ctrl.Text)
				End If
			Catch ex As Exception
			Finally
				AlreadyHere = False
			End Try
		End If
	End Sub
	Private Sub cbo_PreviewTextInput(sender As Object, e As TextCompositionEventArgs) Handles cbo_MedMeasure_0.PreviewTextInput, cbo_MedMeasure_1.PreviewTextInput, cbo_MedRelease.PreviewTextInput
		Call NAV4_DBAcc.CntrlHelpers.chk_cbo_Input(sender, e)
	End Sub
	Private Sub cbo_MedMeasure_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles cbo_MedMeasure_0.GotFocus, cbo_MedMeasure_1.GotFocus
		Dim cbo As ComboBox = Nothing
		Dim indx = ResolveControlIndex(eventSender, cbo)
		If indx <> -1 Then
			If indx = 0 Then
				Me.DisplayInfo.Text = "The unit used for this strength."
			Else
				Me.DisplayInfo.Text = "Select the unit used for this dosage."
			End If

		End If
	End Sub
	Private Sub cbo_MedRelease_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles cbo_MedRelease.GotFocus
		Dim cbo As ComboBox = Nothing
		Dim indx = ResolveControlIndex(eventSender, cbo)
		If indx <> -1 Then
			If indx = 0 Then
				Me.DisplayInfo.Text = "The release rate used for this strength."
			Else
				Me.DisplayInfo.Text = "Select the release rate used for this dosage."
			End If
		End If
	End Sub
	Private Sub chk_Parent_Sig_Unchecked(sender As Object, e As RoutedEventArgs) Handles chk_Parent_Sig.Unchecked
		Dim msg = "Are you sure you want to withdraw authorization of the Protocol med?"
		' Answering No puts the check back, so authorization is withdrawn only when confirmed.
		If MessageBoxResult.No = MessageBox.Show(msg, "Verify Removing Authorization", MessageBoxButton.YesNo, MessageBoxImage.Question, MessageBoxResult.No) Then
			chk_Parent_Sig.IsChecked = True
			Exit Sub
		End If
	End Sub
	Private Sub chk_Parent_Sig_GotFocus(eventSender As Object, eventArgs As RoutedEventArgs) Handles chk_Parent_Sig.GotFocus
		Me.DisplayInfo.Text = "Check this box if Parent OK'ed this med."
	End Sub
	''' <summary>
	''' Index 0 fills the strength controls (number, measure, release) and Index 1 the dosage
	''' controls (number, measure); GetControl picks the matching control for the index.
	''' </summary>
	Private Sub Put_Strength(Index As Integer, txt As String)
		Dim j As Integer
		Dim othr As String = ""
		If Index = 1 Then
			If String.Compare(txt.Trim, "SLIDING", True) = 0 Then
				Me.txt_MedNum_1.Text = ""
				Me.cbo_MedMeasure_1.SelectedIndex = -1
				Exit Sub
			End If
		End If
		Dim num As Decimal
		Dim fnum As Double
		' NA gives -1 and blank or "0" gives 0; both leave the number box empty through the check
		' num < 0.01 below.
		If isStrength_NA(txt, othr) Then
			num = -1 'NA or blank --> show that
		ElseIf txt.Trim.Length = 0 OrElse txt.Trim = "0" Then
			num = 0 'Blank --> nothing (force a following 0 in order to avoid value too small error from mid split string.)
			othr = ""
		Else
			' A leading "0" makes a text such as ".5 mg" parse as 0.5 instead of failing on the
			' bare point.
			othr = "0" & txt
			fnum = first_num(othr)
			' Equals, unlike =, is True for NaN, so an unreadable number falls back to 0.
			If fnum.Equals(Double.NaN) Then
				num = 0
			Else
				num = CDec(fnum)
			End If

		End If

		With CntrlHelpers.GetControl(txt_MedNum_0, Index)
			If num < 0.01 Then
				.Text = ""
			Else
				.Text = FmtNumber(CDbl(num), True)
			End If
		End With

		txt = StrDeb(othr)

		' After the split, sa(0) ends up holding the measure text and sa(1) the release text.
		Dim sa() As String = txt.Split(" ")   ' Split the text.
		j = sa.GetUpperBound(0)
		If j = -1 Then
			ReDim sa(1)		 'More than the normal number of elements (2, index of 1)
			sa(0) = "" : sa(1) = ""	 'Make sure that there is always something to test against.
		ElseIf j = 0 Then 'Medication has whole number strength
			ReDim Preserve sa(1)	 'Looking for two elements (index of 1)
			sa(1) = "" 'Make sure that there is always something to test against.

			' A single word is tried as a measure first; if only the release list knows it, it
			' moves to the release slot and the measure is left blank.
			j = CntrlHelpers.Get_cbo_index(CntrlHelpers.GetControl(Me.cbo_MedMeasure_0, Index), sa(0))
			If j = -1 Then 'Check the releases list
				j = CntrlHelpers.Get_cbo_index(Me.cbo_MedRelease, sa(0))
				If j <> -1 Then
					sa(1) = sa(0) 'Move the measure over
					sa(0) = ""
				End If
			End If
		Else	' medication has fractional strength
			Dim Keep_j = -1
			' The test is True when the last word is not in the release list. A repeated last word
			' is dropped; otherwise an empty slot is added to act as the release.
			If Keep_j = CntrlHelpers.Get_cbo_index(Me.cbo_MedRelease, sa(j)) Then
				If String.Compare(sa(j), sa(j - 1), System.StringComparison.InvariantCultureIgnoreCase) = 0 Then
					sa(j) = ""
					j -= 1
				Else
					ReDim Preserve sa(j + 1)
					sa(j + 1) = ""
				End If
			Else
				' The last word is a release, so it is kept out of the words joined into the
				' measure.
				j -= 1
			End If


			'Just move the release portion to the controls
			Dim i As Integer
			' Joins words 1 to j onto sa(0); i ends at j + 1, the release word or the added empty
			' slot. With "A B C" and C a release: j becomes 1, sa(0) is "A B" and sa(1) is "C".
			For i = 1 To j
				sa(0) = sa(0) & " " & sa(i)
			Next i
			sa(1) = sa(i)

		End If

		With CntrlHelpers.GetControl(Me.cbo_MedMeasure_0, Index)
			.SelectedIndex = CntrlHelpers.Get_cbo_index(CntrlHelpers.GetControl(Me.cbo_MedMeasure_0, Index), sa(0))
		End With
		' Only the strength row has a release list; for dosage sa(1) is ignored.
		If Index = 0 Then
			Me.cbo_MedRelease.SelectedIndex = CntrlHelpers.Get_cbo_index(Me.cbo_MedRelease, sa(1))
		End If


	End Sub

End Class
