Option Compare Text

#Region " Imports "

Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports DorvaLor
Imports ProjStuf

Imports System.Windows.Ink
Imports System.Windows.Media.Animation
Imports Microsoft.Win32
Imports System.Speech.Synthesis
Imports System.Collections.Generic

#End Region

Partial Public Class Admin
	Inherits Window

#Region " Tab - Admin "

#Region " Misc Routines "

	' Allow the sub-tab panel to display a specific text when its tab is selected.
	Private Sub SelectTab(ByVal tabName As String)
		' A blank name returns before PreviousTab is recorded.
		If tabName.Trim.Length = 0 Then Exit Sub

		' Option Compare Text makes these tab name matches case-insensitive. Unknown names leave
		' the text unchanged, but PreviousTab is still updated.
		Select Case tabName
			Case "tab_Admin_SchoolInfo"
				DisplayInfo.Text = "Enter information about the school and the school nurse."
			Case "tab_Admin_Staff"
				DisplayInfo.Text = "Maintain information about the teachers in the school."
			Case "tab_Admin_Immunz"
				DisplayInfo.Text = "Enter information about the immunization requirements in your state."
			Case "tab_Admin_Lists"
				DisplayInfo.Text = "Maintain several lists used in the program: allergies, observations, interventions, etc."
			Case "tab_Admin_Reports"
				DisplayInfo.Text = "Select report templates for students, immunizations, visits, etc."
			Case "tab_Admin_Selections"
				DisplayInfo.Text = "Select report criteria that determine which data appear on the report."
			Case "tab_Admin_GrpChanges"
				DisplayInfo.Text = "Allows making the same data change to groups of students."
			Case "tab_Admin_SystemMaint"
				DisplayInfo.Text = "Computer related tasks that maintain this program and its data."
			Case "tab_Admin_Colors"
				DisplayInfo.Text = "Allows customization of the colors and fonts used in the program."
		End Select

		Me.PreviousTab = Me.tab_Admin.SelectedIndex
	End Sub

	' Set Access for the general controls on this form including:
	'	1. User's access level - some can't change the school tables or edit any lists.
	'			an additional control is 'IsMainNurse'; only the main nurse can change
	'			school data - nurses otherwise can only insert their name.
	'	2. External control - if defined and value >1, a user can move between the
	'			various forms of the program without entering a user name and password,
	'			but only several should be available for edit (command buttons disabled).
	'	3. Finally, wider restrictions can be set for either a specific school or
	'			the complete system. In this case the system restrictions are available
	'			but no school can be selected to limit the available commands.
	' The central point for these controls (school, access, and external) is the change_school
	'	routine in ModMain.
	Private Sub Set_Access_Lvl(ByVal lvl As Integer)
		Dim cnt As Integer
		Dim rdonly, view_only, write_it, noDB As Boolean

		' Setup access level - a system wide value.
		If lvl = 1 Then
			view_only = False
			write_it = True
		Else
			view_only = True
			write_it = False
		End If
		' noDB applies only under external control greater than 1 and only for a recognized user
		' type.
		noDB = ((NA_Globals.ExternalControl > 1) AndAlso (CurrentUser <> UserType.StandAlone AndAlso CurrentUser <> UserType.NotDefined))

		' To be secure, must have system administrator access AND be recognized as the main
		'	nurse to change school items.
		rdonly = (UserAccess.GetAccess("tADM_School") <> ProjStuf.NA3_Util.UserAccess_Type.WRITE)
		For cnt = 0 To 8
			' Under external control, school fields 0 to 7 are locked, but field 8 (email) stays
			' editable unless the user is view only.
			CntrlHelpers.GetControl(txt_School_0, cnt).IsReadOnly = (view_only OrElse (noDB AndAlso cnt < 8))
			If cnt = 0 OrElse cnt = 2 Then
				CntrlHelpers.GetControl(txt_Nurse_0, cnt).IsReadOnly = (view_only OrElse (rdonly))
			ElseIf cnt = 1 Then
				' Index 1 of the nurse group is the initials combo. It also requires the main
				' nurse, while fields 0 and 2 need only school write access.
				CntrlHelpers.cbo_IsReadOnly(cbo_NurseInits, (view_only OrElse (isMainNurse = False) OrElse (rdonly)))
			End If
		Next

		' School specific grades setup.
		disp_SL_Grades.AllEnabled(lv_Grades) = If(write_it, Not (rdonly), False)

		' Setup staff command buttons a set system ones for
		'	archive, add, delete, immunizations access.
		Set_Access_Staff(lvl)

		' DATA BASE MAINTENANCE
		rdonly = (UserAccess.GetAccess("tADM_System") <> ProjStuf.NA3_Util.UserAccess_Type.WRITE)
		If write_it AndAlso Not (rdonly) Then
			gb_DBMaint.IsEnabled = True
			gb_ImpExp.IsEnabled = True
			cmd_DBUpdate.Visibility = Visibility.Visible
			cmd_goto_EndOfYear.Visibility = Visibility.Visible
			cmd_Passwords.Visibility = Visibility.Visible
		Else
			gb_DBMaint.IsEnabled = False
			gb_ImpExp.IsEnabled = False
			cmd_DBUpdate.Visibility = Visibility.Hidden
			cmd_goto_EndOfYear.Visibility = Visibility.Hidden
			cmd_Passwords.Visibility = Visibility.Hidden
		End If

		rdonly = (UserAccess.GetAccess("tADM_Immunizations") <> ProjStuf.NA3_Util.UserAccess_Type.WRITE)
		If Not (write_it) OrElse rdonly Then
			cmd_ChgImms.Visibility = Visibility.Hidden
		ElseIf CurrentUser = ProjStuf.UserType.StandAlone OrElse CurrentUser = ProjStuf.UserType.Administrator Then
			cmd_ChgImms.Visibility = Visibility.Visible
		Else
			cmd_ChgImms.Visibility = Visibility.Hidden
		End If
		cmd_MoveDown.Visibility = Visibility.Hidden
		cmd_MoveUp.Visibility = Visibility.Hidden

		rdonly = (UserAccess.GetAccess("tADM_Lists") <> ProjStuf.NA3_Util.UserAccess_Type.WRITE)
		' Lists are writable only for StandAlone or NotDefined users who also have level 1 and
		' Lists write access.
		write_it = If(Not (write_it), False, If(CurrentUser <> UserType.StandAlone AndAlso CurrentUser <> UserType.NotDefined, False, Not (rdonly)))
		view_only = Not (write_it)
		txt_MedDesc.IsReadOnly = view_only
		CntrlHelpers.cbo_IsReadOnly(cbo_MedType, view_only)
		If write_it Then
			cmd_ListDelete.Visibility = Visibility.Visible
			cmd_ListSort.Visibility = Visibility.Visible
			cmd_ListMoveDown.Visibility = Visibility.Visible
			cmd_ListMoveUp.Visibility = Visibility.Visible
		Else
			cmd_ListDelete.Visibility = Visibility.Hidden
			cmd_ListSort.Visibility = Visibility.Hidden
			cmd_ListMoveDown.Visibility = Visibility.Hidden
			cmd_ListMoveUp.Visibility = Visibility.Hidden
		End If
		txt_Edit.IsReadOnly = view_only
		CntrlHelpers.cbo_IsReadOnly(cbo_Edit, view_only)
		cmd_ListSave.Visibility = If(view_only, Visibility.Hidden, Visibility.Visible)

		rdonly = (UserAccess.GetAccess("tADM_Reports") <> ProjStuf.NA3_Util.UserAccess_Type.WRITE)
		' view_only still holds the Lists result here, not the Reports right.
		txt_LetterName.IsReadOnly = view_only
		' rptsOnly shows the letter buttons whatever the Reports right is.
		If Not (rdonly) OrElse rptsOnly Then
			cmd_SaveLetter.Visibility = Visibility.Visible
			cmd_DelLetter.Visibility = Visibility.Visible
		Else
			cmd_SaveLetter.Visibility = Visibility.Hidden
			cmd_DelLetter.Visibility = Visibility.Hidden
		End If

		rdonly = (UserAccess.GetAccess("tADM_Selections") <> ProjStuf.NA3_Util.UserAccess_Type.WRITE)
		If Not (rdonly) OrElse rptsOnly Then
			cmd_Print.Visibility = Visibility.Visible
			cmd_CountRecs.Visibility = Visibility.Visible
			grd_Criterion.IsEnabled = True
		Else
			cmd_Print.Visibility = Visibility.Hidden
			cmd_CountRecs.Visibility = Visibility.Hidden
			grd_Criterion.IsEnabled = False
		End If

		rdonly = (UserAccess.GetAccess("tADM_GroupChanges") <> ProjStuf.NA3_Util.UserAccess_Type.WRITE)
		If rdonly Then
			cmd_DoIt.Visibility = Visibility.Hidden

			' Futher assume that someone with access as a list maintainer has access to
			' 	add and update the cure lists from selected students.
			If rptsOnly = False Then
				cmd_Retrieve.Visibility = Visibility.Hidden
				cmd_PrintSelected.Visibility = Visibility.Hidden
			End If
		Else
			cmd_DoIt.Visibility = Visibility.Visible
			cmd_Retrieve.Visibility = Visibility.Visible
			cmd_PrintSelected.Visibility = Visibility.Visible
		End If

		' Finally look at system wide changing of colors/fonts and the ability to
		' 	create/modify settings.
		rdonly = (UserAccess.GetAccess("tADM_Colors") <> ProjStuf.NA3_Util.UserAccess_Type.WRITE)
		If Not (rdonly) Then
			cmd_Clr_Delete.Visibility = Visibility.Visible
			cmd_Clr_SaveAs.Visibility = Visibility.Visible
		Else
			cmd_Clr_Delete.Visibility = Visibility.Hidden
			cmd_Clr_SaveAs.Visibility = Visibility.Hidden
		End If
	End Sub

	' The staff buttons are independent of the other items on Admin.xaml.
	' Archive is handled in the School section.
	Private Sub set_Access_Staff(ByVal lvl As Integer)
		Dim vw_only, view_only, rcflg, write_it As Boolean
		Dim cnt As Integer

		' Setup access level.
		'		Admin can manipulate the database.
		'		EncAdmin can add.
		'		EncViewer is view only.
		If lvl = 1 Then
			view_only = False
			write_it = True
		Else
			view_only = True
			write_it = False
		End If

		' Now get the direct access determination
		rcflg = (UserAccess.GetAccess("tADM_Staff") = ProjStuf.NA3_Util.UserAccess_Type.WRITE)

		' 2011.09.01 ADD and DELETE need to be controls more like School data above.
		'	Security Gaps occur, export db to remove a large number of teachers, and lists
		'	can be edited and imported to add teachers.
		If (write_it OrElse NA_Globals.IsAdministrator) AndAlso rcflg = True Then
			cmd_StaffAdd.Visibility = Visibility.Visible
			cmd_StaffArchive.Visibility = Visibility.Visible
			cmd_StaffDelete.Visibility = Visibility.Visible
		Else
			cmd_StaffAdd.Visibility = Visibility.Hidden
			cmd_StaffArchive.Visibility = Visibility.Hidden
			cmd_StaffDelete.Visibility = Visibility.Hidden
		End If

		vw_only = (view_only AndAlso Not NA_Globals.IsAdministrator) OrElse rcflg = False
		' With no teacher selected (key below 1), the related fields stay read only.
		vw_only = vw_only OrElse (current_Teacher.Teacher_Key < 1)

		For cnt = 0 To 5
			CntrlHelpers.GetControl(txt_RelAddr_0, cnt).IsReadOnly = vw_only
			CntrlHelpers.GetControl(txt_RelPhone_0, cnt).IsReadOnly = vw_only
			If cnt < 3 Then
				CntrlHelpers.GetControl(txt_RelName_0, cnt).IsReadOnly = vw_only
			End If
		Next

		' 2011.09.01    To be secure, must have system administrator access AND
		'	be recognized as the main nurse to change grades.  I'm betting this is
		'	read only to lists editor but read/write in programming.
		' Good news, administrators for selected school can update grades!
		vw_only = (Not write_it AndAlso Not NA_Globals.IsAdministrator) OrElse rcflg = False
		vw_only = vw_only OrElse (current_Teacher.Teacher_Key < 1)
		CntrlHelpers.cbo_IsReadOnly(cbo_Grade_0, vw_only)
		CntrlHelpers.cbo_IsReadOnly(cbo_Grade_1, vw_only)

		' Unlike the fields above, building and notes ignore administrator status.
		vw_only = view_only OrElse rcflg = False OrElse current_Teacher.Teacher_Key < 1
		txt_Bldg.IsReadOnly = vw_only
		txt_Notes.IsReadOnly = vw_only

	End Sub

	' Fill display fields from a school record.  Note that the school key is of no interest
	' 	to the user so they are not used.
	Private Sub Fill_SchoolInfo(ByRef tLcl_School As School)

		Dim rcflg, i As Integer
		Dim SaveSchNo As Int16 = DB_Access.School_No
		Dim sval As String = ""
		Dim cSavPrgCtl As Boolean = prog_ctrl

		Try
			' prog_ctrl stays True while fields and grade checkboxes are filled, so resetSchools
			' and WriteGrades2Table return at once. Finally restores the saved value.
			prog_ctrl = True
			' Initialize all school records that are visible.
			With tLcl_School
				txt_School_0.Text = .School_Name
				txt_School_1.Text = .Address1
				txt_School_2.Text = .Address2
				txt_School_3.Text = .City
				txt_School_4.Text = .State
				txt_School_5.Text = .Zip
				txt_School_6.Text = FmtPhone(.Phone)
				txt_School_7.Text = FmtPhone(.Fax)
				txt_School_8.Text = .Email

				Dim oUses As New NA_Users
				rcflg = oUses.Get_Users(.School_No)
				' If the school has no users of its own, the initials list falls back to the 999
				' users.
				If rcflg = 0 Then rcflg = oUses.Get_Users(CShort(999)) 'ALL_STUDENTS
				Load_NurseInits(cbo_NurseInits, oUses, False, False)

				txt_Nurse_0.Text = .Nurse_Name
				txt_Nurse_2.Text = FmtPhone(.Nurse_Phone)
				rcflg = Set_NurseInitials(cbo_NurseInits, oUses, .School_No, .Nurse_Initials)
				' If the school's stored initials are not in the list, the logged-in nurse's
				' initials are tried next.
				If rcflg = -1 Then rcflg = Set_NurseInitials(cbo_NurseInits, oUses, .School_No, NA_Globals.NursesInitials)
				If rcflg > -1 Then
					Dim cbi As ComboBoxItem = CType(cbo_NurseInits.Items(rcflg), ComboBoxItem)
					sval = cbi.Content.ToString
					' A tag that is not a number is treated as school 999.
					Dim nSchool As Integer = SharedFns.ParseInt(cbi.Tag.ToString, 999)	 'ALL_STUDENTS
					Dim ouse = oUses.Find_Rec(nSchool, sval)
					' If the name for the chosen initials differs from the school record, the
					' record is rewritten. A failed write is only logged, and the screen keeps the
					' new name.
					If ouse.User_Name <> txt_Nurse_0.Text Then
						Dim oSch As New Schools
						txt_Nurse_0.Text = ouse.User_Name
						tLcl_School.Nurse_Name = ouse.User_Name
						Open_IRpts.Share_Data = DB_Access.Share_Acc_DB
						Try
							oSch.DB_UpdRec(tLcl_School)
						Catch ex As Exception
							Put2LogFile("Admin.Fill_SchoolInfo: Error - " + ex.Message)
						End Try
					End If
					ouse = Nothing
				End If

				' School_No is switched only for the grade load below. Finally puts the saved
				' value back, so the global is unchanged after return.
				DB_Access.School_No = .School_No

				Dim coldata As New Collection(Of String)
				If .School_No = 999 Then	'ALL_STUDENTS
					rcflg = col_Load_from_INI(2, coldata, "Grade_Level")	'NO_KEY
				Else
					rcflg = col_Load_from_INI(1, coldata, "School_Grade")	'SCHOOL_ITEM
				End If
				For i = 0 To disp_SL_Grades.Count - 1
					sval = disp_SL_Grades(i).Text
					For rcflg = 0 To coldata.Count - 1
						If coldata.Item(rcflg) = sval Then
							disp_SL_Grades(i).IsChecked = True
							Exit For
						End If
					Next
					' The inner loop leaves rcflg equal to coldata.Count only when it ran to the
					' end without a match, so that value means the grade is not in the stored
					' list. An empty list also lands here and clears every grade.
					If rcflg = coldata.Count Then
						disp_SL_Grades(i).IsChecked = False
					End If
				Next
			End With

			lv_Grades.Items.Refresh()

			If NA_Globals.IsAdministrator Then
				Teacherlst_All.Clear()
				sval = String.Concat("School_No = ", tLcl_School.School_No.ToString,
											" Order by Last_Name, First_Name")
				rcflg = Teacherlst_All.Load_col(sval, False, NA_Globals.DBType)
				Teacherlst_All.Insert(0, New Teacher)   'The blank teacher (key -1) the windows skip or drop

				' May need this empty waste basket
				cbo_Teachers.ItemsSource = Nothing
				cbo_Teachers.ItemsSource = Teacherlst_All
			End If

		Catch ex As Exception
			' Errors are logged only when uiTrace is set. Otherwise they are dropped and the
			' screen stays partly filled.
			If uiTrace Then Logit.LogMulti("Admin.Fill_SchoolInfo: Error - " + ex.Message)
		Finally
			DB_Access.School_No = SaveSchNo
			prog_ctrl = cSavPrgCtl
		End Try
	End Sub


	' IMPORTANT:
	' Different call before initialization.
	' 1. First is from resetSchools to restrict school list to administrator's schools.
	' 2. Second, called from Init_Form_Controls to set up a list admin can manage, all schools assigned.
	Private Sub popSchoolList(ByVal SQLID As String, ByVal Inits As String)
		SchoolList_Populate(disp_SL_Schools, SQLID, Inits)

		' 2017/02/04 add the archived list of students as a pseudo-school in the context
		'		of the current schools database.  Up to now the code just hides them in
		'		the code before 999 checking for archived school records.
		If CurrentUser <> UserType.NotDefined Then
			' The Archived pseudo-school is added only once. It starts checked when the current
			' view includes archived students.
			If disp_SL_Schools.Get_IndexByKey(999) = -1 Then
				Dim dsi = New dispSimpleItem(999, "999 - Archived")
				If NA_Globals.WhichSchool = "Both" OrElse
						NA_Globals.WhichSchool = "Archived" Then
					dsi.IsChecked = True
				End If
				disp_SL_Schools.Add(dsi)
			End If
		End If

		' Initialize a 'Sort' order
		If disp_SL_Schools.Count > 0 AndAlso disp_SL_Schools.CountChecked = 0 Then
			disp_SL_Schools(0).IsChecked = True
		End If
		disp_SL_Schools.AllEnabled(lv_Schools) = True
		disp_SL_Schools.SortByField("Text", False) ' asc
		disp_SL_Schools.SortByChecked()
		' Clearing ItemsSource first forces the list to rebind to the re-sorted collection.
		lv_Schools.ItemsSource = Nothing
		lv_Schools.ItemsSource = disp_SL_Schools
	End Sub

	' Insert or remove school records.  Notify to close any opened forms with students showing.
	Private Sub procSchoolChange(ByRef dsi As dispSimpleItem)
		Dim tmp As String
		If Check4OpenForms() Then
			tmp = "You will need to close any open forms that have student data before you can change your list of schools."
			ShowMsg(tmp, "Not Ready for Changes")
			' When forms are open, the user's toggle is reversed.
			dsi.IsChecked = Not (dsi.IsChecked)
		End If

		' The user ID is taken from the main connection string.
		tmp = Get_ParmVal(NA_Globals.ConnectionStringMain, "User ID", ";")
		SchoolList_ChangeSelection(dsi, disp_SL_Schools, tmp, NA_Globals.NursesInitials)
		lv_Schools.Items.Refresh()

		Return
	End Sub
	' Re-entry guards of resetSchools and WriteGrades2Table.
	Private resetSchoolsBusy As Boolean, writeGradesBusy As Boolean

	Private Function resetSchools() As Boolean
		Dim dblReset As Boolean = False
		Dim canReset As Boolean = True
		Dim iArchive As Integer									' The key for the Archived list.
		Dim i, j As Integer
		Static onlyArchived As Boolean = False
		' Selection changes made by code while controls are being loaded are ignored.
		If prog_ctrl = True Then Return True

		' Do something ONLY if a change occurs in the selected list of schools.
		If resetSchoolsBusy Then Return True

		Try
			resetSchoolsBusy = True
			' First add up the users choices
			' Make a copy of the current list of schools.
			Dim lstSchlsCur(allSchls.Count - 1) As Integer
			allSchls.CopyTo(lstSchlsCur)

			' Check that ALL_STUDENTS ("Archived") list is available and checked.
			iArchive = disp_SL_Schools.Get_IndexByKey(999)
			If iArchive <= -1 OrElse disp_SL_Schools(iArchive).IsChecked = False Then
				iArchive = -1
			End If
			For cnt As Integer = 0 To lstSchlsCur.Length - 1
				' Keys 1 through 998 count as current schools. 999 is the Archived pseudo-school
				' and is judged separately through iArchive.
				If lstSchlsCur(cnt) > 0 AndAlso lstSchlsCur(cnt) < 999 Then
					dblReset = True
					Exit For
				End If
			Next

			' 2016.01.05 - Sanity here
			If iArchive = -1 AndAlso Not dblReset Then
				ShowMsg("Please select at least one school from the list.", "No School Selected")
				Me.lv_Schools.Focus()
				Return False
			End If

			Dim tmptype As String = NA_Globals.WhichSchool
			If iArchive = -1 Then
				' Only current schools
				NA_Globals.WhichSchool = "Current"
			ElseIf dblReset Then
				NA_Globals.WhichSchool = "Both"
			Else
				NA_Globals.WhichSchool = "Archived"
			End If
			' canReset is True only when Current/Both/Archived did not change. A changed view type
			' always forces the rebuild below.
			canReset = (tmptype = NA_Globals.WhichSchool)		' Flag change in view only or not.
			If Not canReset Then
				allSchls.WhichSchoolType_Set()
			ElseIf lstSchlsOrig.Length = lstSchlsCur.Length Then
				For i = 0 To lstSchlsOrig.Length - 1
					For j = 0 To lstSchlsOrig.Length - 1
						If lstSchlsOrig(i) = lstSchlsCur(j) Then Exit For
					Next
					' The inner loop ran past the last index without a match, so an original
					' school is missing from the current list and the view must be rebuilt.
					If j > lstSchlsOrig.Length - 1 Then
						canReset = False
						Exit For
					End If
				Next
				' Same view type and the same set of schools means nothing changed. The jump
				' leaves the Try, so Finally still clears resetSchoolsBusy.
				If canReset Then GoTo EndProc
			End If


			Dim iPnl = CntrlHelpers.Get_Form_Index("ControlPanel")
			If iPnl > -1 Then
				Dim c_panel As ControlPanel = CType(My.Application.Windows.Item(iPnl), ControlPanel)
				' This window closes before the control panel is told to reset with "Rest".
				Me.Close()
				c_panel("Rest") = ""
			End If
		Catch ex As Exception
			rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.ERROR_NO_REMEDY, 235251,
				"Error selecting the students to be viewed.", ex, "No remedy is available.", "Admin:resetSchools")
			If rethrow Then Throw
		Finally
			resetSchoolsBusy = False
		End Try

EndProc:
		Return True
	End Function


	' Put the grades that were checked on the list control out to the data table.
	Private Sub WriteGrades2Table()

		Dim i, j As Int32
		Dim gDesc, gName, gText As String
		Dim SaveSchNo As Int16 = DB_Access.School_No
		Dim iType As Int16
		' prog_ctrl is set while Fill_SchoolInfo loads checkboxes, so loading does not write back.
		' writeGradesBusy blocks re-entry during a write.
		If prog_ctrl = True Then Exit Sub
		If writeGradesBusy = True Then Exit Sub

		writeGradesBusy = True
		Try
			' Make sure the correct grades are placed to the correct table.
			If 999 = tLcl_School.School_No Then	'ALL_STUDENTS
				gName = "Grade_Level"
				iType = 2 'NO_KEY
			Else
				gName = "School_Grade"
				iType = 1   'SCHOOL_ITEM
			End If

			DB_Access.School_No = tLcl_School.School_No
			' The whole list is cleared and rewritten, so unchecked grades drop out of the table.
			DB_Access.Clear_from_Lists(iType, gName)

			j = 0
			For i = 0 To disp_SL_Grades.Count - 1
				If disp_SL_Grades(i).IsChecked Then
					' Only checked grades take a number, so the numbers stay consecutive. For
					' example, checked rows 0, 3 and 5 are written as ListItem_00, ListItem_01 and
					' ListItem_02.
					gDesc = "ListItem_" + j.ToString("00")
					j += 1
					gText = disp_SL_Grades(i).Text

					DB_Access.Put_to_Lists(iType, gName, gDesc, gText)
				End If
			Next

		Catch ex As Exception
			rethrow = DB_Access.Error_Hndlr.HandleError(Error_Handler.ErrActions.ERROR_NO_REMEDY, 235214, "Error updating grades to database.", ex, "No remedy is available.", "Admin:WriteGrades2Table")
			If rethrow Then Throw
		Finally
			DB_Access.School_No = SaveSchNo
			writeGradesBusy = False
		End Try

		Return
	End Sub

#End Region

#Region " Routines for Print Letters, Lists, Selections, Criterion "

	' Need to look for a screen shot file to add to selected reports in the database.
	' There are two files that override the default generated report template.
	Private Function Chk4RptScrnShot(ByVal rptName As String) As String
		Dim fNm As String, fValue As String = ""
		If uiTrace Then Put2LogFile("Admin.Chk4RptScrnShot: Entering")

		fNm = clsListParams.Value("Global", "Shared_Data_Dir").Trim
		If fNm.Length > 0 Then
			If Not fNm.EndsWith("\") Then fNm += "\"
			' With rptName "StudLst" this builds RptScrnShot_StudLst.rtf. The shared data
			' directory is checked before the program's Reports folder.
			fNm = fNm + "RptScrnShot_" + rptName + ".rtf"
			If Not (IO.File.Exists(fNm)) Then
				fNm = ""
			End If
		End If
		If uiTrace Then Put2LogFile("Admin.Chk4RptScrnShot: time check #1")

		If fNm.Length = 0 Then
			fNm = uiAppPath_data + "Reports\RptScrnShot_" + rptName + ".rtf"
			If Not (IO.File.Exists(fNm)) Then
				Return ("")
			End If
		End If
		If uiTrace Then Put2LogFile("Admin.Chk4RptScrnShot: time check #2")

		' A read failure returns an empty string, just as a missing file does.
		If FileRead(fNm, fValue) <> 0 Then
			fValue = ""
		End If
		If uiTrace Then Put2LogFile("Admin.Chk4RptScrnShot: Exiting with " + fValue.Length.ToString + " items.")
		Return (fValue)
	End Function

	Private Function GetReportNo(ByRef rptName As String) As Integer

		Dim rcflg As Integer = -1
		' The StudLst report index is the default, used when nothing is selected or the tag is not
		' a number.
		rcflg = Open_IRpts.Get_Index("StudLst")
		rptName = ""

		If lst_Reports.SelectedIndex = -1 Then Return rcflg

		Dim lbItem As ListBoxItem = CType(lst_Reports.SelectedItem, ListBoxItem)
		rcflg = SharedFns.ParseInt(lbItem.Tag.ToString, rcflg)
		rptName = lbItem.Content.ToString
		lbItem = Nothing

		Return rcflg
	End Function
	' Make up a short list of aliases for the Screening types and use it to set the type
	' 	to print, or be ready for all on the database.
	Private Function GetScreeningType() As INAReport.INARptSubType
		' Spaces are removed and the text is upper-cased, so "Blood Press" matches BLOODPRESS.
		Dim ScrnType As String = CntrlHelpers.Get_cbo_SelectedText(cbo_ScreeningType).Replace(" ", "").ToUpper

		If ScrnType = "(ALL)" OrElse ScrnType = "" Then
			Return INAReport.INARptSubType.ALL

		ElseIf ScrnType = "VISION" Then
			Return INAReport.INARptSubType.VISION

		ElseIf ScrnType = "HEARING" Then
			Return INAReport.INARptSubType.HEARING

		ElseIf ScrnType = "HT/WT" Then
			Return INAReport.INARptSubType.HT_WT

		ElseIf ScrnType = "SPINAL" Then
			Return INAReport.INARptSubType.SPINAL

		ElseIf ScrnType = "ACANTHOSIS" Then
			Return INAReport.INARptSubType.ACANTHOSIS

		ElseIf ScrnType = "DENTAL" Then
			Return INAReport.INARptSubType.DENTAL

		ElseIf ScrnType = "DRUG" Then
			Return INAReport.INARptSubType.DRUG_ALCOHOL

		ElseIf ScrnType = "BLOODPRESS" Then
			Return INAReport.INARptSubType.BLOOD_PRESSURE

		ElseIf ScrnType = "HEADLICE" Then
			Return INAReport.INARptSubType.HEADLICE

		Else
			Return 0     ' just an error value
		End If
	End Function

#End Region


#End Region

End Class
