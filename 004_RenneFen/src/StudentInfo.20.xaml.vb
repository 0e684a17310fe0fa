' Drives part of the student information window: it labels the procedure-details expander, picks
' which of the current student's procedure entries to show, refreshes alert data once from a
' timer, closes open sub-forms tied to the student's IHPs, restores a backup record, fills the
' selected tab, sets up the form and applies access rules. InitForm builds the controls from
' "Global" list parameters, binds the student, teacher and grade lists, and focuses the tab chosen
' by Pass_Data. It then calls tabSelect and finishes with Set_Access(0), which leaves the form
' read-only. Fill_Tab uses fillTabBusy as a re-entry guard and restores prog_ctrl when it ends.
' Option Compare Text makes the = and Select Case string tests below case-insensitive.
Option Compare Text
Imports System.Windows
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports DorvaLor
Imports System.Windows.Input

Partial Public Class StudentInfo
	Inherits Window

	''' <summary>
	''' True while Fill_Tab runs. Fill_Tab pumps messages through Do_Events, so a tab event can call
	''' it again, and this flag makes that nested call do nothing.
	''' </summary>
	Private fillTabBusy As Boolean

	''' <summary>
	''' Keeps the header text in step with the expander's state: it offers "Show" while collapsed
	''' and "Hide" while expanded.
	''' </summary>
	Private Sub Exp_ProcMore_Collapsed(sender As Object, e As System.Windows.RoutedEventArgs) Handles Exp_ProcMore.Collapsed
		Exp_ProcMore.Header = "Show procedure details"
	End Sub

	Private Sub Exp_ProcMore_Expanded(sender As Object, e As System.Windows.RoutedEventArgs) Handles Exp_ProcMore.Expanded
		Exp_ProcMore.Header = "Hide procedure details"
	End Sub

	''' <summary>
	''' Puts a help line in the shared DisplayInfo text when the expander gets focus.
	''' </summary>
	Private Sub Exp_ProcMore_GotFocus(sender As Object, e As System.Windows.RoutedEventArgs) Handles Exp_ProcMore.GotFocus
		DisplayInfo.Text = "Displays or hides additional procedure information."
	End Sub

	Private Sub lbl_Student_MouseDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
		If uiTrace Then Logit.LogMulti("StudentInfo.lbl_Student_MouseDoubleClick: calling Update_Student_Rec function")
		' Moves focus to the student combo before the current student record is passed on for
		' update.
		cbo_Students.Focus()
		Update_Student_Rec(cur_stud)
	End Sub

	''' <summary>
	''' Returns the indexes into cur_stud.Procs, not the items, of entries whose Proc_No matches the
	''' selected list row. cbo_ShowProcs filters them: index 0 keeps Status 2 or new entries, index
	''' 1 drops Status 0, and any other index keeps all. For example, statuses [2,0,1] with index 1
	''' give [0,2], and with index 0 give [0].
	''' </summary>
	Private Function scrl_Procs_List() As List(Of Integer)
		Dim curent, ctr As Integer
		Dim i As Integer
		Dim mylist As New List(Of Integer)
		Dim dsplay_proc As dispProc

		curent = cbo_ShowProcs.SelectedIndex
		' With no filter chosen, the strictest filter (0) applies.
		If curent = -1 Then curent = 0
		' If the list is empty or nothing is selected, matching uses the Proc_No of a newly
		' constructed dispProc.
		If lv_ProcsList.Items.Count = 0 Then
			dsplay_proc = New dispProc
		ElseIf lv_ProcsList.SelectedIndex > -1 Then
			dsplay_proc = CType(lv_ProcsList.SelectedItem, dispProc)
		Else
			dsplay_proc = New dispProc
		End If
		For i = 0 To cur_stud.Procs.Count - 1
			Dim myitem As Procedure

			myitem = cur_stud.Procs.Item(i)
			If myitem.Proc_No <> dsplay_proc.Proc_No Then Continue For
			ctr = myitem.Status
			Select Case curent
				Case 0
					If ctr <> 2 AndAlso Not myitem.IsNew Then Continue For
				Case 1
					If ctr = 0 Then Continue For
			End Select
			mylist.Add(i)
		Next
		Return mylist
	End Function

	'
	' Refresh the A/A 2 data so the user sees current data.
	'
	Private Sub tmr_Alerts_Tick(sender As Object, e As EventArgs) Handles tmr_Alerts.Tick
		Dim ex As Exception

		Try
			' A tick that is still queued after the timer was disabled does nothing.
			If Not tmr_Alerts.IsEnabled Then Return

			' Confidential AA2 details are hidden again before the data is reloaded.
			disp_AA2_Descrip.ShowConfidential(False)
			Fill_AA2_Data()

			' The timer is stopped only after a successful refresh. If Fill_AA2_Data throws, the
			' stop is skipped, the timer keeps running and the refresh is tried again on the next
			' tick.
			tmr_Alerts.Stop()
			tmr_Alerts.IsEnabled = False
		Catch ex
			Share_Rpts.Put2LogFile("StudentInfo.tmr_Alerts_Tick: Error - " & ex.Message)
		End Try
	End Sub
	''' <summary>
	''' Close all sub-forms.
	''' </summary>
	Private Sub CloseSubForms()
		Dim form_indx As Integer
		' With no current student there are no sub-forms to look up.
		If cur_stud IsNot Nothing Then
			For ctr As Integer = 0 To cur_stud.IHPz.Count - 1
				' Each IHP has its own Try, so one failed close is logged and the rest are still
				' tried.
				Try
					Dim myitem As IHP = cur_stud.IHPz.Item(ctr)

					' Sub-forms are found by a key of the form StudentKey-IHP_No-Seq_No, e.g.
					' "42-3-1". An index of -1 means no such window is open.
					form_indx = Get_NN_FormIndex(cur_stud.Student_Key.ToString & "-" & myitem.IHP_No.ToString & "-" & myitem.Seq_No.ToString)
					If form_indx > -1 Then CType(My.Application.Windows(form_indx), NicNocProg).Close()
				Catch ex As Exception
					Share_Rpts.Put2LogFile("StudentInfo.CloseSubForms: Error - " & ex.Message)
				End Try
			Next
		End If
	End Sub

	''' <summary>
	''' Check for a backup record and if it exists, ask the user if they want to restore it.
	''' </summary>
	Private Function Check4BackupRec(ByRef cur_stud As Student) As Boolean
		' Returns False unless a backup file is actually restored.
		Check4BackupRec = False
		' Keys below 1 mean the student has no saved key, so there is nothing to look up.
		If cur_stud.Student_Key < 1 Then Return Check4BackupRec

		Dim files() As String = backupRec.GetFileList(cur_stud.Student_Key)
		For ctr As Integer = 0 To files.Length - 1
			' Only student-info backups ("_SI_" in the name) count. String.Contains is ordinal, so
			' Option Compare Text does not make this match case-insensitive.
			If files(ctr).Contains("_SI_") Then
				If uiTrace Then Logit.LogMulti("StudentInfo.Check4BackupRec: Merging data from " & files(ctr))
				' The first restore that succeeds ends the search. A failed restore moves on to
				' the next file.
				If backupRec.Restore(files(ctr), cur_stud) Then
					Check4BackupRec = True
					Exit For
				End If
			End If
		Next
	End Function
#Region "Set Things Up"
	''' <summary>
	''' Show data for the current student on the displayed tab.
	''' </summary>
	Private Sub Fill_Tab(ByRef tabpg As TabItem)
		Dim saveProgCtrl As Boolean
		Dim ex As Exception

		' Saved before the guard so the Finally block can put the caller's value back.
		saveProgCtrl = prog_ctrl
		' A nested call made while a fill is running returns without doing anything.
		If Not fillTabBusy Then
			Try
				fillTabBusy = True
				inProc.ProgStart()
				prog_ctrl = True ' don't do screening notice popup while filling data for tab.
				' Tab names are compared case-insensitively under Option Compare Text. A name that
				' matches no case fills nothing.
				Select Case tabpg.Name
					Case "tab_SI_General" : Fill_Tab_General()
					Case "tab_SI_Contacts" : Fill_Tab_Contacts()
					Case "tab_SI_Visits" : Fill_Tab_Visits()
					Case "tab_SI_Medications" : Fill_Tab_Medications()
					Case "tab_SI_Alerts2" : Fill_Tab_Alerts2()
					Case "tab_SI_Alerts2" : Fill_Tab_Alerts2()
					Case "tab_SI_Immunizations" : Fill_Tab_Immunizations()
					Case "tab_SI_Screenings" : Fill_Tab_Screenings()
					Case "tab_SI_Procedures" : Fill_Tab_Procedures()
					Case "tab_SI_IHPs" : Fill_Tab_IHPs()
					Case "tab_SI_Documents" : Update_DocsTab()
				End Select
				' Lets the UI redraw the newly filled controls before the progress indicator
				' stops.
				SafeNativeMethods.Do_Events()

			Catch ex
				' The error handler decides whether to rethrow. Otherwise the method returns, and
				' the Finally block still runs.
				rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogAndDisplay, 235371, "Error displaying data on tab " & tabpg.Name & " .", ex, "No remedy is available.", "StudentInfo:Fill_Tab")
				If rethrow Then Throw
				Return

			Finally
				' Runs on every path, so the cursor, progress indicator, prog_ctrl and busy flag
				' are always reset.
				Me.Cursor = Cursors.Arrow
				inProc.ProgStop()
				prog_ctrl = saveProgCtrl
				fillTabBusy = False
			End Try
		End If
	End Sub

	Private Sub InitForm()
		Dim x As Integer = 0
		Dim modname As String = ""
		If uiTrace Then Logit.LogMulti("StudentInfo:InitForm-Begin loading custom values.")
		'
		' Load the custom yes/no check boxes.
		'
		modname = clsListParams.Value("Global", "CustomYN_1").Trim
		If modname.Length = 0 Then
			chk_CustomYN_1.Visibility = Visibility.Hidden
		Else
			chk_CustomYN_1.Content = modname
		End If
		modname = clsListParams.Value("Global", "CustomYN_2").Trim
		If modname.Length = 0 Then
			chk_CustomYN_2.Visibility = Visibility.Hidden
		Else
			chk_CustomYN_2.Content = modname
		End If
		modname = clsListParams.Value("Global", "CustomYN_3").Trim
		If modname.Length = 0 Then
			chk_CustomYN_3.Visibility = Visibility.Hidden
		Else
			chk_CustomYN_3.Content = modname
		End If
		modname = clsListParams.Value("Global", "CustomYN_4").Trim
		If modname.Length = 0 Then
			chk_CustomYN_4.Visibility = Visibility.Hidden
		Else
			chk_CustomYN_4.Content = modname
		End If
		'
		' Setup the Alerts and AA2s lists.
		'
		Call lvSetup()
		'
		' Rename custom fields.
		'
		modname = clsListParams.Value("Global", "Custom_Date").Trim
		' A custom date needs both its label and its text box hidden when it has no caption.
		If modname.Length = 0 Then
			lbl_CustomDate.Visibility = Windows.Visibility.Hidden
			txt_CustomDate.Visibility = Windows.Visibility.Hidden
		Else
			lbl_CustomDate.Content = modname
		End If
		modname = clsListParams.Value("Global", "Custom_Date2").Trim
		If modname.Length = 0 Then
			lbl_CustomDate2.Visibility = Windows.Visibility.Hidden
			txt_CustomDate2.Visibility = Windows.Visibility.Hidden
		Else
			lbl_CustomDate2.Content = modname
		End If
		'
		' Setup 2nd grade combo box list.
		'
		For x = 0 To Gradelst_All.Count - 1
			cbo_Grade_1.Add_cbo_Item(Gradelst_All.Item(x))
		Next
		'
		' See if we need to hide some controls.
		'
		If NA_Globals.ShowSSN AndAlso NA_Globals.ShowMedicaidNo Then
			' do nothing. Both displayed.
		ElseIf NA_Globals.ShowSSN Then
			Me.grd_Gen2.ColumnDefinitions(1).Width = New GridLength(0.0)
		ElseIf NA_Globals.ShowMedicaidNo Then
			Me.grd_Gen2.ColumnDefinitions(0).Width = New GridLength(0.0)
		Else
			Me.grd_Gen2.Visibility = Windows.Visibility.Hidden
		End If
		If Not NA_Globals.ShowVisBothEyes Then
			Me.grd_NearFarData.ColumnDefinitions(2).Width = New GridLength(0.0)
		End If
		If Not NA_Globals.UseNicNoc Then
			cmd_IHPAdd.Visibility = Visibility.Hidden
			cmd_IHPChg.Visibility = Visibility.Hidden
			cmd_IHPDisplay.Visibility = Visibility.Hidden
			lbl_NN_UnAvail.Visibility = Visibility.Visible
		End If
        '
		' Setup the info we require when processing data groups.
		' 
		dg_Config_Set(dg_IHPs, "StudentInfo_dg_IHPs")
		dg_Config_Set(dg_Imms, "StudentInfo_dg_Imms")
		dg_Config_Set(dg_MedDoses, "StudentInfo_dg_MedDose")
		dg_Config_Set(dg_MedTrack, "StudentInfo_dg_MedTrack")
		dg_Config_Set(dg_Procs, "StudentInfo_dg_Procs")
		dg_Config_Set(dg_ScrnHist, "StudentInfo_dg_ScrnHist")
		dg_Config_Set(dg_Spinal, "StudentInfo_dg_Spinal")
		dg_Config_Set(dg_AA2_Descrip, "StudentInfo_dg_AA2_Descrip")
		Call AddDelStudents()
		If Not NA_Globals.HaveStudentPix Then
			img_Picture.Visibility = Windows.Visibility.Hidden
			cmd_LocatePix.Visibility = Windows.Visibility.Hidden
			' A star width of 0 collapses the picture column, so the remaining columns take up its
			' space.
			grd_GenCentral.ColumnDefinitions(1).Width = New GridLength(0.0, GridUnitType.Star)
		End If
		If uiTrace Then Logit.LogMulti("StudentInfo:InitForm-End loading custom values.")
		'
		' Set up the combo boxes and listboxes displayed on the tabs.
		'
		studlst_cur = studlst_All
		cbo_Students.ItemsSource = studlst_cur
		Tchrlst_cur = Teacherlst_All
		cbo_Teacher_0.ItemsSource = Tchrlst_cur
		cbo_Grade_0.ItemsSource = Gradelst_All
		'
		' Display the correct tab.
		'
		PrevTab = CType(tab_SI.Items.Item(0), TabItem)
		' Pass_Data holds a tab number. The numbering differs from the order of the tabs in
		' Fill_Tab: 5 is Documents, and 6 to 9 follow it. A number outside 0 to 9 changes no
		' focus.
		Select Case ParseInt(Pass_Data.Trim)
			Case 0 : tab_SI_General.Focus()
			Case 1 : tab_SI_Contacts.Focus()
			Case 2 : tab_SI_Visits.Focus()
			Case 3 : tab_SI_Medications.Focus()
			Case 4 : tab_SI_Alerts2.Focus()
			Case 5 : tab_SI_Documents.Focus()
			Case 6 : tab_SI_Immunizations.Focus()
			Case 7 : tab_SI_Screenings.Focus()
			Case 8 : tab_SI_Procedures.Focus()
			Case 9 : tab_SI_IHPs.Focus()
		End Select
		' Processes the focus change before tabSelect reads which tab is active.
		Call SafeNativeMethods.Do_Events()
		tabSelect()
		' Cleared so a later opening of the form does not reuse the stale tab request.
		Pass_Data = ""
		If uiTrace Then Logit.LogMulti("StudentInfo:InitForm-Set access level.")
		Call Clear_AuxProcCntrls()
		Call Set_Access(0)
	End Sub
	Private Sub ListViewSort_Click(sender As Object, e As System.Windows.RoutedEventArgs)
		Call ListViewSort(sender, e)
	End Sub
	''' <summary>
	''' Level 1 gives read/write, levels 0 and 2 give read-only, and any other level returns without
	''' changing any control. Each tab's rights come from UserAccess, and per-field rules narrow
	''' them further.
	''' </summary>
	Private Sub Set_Access(lvl As Integer)
		Dim editok As Boolean
		Dim am As Boolean
		Dim noedit As Boolean
		Dim uedit As Boolean
		Dim isArchived As Boolean
		Dim isadmin As Boolean = NA_Globals.IsAdministrator
		Dim nomeds As Boolean

		isArchived = cur_stud.School_No = AdminDB.ArchivedSchool
		Select Case lvl
			Case 1 'Read/write
				noedit = False
				uedit = True
				am = True
			Case 0, 2 'Read only.
				noedit = True
				uedit = False
				am = False
			Case Else
				Return
		End Select
		' An ExternalControl value above 1 locks the identity fields (name, ID, DOB, SSN, sex)
		' even when the General tab is writable.
		Dim maxlvl As Integer = NA_Globals.ExternalControl
		'
		' tab_SI_General
		'
		cmd_Print.IsEnabled = uedit

		editok = UserAccess.GetAccess("tSI_General") = NA3_Util.UserAccess_Type.WRITE
		txt_Name_0.IsReadOnly = noedit OrElse maxlvl > 1 OrElse Not editok
		txt_Name_1.IsReadOnly = noedit OrElse maxlvl > 1 OrElse Not editok
		txt_Name_2.IsReadOnly = noedit OrElse maxlvl > 1 OrElse Not editok
		txt_Student_ID.IsReadOnly = noedit OrElse maxlvl > 1 OrElse Not editok
		txt_DOB.IsReadOnly = noedit OrElse maxlvl > 1 OrElse Not editok
		txt_SSN.IsReadOnly = noedit OrElse maxlvl > 1 OrElse Not editok
		opt_Female.IsEnabled = If(noedit OrElse maxlvl > 1, False, editok)
		opt_Male.IsEnabled = If(noedit OrElse maxlvl > 1, False, editok)

		chk_CustomYN_1.IsEnabled = If(noedit, False, editok)
		chk_CustomYN_2.IsEnabled = If(noedit, False, editok)
		chk_CustomYN_3.IsEnabled = If(noedit, False, editok)
		chk_CustomYN_4.IsEnabled = If(noedit, False, editok)
		lvSetAccess(If(noedit, False, editok))

		cbo_Grade_1.cbo_IsReadOnly(noedit OrElse Not editok)
		cbo_Teacher_1.cbo_IsReadOnly(noedit OrElse Not editok)


		txt_Enrolled.IsReadOnly = noedit OrElse Not editok
		txt_CustomDate.IsReadOnly = noedit OrElse Not editok
		txt_CustomDate2.IsReadOnly = noedit OrElse Not editok
		txt_MedicaidNo.IsReadOnly = noedit OrElse Not editok
		txt_Notes.IsReadOnly = noedit OrElse Not editok

		If noedit OrElse Not editok Then
			cmd_LocatePix.Visibility = Windows.Visibility.Hidden
		Else
			cmd_LocatePix.Visibility = Windows.Visibility.Visible
		End If
		' Delete is shown at a read/write level when archiving or deleting records is allowed, or
		' to an administrator who has write access.
		If (am AndAlso (allowArchStudent OrElse allowRecordsDel) AndAlso lvl > 0) OrElse (isadmin AndAlso editok) Then
			cmd_DelStudent.Visibility = Windows.Visibility.Visible
		Else
			cmd_DelStudent.Visibility = Windows.Visibility.Hidden
		End If
		' Add does not depend on lvl: it needs the add permission with user level 1, or an
		' administrator who has write access.
		If (allowAddStudent AndAlso NA_Globals.UserLevel = 1) OrElse (isadmin AndAlso editok) Then
			cmd_AddStudent.Visibility = Windows.Visibility.Visible
		Else
			cmd_AddStudent.Visibility = Windows.Visibility.Hidden
		End If
		If uiTrace Then Logit.LogMulti("StudentInfo.Set_Access: Allow Add Student=" & allowAddStudent.ToString & "; User Level=" & NA_Globals.UserLevel.ToString & "; Is Admin=" & isadmin.ToString & "; can Edit=" & editok.ToString & "; AddStudent.Enabled=" & cmd_AddStudent.IsEnabled.ToString)
		Call SafeNativeMethods.Do_Events()
        '
		' tab_SI_Contacts
		'
		editok = UserAccess.GetAccess("tSI_Contacts") = NA3_Util.UserAccess_Type.WRITE
		' On the Contacts tab, administrators are read-only whatever their rights.
		chk_LivesHere.IsEnabled = If(noedit OrElse isadmin, False, editok)
		chk_SameAddr.IsEnabled = If(noedit OrElse isadmin, False, editok)
		txt_RelName_0.IsReadOnly = noedit OrElse isadmin OrElse Not editok
		txt_RelName_1.IsReadOnly = noedit OrElse isadmin OrElse Not editok
		txt_RelName_2.IsReadOnly = noedit OrElse isadmin OrElse Not editok
		txt_RelAddr_0.IsReadOnly = noedit OrElse isadmin OrElse Not editok
		txt_RelAddr_1.IsReadOnly = noedit OrElse isadmin OrElse Not editok
		txt_RelAddr_2.IsReadOnly = noedit OrElse isadmin OrElse Not editok
		txt_RelAddr_3.IsReadOnly = noedit OrElse isadmin OrElse Not editok
		txt_RelAddr_4.IsReadOnly = noedit OrElse isadmin OrElse Not editok
		txt_RelAddr_5.IsReadOnly = noedit OrElse isadmin OrElse Not editok
		txt_RelPhone_0.IsReadOnly = noedit OrElse isadmin OrElse Not editok
		txt_RelPhone_1.IsReadOnly = noedit OrElse isadmin OrElse Not editok
		txt_RelPhone_2.IsReadOnly = noedit OrElse isadmin OrElse Not editok
		txt_RelPhone_3.IsReadOnly = noedit OrElse isadmin OrElse Not editok
		txt_RelPhone_4.IsReadOnly = noedit OrElse isadmin OrElse Not editok
		txt_RelPhone_5.IsReadOnly = noedit OrElse isadmin OrElse Not editok
		txt_ContactNotes.IsReadOnly = noedit OrElse isadmin OrElse Not editok
		If noedit OrElse isadmin OrElse Not editok Then
			cmd_ContactSameAs.Visibility = Windows.Visibility.Hidden
			cmd_DelContact.Visibility = Windows.Visibility.Hidden
		Else
			cmd_ContactSameAs.Visibility = Windows.Visibility.Visible
			cmd_DelContact.Visibility = Windows.Visibility.Visible
		End If
		Call SafeNativeMethods.Do_Events()
        '
		' tab_SI_Visits
		'
		editok = UserAccess.GetAccess("tSI_Visits") > NA3_Util.UserAccess_Type.NONE
		cbo_IHPNames.cbo_IsReadOnly(Not editok)

		If UserAccess.GetAccess("tCV") < NA3_Util.UserAccess_Type.READ Then
			cmd_Visit_Detail.Visibility = Windows.Visibility.Hidden
		Else
			cmd_Visit_Detail.Visibility = Windows.Visibility.Visible
		End If
		' Creating a visit is blocked for administrators, for archived students, and for users
		' without write access to visit records.
		If isadmin OrElse isArchived OrElse UserAccess.GetAccess("tCV_Record") < NA3_Util.UserAccess_Type.WRITE Then
			cmd_CreateVisit.Visibility = Windows.Visibility.Hidden
		Else
			cmd_CreateVisit.Visibility = Windows.Visibility.Visible
		End If
		disp_Visits.AllEnabled(lv_Visits) = (UserAccess.GetAccess("tCV_Record") > NA3_Util.UserAccess_Type.NONE)
        '
		' tab_SI_Medications
		'
		editok = UserAccess.GetAccess("tSI_Medications") = NA3_Util.UserAccess_Type.WRITE AndAlso Not isArchived
		' True when the student has no saved key or the level is read/write, but never for an
		' administrator. For example, level 1 as a non-administrator gives True, and level 0 on a
		' saved student gives False.
		nomeds = cur_stud.Student_Key < 1
		nomeds = (nomeds OrElse uedit) AndAlso Not isadmin
		Set_Access_Meds(nomeds)
		lv_MedsList.IsEnabled = cur_stud.Student_Key > 0
        '
		' tab_SI_Alerts2
		'
		editok = UserAccess.GetAccess("tSI_Alerts") = NA3_Util.UserAccess_Type.WRITE And Not isArchived
		Set_Access_AA2s(editok)
		lv_AA2sList.IsEnabled = UserAccess.GetAccess("tSI_Alerts") > NA3_Util.UserAccess_Type.NONE AndAlso cur_stud.Student_Key > 0
		Call SafeNativeMethods.Do_Events()
        '
		' tab_SI_Immunizations
		'
		editok = UserAccess.GetAccess("tSI_Immunizations") = NA3_Util.UserAccess_Type.WRITE AndAlso cur_stud.Student_Key > 0
		dg_Imms.IsReadOnly = Not editok
		If am AndAlso editok Then
			cmd_ImmunNotice.Visibility = Windows.Visibility.Visible
		Else
			cmd_ImmunNotice.Visibility = Windows.Visibility.Hidden
		End If
		txt_ImmNotes.IsReadOnly = noedit OrElse Not editok
		Call SafeNativeMethods.Do_Events()
        '
		' tab_SI_Screenings
		'
		cmd_ScrnNotice.IsEnabled = am
		' A selected student gives no group screening. Otherwise, a teacher or grade filter other
		' than "(All)" switches to group screening.
		If StudentSelected() Then
			Call Set_ScreeningType("None")
		ElseIf cbo_Teacher_0.Text.Length > 0 AndAlso cbo_Teacher_0.Text <> "(All)" Then
			Call Set_ScreeningType("Group")
		ElseIf cbo_Grade_0.Text.Length > 0 AndAlso cbo_Grade_0.Text <> "(All)" Then
			Call Set_ScreeningType("Group")
		Else	' No student or group selected yet.
			Call Set_ScreeningType("None")
		End If
        '
		' tab_SI_Procedures
		'
		editok = UserAccess.GetAccess("tSI_Procedures") = NA3_Util.UserAccess_Type.WRITE AndAlso Not isArchived
		Set_Access_Procs(editok)
		lv_ProcsList.IsEnabled = cur_stud.Student_Key > 0
	End Sub

#End Region
End Class
