' Builds the clinic visit detail window from the request string in Pass_Data. An optional "T"
' prefix marks a staff visit, followed by a student key, a visit number and optional display
' letters. It works out who the visit is for and sets vstr_typ: 0 for a student, 1 for staff, 2
' for an administrative task and 3 for administrative templates. That type decides which controls
' and tabs appear. It then loads lists from INI sources and tables, loads or creates the visit
' record, adds placeholder meds and procedures, fills the form, removes the tabs gathered in
' IdleHide, picks the opening tab and registers the open visit.
Option Compare Text
Option Infer Off
Option Explicit On
Option Strict On

Imports System
Imports System.Collections.ObjectModel
Imports System.Data
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Input
Imports System.Windows.Markup
Imports System.Windows.Media.Imaging
Imports System.Windows.Threading
Imports Microsoft.Win32
Imports NAV4_DBAcc
Imports DorvaLor
Imports System.Runtime.CompilerServices

Partial Public Class VisitDtl
    Inherits Window

#Region " Spoken commands "

#End Region

#Region " Private Subs & Functions "

#Region " Setup & Shutdown/Save Routines "

    ''' <summary>
    ''' Form-level fields are the only way state leaves this routine; every early Exit Sub inside
    ''' the Try still runs the Finally block, so the progress indicator is stopped and EndInit is
    ''' called on every path.
    ''' </summary>
    Private Sub InitForm()

        ' Reused as a "match found" flag by both the medication join loop and the procedure join
        ' loop near the end.
        Dim blnNewMedz As Boolean
        ' Holds each number parsed from Pass_Data, and later the composite med key built for
        ' previouslyEntered.
        Dim key As Double
        Dim strShow As String

        Dim wrkInt As Integer
        Dim intX As Integer
        Dim intY As Integer
        Dim num As Integer
        Dim tiShow As TabItem
        Dim sHrefPic As String
        Dim sTmp As String
        Dim strDefault As String
        Dim dm As Visit_Med
        Dim dp As Visit_Proc
        ' Tabs are only collected here and removed near the end, so code that reaches tabs by
        ' position (the privacy review block) still sees the full tab set.
        Dim IdleHide As List(Of TabItem)

        Try
            If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Entering")
            ' Matched by EndInit in the Finally block, so the window is never left in
            ' initialization mode, even after an exception.
            BeginInit()

            ' Finished and Cancel are registered with the in-process indicator before any slow
            ' loading begins; ProgStop in Finally ends it.
            inProc = New ProgProc
            inProc.AddControl(cmd_Finished)
            inProc.AddControl(cmd_Cancel)
            inProc.ProgStart()
            If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Started 'In Process' indicator")

            ' An empty request leaves nothing to look up, so loading stops here and the Finally
            ' block still tidies up.
            num = Pass_Data.Length
            If num = 0 Then
                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Exiting since no data passed in")
                Exit Sub
            End If

            ' Created disabled with a five-second interval; this routine never starts it.
            tmr_Alerts = New DispatcherTimer
            AddHandler tmr_Alerts.Tick, AddressOf tmr_Alerts_Tick
            tmr_Alerts.Interval = New TimeSpan(0, 0, 5)
            tmr_Alerts.IsEnabled = False

            ' Each display collection is created before any loader or ItemsSource binding uses it,
            ' so later steps never see Nothing.
            disp_SL_Subjective = New dispClrList
            disp_SL_Objective = New dispClrList
            disp_SL_Interventions = New dispClrList
            disp_SL_VisitResult = New dispClrList
            disp_SL_PrivWho = New dispSimpleList
            disp_SL_PrivWhy = New dispSimpleList

            disp_AuxInfo = New dispAuxInfo
            disp_IHPs = New dispIHPDtls
            disp_Privs = New dispPrivs
            disp_MedDoses = New dispMedDoses
            disp_ProcDtls = New dispProcDtls
            dm = New Visit_Med
            dp = New Visit_Proc
            IdleHide = New List(Of TabItem)

            ' "G" is the default display letter; it matches no letter in the tab selection chain
            ' near the end, so the first tab is shown unless the request says otherwise.
            OK2Proceed = True
            strShow = "G"
            selectSubTab = "*"
            DisplayInfo.Text = ""

            ' The IHPs tab is queued for removal whenever UseNicNoc is off, whatever the visit
            ' type.
            If Not NA_Globals.UseNicNoc Then
                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Removing IHPs tab")
                If Not IdleHide.Contains(tab_VisDtl_IHPs) Then IdleHide.Add(tab_VisDtl_IHPs)
            End If

            ' These three labels act as a legend, showing the brushes that mark acceptable,
            ' required and error fields.
            lbl_PFR_0.Background = CType(brush_Acceptable, Brush)
            lbl_PFR_1.Background = CType(brush_Required, Brush)
            lbl_PFR_2.Background = brush_Error
            ' Tags start as empty strings so later code reading them never meets Nothing.
            lv_Complaints_0.Tag = ""
            lv_Complaints_1.Tag = ""
            lv_Interventions.Tag = ""

            ' A leading "T" (any case) marks a staff visit; it is stripped so the numbers that
            ' follow parse the same way as for a student request. A bare "T" leaves an empty
            ' string.
            If Pass_Data.StartsWith("T", StringComparison.InvariantCultureIgnoreCase) Then
                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Setting up as teacher's visit")
                vstr_typ = 1
                If Pass_Data.Length > 1 Then
                    Pass_Data = Pass_Data.Substring(1)
                Else
                    Pass_Data = ""
                End If
                ' For staff visits the subjective column header and the student info button are
                ' changed to suit a teacher.
                gv_Complaints_1_Hdr.Header = "Teacher's Explanation/Subjective"
                cmd_StudenInfo.Visibility = Visibility.Collapsed
            Else
                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Regular or Administrative visit")
                vstr_typ = 0
            End If

            ' Get student's key
            key = first_num(Pass_Data)
            ' Double.Equals treats NaN as equal to NaN, unlike the = operator, so this test does
            ' catch a failed parse and ends loading.
            If key.Equals(Double.NaN) Then Exit Sub
            ' CInt rounds the parsed number; a key outside Integer range throws and is handled by
            ' the Catch block.
            vstr_key = CInt(key)
            ' Try to get visit number, if one was passed in

            key = first_num(Pass_Data)
            If key.Equals(Double.NaN) Then Exit Sub
            ' A visit number of 0 means no existing visit is loaded, and a new record is created
            ' further down.
            visit_key = CShort(key)
            ' Check to see if there's more "instructions"
            If Pass_Data.Trim.Length > 0 Then
                ' The first letter chooses the tab and the second chooses a sub-tab; for example
                ' "AV" gives strShow "A" and selectSubTab "V", while "AX" gives selectSubTab "*"
                ' because X is not one of V, F, G or P. A single letter keeps selectSubTab at "*".
                strShow = Pass_Data.ToUpper
                If strShow.Length > 1 Then
                    selectSubTab = strShow.Substring(1, 1)
                    strShow = strShow.Substring(0, 1)
                    If strShow = "A" AndAlso "VFGP".Contains(selectSubTab) = False Then selectSubTab = "*"
                End If
            End If
            ' Revision 0 is the starting point; it is replaced by the loaded record's Revision_No
            ' when an existing visit is found.
            visit_revno = 0

            Pass_Data = ""  ' Reset, so no problem with passing it around
            If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Tranferred passed-in data to local vars")


            ' Administrative record?
            If vstr_key = Lcl_School.School_No Then
                If strShow = "Z" Then
                    ' Administrative (students covered by this school) template/report?
                    If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Administrative Template(s) to be generated")
                    ' Display letter "Z" requests the template set-up (type 3) and is turned back
                    ' into the default "G" so no particular tab is chosen.
                    vstr_typ = 3
                    strShow = "G"
                Else
                    ' Administrative record
                    If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Administrative record to be generated")
                    vstr_typ = 2
                    ' A key of 0 is replaced with 999 before it is used as the record's key and
                    ' school number.
                    If vstr_key = 0 Then vstr_key = 999
                    ' "M" and "H" point at the Meds and IHPs tabs, which are hidden for
                    ' administrative records, so the default tab is used instead.
                    If strShow = "M" OrElse strShow = "H" Then strShow = "G"
                End If
            End If

            ' Set up ListView sorting
            lv_Config_Set(lv_PrivRecs, gv_PrivRecs, "VisitDtl_lv_PrivRecs")

            ' Populate the combo boxes
            ' Make a copy of teachers list, since once you sort it, it messes up the staff visit selection
            Dim srtLst_Teachers As Teachers = Teacherlst_All.Copy
            ' Teacherlst_All is copied so that inserting entries here leaves the shared list
            ' alone; an empty copy gets one blank Teacher so index 1 below is a valid insert
            ' point.
            If srtLst_Teachers.Count() = 0 Then srtLst_Teachers.Add(New Teacher)
            Dim objTeacher As Teacher
            Dim strList As New Collection(Of String)
            num = Share_Rpts.col_Load_from_INI(INILists.GetSource("Referred_By"), strList, "Referred_By")
            ' Walking the INI list backwards while always inserting at index 1 keeps INI order:
            ' for entries X then Y, Y goes in first, then X lands in front of it, giving [first
            ' teacher, X, Y, ...]. Each entry has Teacher_Key -9 rather than a loaded teacher's
            ' key.
            For num = strList.Count - 1 To 0 Step -1
                objTeacher = New Teacher
                objTeacher.Teacher_Key = -9
                objTeacher.Last_Name = strList(num)
                srtLst_Teachers.Insert(1, objTeacher)
            Next num
            cbo_Teacher.ItemsSource = srtLst_Teachers
            If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Teacher list loaded; # of items = " & cbo_Teacher.Items.Count.ToString)

            ' Fixed ketone choices; the leading blank item lets the field stay unset.
            cbo_Ketones.Add_cbo_Item("")
            cbo_Ketones.Add_cbo_Item("Negative")
            cbo_Ketones.Add_cbo_Item("Trace")
            cbo_Ketones.Add_cbo_Item("Small")
            cbo_Ketones.Add_cbo_Item("Moderate")
            cbo_Ketones.Add_cbo_Item("Large")
            cbo_Ketones.Add_cbo_Item("Very Large")


            '~~~ Fill the "Student Name" field in, if available
            Select Case vstr_typ
                Case 0  ' Student
                    ' Only an exact single match is taken as the student; zero or several matches
                    ' fall through to the staff lookups.
                    If 1 = Stdnts.Get_Students(vstr_key) Then
                        cur_stud = Stdnts(0)
                        cur_tchr = New Teacher
                        With cur_stud
                            Title = .FullName & ": Clinic Visit"
                            txt_Student.Text = .FullName
                            Update_Age_Text(0)
                            num = Teacherlst_All.Get_Index(.Teacher_Key)
                            strDefault = "DOB: "
                            ' The birth date is added only when it is later than the cutoff in the
                            ' code, so unset dates are not shown; strDefault is reused for other
                            ' text later.
                            If .Date_of_Birth > #1/1/1940# Then strDefault &= .Date_of_Birth.ToString("M/d/yy")
                            strDefault &= "    Student ID: " & .Student_ID
                            ' A student whose School_No is 999 is flagged with the error brush on
                            ' the name box.
                            If .School_No = 999 Then txt_Student.Background = brush_Error
                        End With
                        If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Student record loaded")
                    Else
                        ' Not a student, so maybe it's a teacher?
                        num = Teacherlst_All.Get_Index(vstr_key)
                        If num >= 0 Then
                            cur_tchr = Teacherlst_All(num)
                            cur_stud = New Student
                            ' Switching vstr_typ to 1 here makes the rest of the load treat the
                            ' record as a staff visit.
                            vstr_typ = 1
                            With cur_tchr
                                Title = .FullName & ": Clinic Visit"
                                txt_Student.Text = .FullName & " (staff)"
                                Update_Age_Text(1)
                                sTmp = ""
                                cbo_Teacher.SelectedIndex = -1
                            End With
                            If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Teacher record loaded (should have been a student?)")
                        Else
                            ' Archived staff are fetched into a local list only for this lookup;
                            ' Get_Teacher must return exactly 1.
                            Dim Arch_Teachers As New Teachers
                            If 1 = Arch_Teachers.Get_Teacher(vstr_key) Then
                                cur_tchr = Arch_Teachers(0)
                                cur_stud = New Student
                                vstr_typ = 1
                                With cur_tchr
                                    Title = .FullName & ": Clinic Visit"
                                    txt_Student.Text = .FullName & " (staff)"
                                    Update_Age_Text(1)
                                    sTmp = ""
                                    cbo_Teacher.SelectedIndex = -1
                                End With
                                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Teacher record loaded (Archived)")
                            Else
                                ' No student or staff member has this key, so the window is closed
                                ' and loading stops.
                                sTmp = "That student could not be found (" & vstr_key.ToString & "."
                                ShowMsg(sTmp, "Could not locate student")
                                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Exiting since " & sTmp)
                                Me.Close()
                                Exit Sub
                            End If
                        End If
                    End If

                    ' When the person turned out to be staff, cur_stud is a new empty Student at
                    ' this point; only a non-empty path leads to a picture.
                    sHrefPic = Get_Stud_Pict(cur_stud)
                    If 0 < sHrefPic.Length Then
                        Try
                            ' A bad path or an unreadable image only shows a message; loading
                            ' carries on without a picture.
                            img_Student.Source = New BitmapImage(New Uri(sHrefPic, UriKind.Absolute))
                        Catch ex As Exception
                            sTmp = "That student's picture cannot be displayed (" & sHrefPic & ")." & CRLF &
                                   "Error: " & ex.Message
                            ShowMsg(sTmp, "Could not display student's picture")
                            If uiTrace Then Logit.LogMulti("VisitDtl.InitForm: Error displaying picture: " & CRLF & sTmp)
                        End Try
                    End If
                Case 1  ' Staff
                    lbl_Student.Content = "Staff"
                    ' A staff key that is not in the active list closes the window; archived staff
                    ' are only looked up in the student case above.
                    num = Teacherlst_All.Get_Index(vstr_key)
                    If num >= 0 Then
                        cur_tchr = Teacherlst_All(num)
                    Else
                        Me.Close()
                        Exit Sub
                    End If
                    cur_stud = New Student
                    Title = cur_tchr.FullName & ": Clinic Visit"
                    txt_Student.Text = cur_tchr.FullName
                    Update_Age_Text(1)
                    cbo_Teacher.SelectedIndex = -1
                    grd_IntervLower.Visibility = Visibility.Collapsed
                    ' Setting the lower row to a 0-star height gives its space to the other rows
                    ' once the lower intervention grid is collapsed.
                    grd_Interventions.RowDefinitions(2).Height = New GridLength(0, GridUnitType.Star)
                    If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Teacher record loaded")
                Case 2, 3  ' Administrative notes
                    lbl_Student.Content = "Admin"
                    ' Meds and Documents are queued for removal for both administrative types,
                    ' IHPs only for templates; the Contains checks stop any tab from being queued
                    ' twice here.
                    If Not IdleHide.Contains(tab_VisDtl_Meds) Then IdleHide.Add(tab_VisDtl_Meds)
                    If vstr_typ = 3 AndAlso Not IdleHide.Contains(tab_VisDtl_IHPs) Then IdleHide.Add(tab_VisDtl_IHPs)
                    If Not IdleHide.Contains(tab_VisDtl_Meds) Then IdleHide.Add(tab_VisDtl_Meds)
                    If Not IdleHide.Contains(tab_VisDtl_Documents) Then IdleHide.Add(tab_VisDtl_Documents)
                    grd_IntervLower.Visibility = Visibility.Collapsed
                    grd_Interventions.RowDefinitions(2).Height = New GridLength(0, GridUnitType.Star)
                    cur_stud = New Student
                    cur_tchr = New Teacher
                    ' Type 2 hides everything tied to a patient encounter and renames the
                    ' Assessment and Intervention tabs so they describe tasks and actions.
                    If vstr_typ = 2 Then

                        '' Straight log of low-importance administrative notes
                        Title = "Record Administrative Tasks"
                        cbo_Teacher.SelectedIndex = -1

                        dp_Templates.Visibility = Visibility.Collapsed
                        lbl_VisitType.Visibility = Visibility.Collapsed
                        cbo_VisitType.Visibility = Visibility.Collapsed
                        cbo_ReleaseTo.Visibility = Visibility.Collapsed
                        cbo_Contacted.Visibility = Visibility.Collapsed
                        lv_VisitRes.Visibility = Visibility.Collapsed
                        gb_DisplayInfo.Visibility = Visibility.Collapsed
                        opt_Type_0.Visibility = Visibility.Collapsed
                        opt_Type_1.Visibility = Visibility.Collapsed
                        opt_Type_2.Visibility = Visibility.Collapsed
                        opt_Type_3.Visibility = Visibility.Collapsed
                        cbo_MedCode.Visibility = Visibility.Collapsed
                        lbl_MedCode.Visibility = Visibility.Collapsed
                        tab_Assessments.Visibility = Visibility.Collapsed
                        ' Zero-star sizes fold the hidden objective list's row and column so the
                        ' remaining task list fills the grid.
                        grd_Complaints_0.RowDefinitions(1).Height = New GridLength(0, GridUnitType.Star)
                        grd_Complaints_0.ColumnDefinitions(0).Width = New GridLength(0, GridUnitType.Star)
                        lv_Complaints_0.Visibility = Visibility.Collapsed
                        txt_Explained_1.Visibility = Visibility.Collapsed
                        gv_Complaints_1_Hdr.Header = "Administrative Task Types"
                        lbl_ReleaseTo.Visibility = Visibility.Collapsed
                        lbl_Contacted.Visibility = Visibility.Collapsed
                        lbl_Temperature_0.Visibility = Visibility.Collapsed
                        lbl_PainLevel_0.Visibility = Visibility.Collapsed
                        lbl_PainLevel_1.Visibility = Visibility.Collapsed
                        lv_Interventions.Visibility = Visibility.Collapsed
                        grd_Interventions.ColumnDefinitions(0).Width = New GridLength(0, GridUnitType.Star)
                        tab_VisDtl_Assess.Header = "Tasks"
                        tab_VisDtl_Intervs.Header = "Actions"
                    Else
                        '' Setting up for Visit templates configuration
                        Title = "Record Visit Templates"
                        ' In template mode Finished is hidden, so Cancel is relabelled to act as
                        ' the only way out.
                        cbo_Reports.Visibility = Visibility.Collapsed
                        cmd_Print.Visibility = Visibility.Collapsed
                        cmd_StudenInfo.Visibility = Visibility.Collapsed
                        cmd_Finished.Visibility = Visibility.Collapsed
                        cmd_Cancel.Content = "E_xit"
                        cmd_Finished.ToolTip = "Leave this form and return to Clinic Visits form."

                        dp_Date.Visibility = Visibility.Collapsed
                        dp_TimeIn.Visibility = Visibility.Collapsed
                        dp_TimeOut.Visibility = Visibility.Collapsed
                        dp_SeenBy.Visibility = Visibility.Collapsed
                        dp_ReferredBy.Visibility = Visibility.Collapsed

                        txt_Explained_0.Visibility = Visibility.Collapsed
                        txt_Explained_1.Visibility = Visibility.Collapsed

                        gb_DisplayInfo.Visibility = Visibility.Collapsed
                        ' Gives row 0 the whole complaints grid by making row 1 zero-star.
                        grd_Complaints_1.RowDefinitions(1).Height = New GridLength(0, GridUnitType.Star)
                        grd_Complaints_0.RowDefinitions(0).Height = New GridLength(1, GridUnitType.Star)
                        grd_Complaints_0.RowDefinitions(1).Height = New GridLength(0, GridUnitType.Star)
                        tab_Assessments.Visibility = Visibility.Collapsed
                        txt_Interventions.Visibility = Visibility.Collapsed
                        cbo_FormLetter.Visibility = Visibility.Collapsed
                        cbo_FormLettersSent.Visibility = Visibility.Collapsed
                        cmd_Print_FL.Visibility = Visibility.Collapsed
                        rtb_Msg.Visibility = Visibility.Collapsed
                    End If
                    txt_Student.Text = "Administration"
                    lbl_Grade.Visibility = Visibility.Collapsed
                    lbl_Teacher.Visibility = Visibility.Collapsed
                    cbo_Teacher.Visibility = Visibility.Collapsed
                    If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Adjustments made for Administrative record")
                Case Else
                    Me.Close()
                    Exit Sub
            End Select

            ' Check global entry for hiding Visit Results field
            sTmp = clsListParams.Value("Global", "VisitResultsHide").Trim
            If sTmp.Length = 0 Then sTmp = "N"
            If sTmp.Substring(0, 1).ToUpper() = "Y" Then grd_General.ColumnDefinitions(2).Width = New GridLength(0, GridUnitType.Star)

            '' Load form templates
            strDefault = "FormLetter_Type = '" & "Visit Template'"
            If CurrentUser = UserType.Networked OrElse CurrentUser = UserType.Networked_WithBU Then
                strDefault &= " And School_No IN(" & "999, " & allSchls.ListofActiveSchools & ")"
            End If
            strDefault &= " Order By FormLetter_Name, School_No"
            CntrlHelpers.cbo_Load_from_Tbl(NA_Globals.DBType, cbo_Templates, "Formletters", "School_No", "FormLetter_Name", strDefault, "000")
            ' A blank first entry lets the template combo start with nothing chosen.
            cbo_Templates.Insert_cbo_Item(0, "")
            cbo_Templates.SelectedIndex = 0
            ' Fills the nurse initials combo from NA_Users.
            Load_NurseInits(Me.cbo_NurseInitials, NA_Users, True, False)

            ' The combo is loaded from the INI source first; the built-in entries are used only
            ' when that leaves it empty.
            num = CntrlHelpers.cbo_Load_from_INI(INILists.GetSource("Release_To"), cbo_ReleaseTo, "Release_To", False)
            If cbo_ReleaseTo.Items.Count < 1 Then
                ' The INI list is blank or has no entries, so use the default entries
                cbo_ReleaseTo.Add_cbo_Item("Class")
                cbo_ReleaseTo.Add_cbo_Item("Parent")
            End If

            num = CntrlHelpers.cbo_Load_from_INI(INILists.GetSource("Visit_Contacted"), cbo_Contacted, "Visit_Contacted", False)
            If cbo_Contacted.Items.Count < 1 Then
                ' The INI list is blank or has no entries, so use the default entries
                cbo_Contacted.Add_cbo_Item("No contact")
                cbo_Contacted.Add_cbo_Item("Phone contact")
                cbo_Contacted.Add_cbo_Item("Phone message")
                cbo_Contacted.Add_cbo_Item("E-mail")
                cbo_Contacted.Add_cbo_Item("In person")
            End If

            num = CntrlHelpers.cbo_Load_from_INI(INILists.GetSource("TempTaken"), cbo_Temp_HowTaken_0, "TempTaken", True)
            ' The second temperature method combo is cloned from the first, so both readings offer
            ' the same choices.
            cbo_Temp_HowTaken_0.Clone_Combobox(cbo_Temp_HowTaken_1)

            ' The new collection is replaced at once by Get_Pain_Scale's result; a blank first
            ' item is added so the pain level can stay unset.
            painScl = New Collection(Of String)
            painScl = Get_Pain_Scale()
            cbo_PainLevel_0.Add_cbo_Item("")
            For wrkInt = 0 To painScl.Count - 1
                cbo_PainLevel_0.Add_cbo_Item(painScl(wrkInt))
            Next wrkInt
            ' Both pain level combos end up with the same items.
            cbo_PainLevel_0.Clone_Combobox(cbo_PainLevel_1)

            num = CntrlHelpers.cbo_Load_from_INI(INILists.GetSource("Visit_Types"), cbo_VisitType, "Visit_Types", False)
            If cbo_VisitType.Items.Count < 1 Then
                ' The INI list is blank or has no entries, so use the default entries
                cbo_VisitType.Add_cbo_Item("Daily")
                cbo_VisitType.Add_cbo_Item("Phone")
                cbo_VisitType.Add_cbo_Item("Drop-In")
            End If

            ' "Admin" is kept as a visit type only for administrative task records: it is added if
            ' missing and selected, and for every other type it is removed from the list.
            num = cbo_VisitType.Get_cbo_index("Admin")
            If vstr_typ = 2 Then
                If num < 0 Then
                    cbo_VisitType.Add_cbo_Item("Admin")
                    num = cbo_VisitType.Items.Count - 1
                End If
                cbo_VisitType.SelectedIndex = num
            Else
                If num > -1 Then cbo_VisitType.Items.RemoveAt(num)
            End If

            If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Comboboxes loaded")

            '~~~ List boxes

            CntrlHelpers.sl_Load_from_INI(INILists.GetSource("Visit_Results"), disp_SL_VisitResult, "Visit_Results")
            ' Visit results are bound only after the INI loader has filled the collection.
            lv_VisitRes.ItemsSource = disp_SL_VisitResult
            rtb_Msg.AllowFile = False
            ' The extra True argument is passed only for the procedure performer list, unlike the
            ' nurse initials combo.
            Load_NurseInits(cbo_ProcPerformer, NA_Users, True, False, True)
            If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Procedure performers loaded")

            ' Blank, Yes and No let the "assisted" answer stay unset.
            cbo_ProcAssisted.Add_cbo_Item("")
            cbo_ProcAssisted.Add_cbo_Item("Yes")
            cbo_ProcAssisted.Add_cbo_Item("No")

            num = 0
            wrkInt = 0
            ' Initial rule: an administrative task is editable unless the form is view-only, and
            ' anything else is editable for a non-administrator unless the student's School_No is
            ' 999. For an existing visit this is tightened again below.
            is_editable = (Not is_ViewOnly AndAlso vstr_typ = 2) OrElse
                          (Not NA_Globals.IsAdministrator AndAlso Not cur_stud.School_No = 999)

            ' tobe_Updated starts true and is turned off only when a new record is created;
            ' checkVisitNo is turned off only when an existing visit loads.
            tobe_Updated = True
            checkVisitNo = True
            ' Holds three Decimals per medication: the composite med key, then the dose from the
            ' revision before, then the dose from the loaded revision.
            previouslyEntered = New List(Of Decimal)

            If visit_key > 0 Then
                ' Try to retrieve an existing visit record
                strDefault = "Student_Key = " & vstr_key.ToString & " And Visit_No = " & visit_key.ToString
                ' On success the visit list, current visit and the meds, procedures, specials and
                ' assessment lists are all filled; on failure num stays 0 and a new record is
                ' built below.
                If Get_Visit_Data(strDefault, visit_lst, cur_visit, meds_lst, dm, procs_lst, dp, spcls_lst, impAss_lst) Then
                    checkVisitNo = False
                    ' isNewVrec is true only when the loaded visit's date is today.
                    isNewVrec = cur_visit.Visit_Date = Date.Today
                    If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Previous visit record found")
                    chkInReason = Get_ChkInReason(cur_visit)
                    Check4BackupRec(cur_visit, meds_lst, procs_lst, spcls_lst, impAss_lst)
                    ' An existing visit stays editable only when its Last_Changed date is today,
                    ' compared as M/dd/yy text, and the earlier rule also allowed editing.
                    is_editable = Not is_ViewOnly AndAlso is_editable AndAlso
                                   Date.Today.ToString("M/dd/yy") = cur_visit.Last_Changed.ToString("M/dd/yy")
                    ' A non-zero count skips the new-record branch; wrkInt keeps the med count and
                    ' later decides whether a placeholder med is added.
                    num = visit_lst.Count()
                    visit_revno = cur_visit.Revision_No
                    wrkInt = meds_lst.Count()
                    If wrkInt > 0 Then
                        For intX = 0 To wrkInt - 1
                            With meds_lst(intX)
                                ' visit_revno holds the loaded visit's revision, so meds of that
                                ' revision and the one before it are kept.
                                If .Revision_No >= visit_revno - 1 Then
                                    ' Need to force copy of meds so can be edited by nurse
                                    key = 100000 * CLng(.Med_Key) + .Med_No
                                    Dim blnFound As Boolean = False
                                    ' Steps through the flat list three at a time, checking only
                                    ' the key slot of each triple.
                                    For intY = 0 To previouslyEntered.Count - 3 Step 3
                                        If Convert.ToDouble(previouslyEntered(intY)) = key Then
                                            blnFound = True
                                            Exit For
                                        End If
                                    Next intY
                                    ' On a miss a new triple starts at intY with both doses 0; on
                                    ' a hit the Exit For has already left intY on the matching
                                    ' triple.
                                    If blnFound = False Then
                                        intY = previouslyEntered.Count
                                        previouslyEntered.Add(CDec(key))
                                        previouslyEntered.Add(0)
                                        previouslyEntered.Add(0)
                                    End If
                                    ' Only entries with a time from 1 to 2400 record a dose;
                                    ' placeholder meds with time -1 are skipped.
                                    If .Med_Time > 0 AndAlso .Med_Time < 2401 Then
                                        Dim meddose As Decimal = MedCount_Get(.Dosage)
                                        If Convert.ToDouble(meddose) > 0.0001 Then
                                            ' A dose from the loaded revision goes in slot +2 and
                                            ' a dose from the revision before goes in slot +1.
                                            ' With visit_revno 2 and MedCount 1.5, a revision-2
                                            ' row sets slot +2 to 1.5.
                                            If .Revision_No = visit_revno Then
                                                previouslyEntered(intY + 2) = meddose
                                            Else
                                                previouslyEntered(intY + 1) = meddose
                                            End If
                                        End If
                                    End If
                                End If
                            End With
                        Next intX
                        If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Previously entered meds retained: " & (previouslyEntered.Count \ 3).ToString)
                    End If
                End If
            End If
            ' num is still 0 when no visit number was passed or none was found, so a fresh record
            ' is built.
            If num = 0 Then
                '' Setting up for new Visit record

                ' Create Visit record
                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: New visit record is being created")
                With cur_visit
                    .Student_Key = vstr_key
                    ' The new visit number comes from Get_Next_Key for this key; checkVisitNo is
                    ' set again to true.
                    .Visit_No = visit_lst.Get_Next_Key(vstr_key)
                    checkVisitNo = True
                    .Revision_No = visit_revno
                    ' School falls back from the student to the staff member to the local school,
                    ' and to 999 when all are 0. For example, student 0, staff 0 and local school
                    ' 14 gives 14.
                    If cur_stud.School_No > 0 Then
                        .School_No = cur_stud.School_No
                    ElseIf cur_tchr.School_No > 0 Then
                        .School_No = cur_tchr.School_No
                    Else
                        If Lcl_School.School_No = 0 Then
                            .School_No = 999
                        Else
                            .School_No = Lcl_School.School_No
                        End If
                    End If
                    ' Administrative records ignore that chain: School_No is overwritten with
                    ' vstr_key, and Contacted is emptied.
                    If vstr_typ >= 2 Then
                        ' Make sure no junk, since user can select from (mostly) simple text fields
                        If vstr_typ = 2 Then
                            .Visit_Type = "Admin"
                            .ReleaseTo = "N/A"
                        End If
                        .Contacted = ""
                        .School_No = CShort(vstr_key)
                    Else
                        ' Patient visits take the first entry of each combo as their default, with
                        ' fixed text used only when a combo has no items.
                        If cbo_VisitType.Items.Count > 0 Then
                            .Visit_Type = CType(cbo_VisitType.Items(0), ComboBoxItem).Content.ToString.Trim
                        Else
                            .Visit_Type = "Drop_In"
                        End If
                        If cbo_ReleaseTo.Items.Count > 0 Then
                            .ReleaseTo = CType(cbo_ReleaseTo.Items(0), ComboBoxItem).Content.ToString.Trim
                        Else
                            .ReleaseTo = "Class"
                        End If
                        If cbo_Contacted.Items.Count > 0 Then
                            .Contacted = CType(cbo_Contacted.Items(0), ComboBoxItem).Content.ToString.Trim
                        Else
                            .Contacted = "No contact"
                        End If
                    End If
                    ' Time_In is derived from the same Last_Changed moment, so the date and the
                    ' time agree; Time_Out -1 means not yet out.
                    .Visit_Date = Date.Today
                    .Last_Changed = Date.Now
                    .Time_In = CShort(Get_CurTime(.Last_Changed))
                    .Time_Out = -1
                    .Admitted_By = NA_Globals.NursesInitials
                    .SentFrom = ""
                    ' Only student visits fill in the referring teacher.
                    If vstr_typ = 0 Then .SentFrom = Get_Refer_Tchr()

                End With
                ' Check4BackupRec runs for new records as well as loaded ones, before the record
                ' is added to visit_lst.
                Check4BackupRec(cur_visit, meds_lst, procs_lst, spcls_lst, impAss_lst)
                visit_lst.Add(cur_visit)
                ' A brand-new record turns off tobe_Updated and privacy review, and the Privacy
                ' tab is queued for removal because there is no prior history.
                tobe_Updated = False
                log_review = False
                If Not IdleHide.Contains(tab_VisDtl_Privacy) Then IdleHide.Add(tab_VisDtl_Privacy)

            Else
                ' Presenting a previously documented visit
                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Setting up for Privacy tab")
                visit_revno = cur_visit.Revision_No
                ' Privacy review opens an existing visit that is not editable, or that is viewed
                ' by an administrator, or whose student has School_No 999.
                If Not is_editable OrElse NA_Globals.IsAdministrator OrElse cur_stud.School_No = 999 Then

                    ' Only patient visits (types 0 and 1) enter review; administrative records
                    ' just get their buttons back.
                    log_review = (vstr_typ < 2)
                    If log_review Then
                        cmd_Cancel.Visibility = Visibility.Collapsed
                        cmd_Finished.Visibility = Visibility.Collapsed
                        strShow = "P"
                        ' Tabs 0 to 5 are disabled by position, which is valid only because
                        ' IdleHide removals have not happened yet, leaving the Privacy tab usable.
                        CType(tab_VisDtl.Items(0), TabItem).IsEnabled = False
                        CType(tab_VisDtl.Items(1), TabItem).IsEnabled = False
                        CType(tab_VisDtl.Items(2), TabItem).IsEnabled = False
                        CType(tab_VisDtl.Items(3), TabItem).IsEnabled = False
                        CType(tab_VisDtl.Items(4), TabItem).IsEnabled = False
                        CType(tab_VisDtl.Items(5), TabItem).IsEnabled = False
                        ' Who and why lists come from INI sources; when one is empty a fixed text
                        ' is written to its textbox instead of checking a first entry.
                        num = CntrlHelpers.sl_Load_from_INI(INILists.GetSource("Privacy_ToWhom"), disp_SL_PrivWho, "Privacy_ToWhom", False)
                        disp_SL_PrivWho.AllEnabled(lv_PrivDoc_0) = True
                        num = CntrlHelpers.sl_Load_from_INI(INILists.GetSource("Privacy_Reason"), disp_SL_PrivWhy, "Privacy_Reason", False)
                        disp_SL_PrivWhy.AllEnabled(lv_PrivDoc_1) = True
                        If disp_SL_PrivWho.Count() > 0 Then
                            disp_SL_PrivWho(0).IsChecked = True
                        Else
                            txt_PrivDoc_0.Text = "Nurse only"
                        End If
                        If disp_SL_PrivWhy.Count() > 0 Then
                            disp_SL_PrivWhy(0).IsChecked = True
                        Else
                            txt_PrivDoc_1.Text = "Nurse's review"
                        End If
                        lv_PrivDoc_0.ItemsSource = disp_SL_PrivWho
                        lv_PrivDoc_1.ItemsSource = disp_SL_PrivWhy
                        ' PrivChanged starts false so later code can tell whether the privacy
                        ' choices were touched.
                        PrivChanged = False

                        ' Set up ListView sorting
                        lv_Config_Set(lv_PrivRecs, gv_PrivRecs, "VisitDtl_lv_PrivRecs")

                        ' Shows earlier privacy entries for this exact student and visit.
                        Fill_PrivacyHistory(cur_visit.Student_Key, cur_visit.Visit_No)
                    Else
                        cmd_Cancel.Visibility = Visibility.Visible
                        cmd_Finished.Visibility = Visibility.Visible
                    End If
                    If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Privacy tab prepared")

                Else
                    If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Removing Privacy tab")
                    If Not IdleHide.Contains(tab_VisDtl_Privacy) Then IdleHide.Add(tab_VisDtl_Privacy)
                End If
            End If

            '' Minor adjustments for missing pieces (i.e., prior or inactive teacher)
            num = cbo_Teacher.Get_cbo_index(cur_visit.SentFrom)
            If num = -1 AndAlso cur_visit.SentFrom.Trim.Length > 0 AndAlso vstr_typ < 2 Then
                sTmp = cur_visit.SentFrom.Trim
                objTeacher = New Teacher
                objTeacher.Teacher_Key = -2
                objTeacher.Last_Name = sTmp
                srtLst_Teachers.Add(objTeacher)
                ' ItemsSource is cleared and set again so the combo picks up the newly added
                ' entry.
                cbo_Teacher.ItemsSource = Nothing
                cbo_Teacher.ItemsSource = srtLst_Teachers
                cbo_Teacher.set_cbo_Value(sTmp)
                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Former teacher added to list & selected: " & sTmp)
                cur_visit.SentFrom = sTmp
            Else
                cbo_Teacher.set_cbo_Value(cur_visit.SentFrom)
                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Teacher selected is # " & num.ToString & ": " & cbo_Teacher.Text)
            End If

            ' Read-only visits, and patient visits that kept the Privacy tab, lose Cancel and turn
            ' Finished into an Exit button; template mode was already set up that way.
            If Not is_editable OrElse (vstr_typ < 2 AndAlso Not IdleHide.Contains(tab_VisDtl_Privacy)) Then
                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Set buttons for non-editable condition")
                If vstr_typ <> 3 Then
                    cmd_Cancel.Visibility = Visibility.Collapsed
                    cmd_Finished.Content = "E_xit"
                    cmd_Finished.ToolTip = "Leave this form and return to Clinic Visits form."
                End If
            End If

            '================

            '' Set up a dummy initial med
            If wrkInt = 0 AndAlso vstr_typ = 0 Then
                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Set up a dummy initial med")
                With dm
                    .Student_Key = vstr_key
                    .Visit_No = cur_visit.Visit_No
                    .Revision_No = visit_revno
                    .Administer_By = NA_Globals.NursesInitials
                    .Med_Time = -1
                End With
                meds_lst.Add(dm)
            End If
            ' Likewise, a student visit with no procedures gets one row with start and end times
            ' of -1.
            If procs_lst.Count() = 0 AndAlso vstr_typ = 0 Then
                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Set up a dummy initial procedure")
                With dp
                    .Student_Key = vstr_key
                    .Visit_No = cur_visit.Visit_No
                    .Revision_No = visit_revno
                    .Administer_By = NA_Globals.NursesInitials
                    .Proc_Start = -1
                    .Proc_End = -1
                End With
                procs_lst.Add(dp)
            End If
            '================

            If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Add in missing meds?")
            '' Join transaction data to Meds list, so HistoricMed name can appear in Meds pane in all instances
            For num = 0 To meds_lst.Count() - 1
                blnNewMedz = False
                For wrkInt = 0 To cur_stud.Medz.Count - 1
                    If GetMedzIndex(meds_lst(num).Med_Key, meds_lst(num).Med_No) > -1 Then
                        blnNewMedz = True
                        Exit For
                    End If
                Next
                If Not blnNewMedz Then
                    Dim medsGen As New MedGeneral
                    With medsGen
                        ' Protocol meds keep the visit's key; any other med is given Student_Key
                        ' -1.
                        If isProtocolMed(meds_lst(num).Med_Key) Then
                            .Student_Key = vstr_key
                        Else
                            .Student_Key = -1
                        End If
                        .Med_Key = meds_lst(num).Med_Key
                        ' Med numbers above 9999 carry a dose in the lower digits: 30002 gives
                        ' Med_No 3, while the dose keeps the full 30002 as Dose_No.
                        If meds_lst(num).Med_No > 9999 Then
                            .Med_No = meds_lst(num).Med_No \ 10000
                        Else
                            .Med_No = meds_lst(num).Med_No
                        End If
                        .Strength = meds_lst(num).Strength
                        Dim medsDose As New MedDose
                        .Doses.Add(medsDose)
                        With medsDose
                            .Student_Key = medsGen.Student_Key
                            .Med_Key = meds_lst(num).Med_Key
                            .Med_No = medsGen.Med_No
                            .Dose_No = meds_lst(num).Med_No
                            .Dosage = meds_lst(num).Dosage
                            .IsNew = False
                        End With

                        ' The tracking entry has levels 10 and 0 and dates 15 and 12 months before
                        ' today, so its expiration date is already in the past.
                        Dim medsTrac As New MedTrack
                        .Tracking.Add(medsTrac)
                        With medsTrac
                            .Student_Key = medsGen.Student_Key
                            .Start_Level = 10
                            .Current_Level = 0
                            .Brought_Date = Date.Today.AddMonths(-15)
                            .Expiration_Date = Date.Today.AddMonths(-12)
                        End With
                    End With
                    cur_stud.Medz.Add(medsGen)
                End If
            Next
            num = Get_NumMedRecs()
            If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Medications set")

            '' Join transaction data to Procs list, so Proc name can appear in Procs pane in all instances
            For num = 0 To procs_lst.Count() - 1
                blnNewMedz = False
                For wrkInt = 0 To cur_stud.Procs.Count - 1
                    If procs_lst(num).Proc_No = cur_stud.Procs(wrkInt).Proc_No AndAlso
                       procs_lst(num).Seq_No = cur_stud.Procs(wrkInt).Seq_No Then
                        blnNewMedz = True
                        Exit For
                    End If
                Next
                If Not blnNewMedz Then
                    Dim procs As New Procedure
                    With procs
                        .Student_Key = -1
                        .Proc_No = procs_lst(num).Proc_No
                        .Seq_No = CInt(procs_lst(num).Seq_No)
                        .Time_Of_Day = procs_lst(num).Proc_Start
                        .IsNew = False
                    End With
                    cur_stud.Procs.Add(procs)
                End If
            Next
            If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Procedures set")

            '' Set up the lists of hidden options
            If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Fill static listboxes.")

            strDefault = Date.Today.ToString("M/dd/yy")
            ' A visit last changed today that is the only visit in the list shows its date in the
            ' textbox; otherwise the visit date combo is used.
            If cur_visit.Last_Changed.ToString("M/dd/yy") = strDefault AndAlso visit_lst.Count() = 1 Then
                ' Fill the textbox unless this is a backdated visit (then use the combo box)
                txt_VisitDate.Visibility = Visibility.Visible
                cbo_VisitDate.Visibility = Visibility.Collapsed
                txt_VisitDate.Text = cur_visit.Visit_Date.ToString("M/d/yy")
            Else
                ' Backdated visit, so set up the visit selection combo box...
                txt_VisitDate.Visibility = Visibility.Collapsed
                cbo_VisitDate.Visibility = Visibility.Visible

                ' Walks the list from last to first, skipping any visit dated today; today's date
                ' is added only for non-administrators with UserLevel 1 or lower.
                For num = visit_lst.Count() - 1 To 0 Step -1
                    Dim strVDate As String = Get_Visit_Date(visit_lst(num)).ToString("M/dd/yy")
                    If strDefault <> strVDate Then cbo_VisitDate.Add_cbo_Item(strVDate)
                Next num
                If Not NA_Globals.IsAdministrator AndAlso NA_Globals.UserLevel <= 1 Then
                    cbo_VisitDate.Add_cbo_Item(strDefault)
                End If
                ' Edit tooltips are added only when the combo offers more than one date.
                If cbo_VisitDate.Items.Count > 1 Then ToolTips4Edits("ALL")
            End If

            '' Load all of the combos & ListBoxes
            Fill_Subjective(disp_SL_Subjective, lv_Complaints_1, vstr_typ)

            ' These tabs were already queued in the type 2 set-up branch, so they may appear twice
            ' in IdleHide.
            If vstr_typ = 2 Then
                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Set Administrative complaints")
                IdleHide.Add(tab_VisDtl_Documents)
                IdleHide.Add(tab_VisDtl_IHPs)
            Else
                '' Load main complaint & intervention ListBoxes for a normal STUDENT visit
                num = CntrlHelpers.sl_Load_from_INI(INILists.GetSource("Obj_Assess"), disp_SL_Objective, "Obj_Assess", False)
                lv_Complaints_0.ItemsSource = disp_SL_Objective
                num = CntrlHelpers.sl_Load_from_INI(INILists.GetSource("Intervention"), disp_SL_Interventions, "Intervention", False)
                lv_Interventions.ItemsSource = disp_SL_Interventions
                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Complaints/Intervention data loaded")

                Fill_MedsList()
                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Meds list filled")
                Fill_ProcsList()
                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Procedures list filled")

                ' The filter keeps only codes greater than a space, ordered by description, and a
                ' blank first entry is inserted afterwards.
                CntrlHelpers.cbo_Load_from_Tbl(NA_Globals.DBType, cbo_MedCode, "Med_Codes", "Med_Code", "Description", "Med_Code > ' ' Order By Description")
                lbl_MedCode.Content = NA_Globals.Med_Code_Name
                cbo_MedCode.Insert_cbo_Item(0, "")
                ' Nurse initials are matched in upper case against the visit's Admitted_By.
                cbo_NurseInitials.set_cbo_Value(cur_visit.Admitted_By.ToUpper())
            End If

            ' Load the form letters
            rtb_Msg.IsReadonly = True
            strDefault = "FormLetter_Type = '" & "Visit Notice'"
            If CurrentUser = UserType.Networked OrElse CurrentUser = UserType.Networked_WithBU Then
                strDefault &= " And School_No IN(" & "999, " & allSchls.ListofActiveSchools & ")"
            End If
            strDefault &= " Order By FormLetter_Name, School_No"
            CntrlHelpers.cbo_Load_from_Tbl(NA_Globals.DBType, cbo_FormLetter, "Formletters", "School_No", "FormLetter_Name", strDefault, "000")
            cbo_FormLetter.Insert_cbo_Item(0, "<Select NEW Form Letter>")
            cbo_FormLetter.SelectedIndex = 0
            cbo_FormLettersSent.Add_cbo_Item("<Select SENT Form Letter>")

            If visit_key > 0 Then
                strDefault = "Select * From ImmunNotice Where Student_Key = " & vstr_key.ToString
                ' Notices for this visit are those whose Immunizations text begins "[visit-": for
                ' visit 17 the test is Left(Immunizations, 4) = '[17-'.
                strDefault &= " And Left(Immunizations, " & (visit_key.ToString.Length + 2).ToString & ") = '[" & visit_key.ToString & "-'"
                strDefault &= " Order By Notice_No asc"
                num = NoticesSent.Load_col(strDefault)
                If num > 0 Then
                    For intX = 0 To NoticesSent.Count - 1
                        With NoticesSent(intX)
                            ' Each entry reads like "1st - Printed" plus the notice date.
                            strDefault = numberth(intX + 1) & " - Printed " & .Notice_Date.ToString("M/d/yy")
                            wrkInt = .Immunizations.IndexOf("-")
                            If wrkInt = -1 Then
                                wrkInt = 0
                            Else
                                ' The text after the first "-" is parsed as a revision number,
                                ' with 0 as ParseInt's fallback, and a revision is shown only when
                                ' it is above 0; "[17-2]" adds " [rev. 2]".
                                wrkInt = ParseInt((.Immunizations & " ").Substring(wrkInt + 1), 0)
                            End If
                            If wrkInt > 0 Then strDefault &= " [rev. " & wrkInt.ToString & "]"
                        End With
                        cbo_FormLettersSent.Add_cbo_Item(strDefault)
                    Next
                End If
            End If
            ' Index 1 is the first notice actually sent; index 0 is the prompt item.
            If NoticesSent.Count > 0 Then
                cbo_FormLettersSent.SelectedIndex = 1
            Else
                cbo_FormLettersSent.SelectedIndex = 0
            End If


            cbo_Reports.Items.Clear()
            PrtList.Put2Cbo(cbo_Reports, "tab_SI_Visits", "Visit_Dtl", "", "")
            PrtList.Put2Cbo(cbo_Reports, "tab_SI_Visits", "Visit_Hist", "", "")
            PrtList.Put2Cbo(cbo_Reports, "tab_SI_Visits", "Visit_Mid", "", "")
            ' Reports are offered by type: the improvement assessment only when such records
            ' exist, asthma, diabetes, pulse-ox and output only for students, and blood pressure
            ' for students and staff.
            If impAss_lst.Count() > 0 Then PrtList.Put2Cbo(cbo_Reports, "tab_SI_Visits", "ImpAssess", "", "")
            If vstr_typ = 0 Then
                PrtList.Put2Cbo(cbo_Reports, "tab_SI_Visits", "Asthma", "", "")
                PrtList.Put2Cbo(cbo_Reports, "tab_SI_Visits", "Diabetes", "", "")
            End If
            If vstr_typ < 2 Then
                PrtList.Put2Cbo(cbo_Reports, "tab_SI_Visits", "BloodPress", "", "")
            End If
            If vstr_typ = 0 Then
                PrtList.Put2Cbo(cbo_Reports, "tab_SI_Visits", "PulseOx", "", "")
                PrtList.Put2Cbo(cbo_Reports, "tab_SI_Visits", "Output", "", "")
            End If
            PrtList.Put2Cbo(cbo_Reports, "tab_SI_Visits", "Visit_Privacy", "", "")
            cbo_Reports.SelectedIndex = 0

            ' Lets pending window messages run before the long Fill_Form pass.
            SafeNativeMethods.Do_Events()

            '~~~ Load labels and other controls with previously saved info

            Fill_Form(True)
            ' The template name is parsed back out of the short description and selected in the
            ' template combo.
            strDefault = parseOutTemplate(txt_ShortDescrip.Text)
            cbo_Templates.set_cbo_Value(strDefault)
            If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Data placed on form")

            ' Set to false after Fill_Form, so the IHP flag starts cleared once the saved data are
            ' on screen.
            cur_stud.Modified("IHPz") = False
            ' Locks every input when the visit is not editable.
            Lock_Form(Not is_editable)

            ' Tabs are removed only now, after all the position-based and name-based work above.
            For Each tiShow In IdleHide
                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Removing tab: " & tiShow.Name)
                tab_VisDtl.Items.Remove(tiShow)
            Next

            ' Checked in order: privacy review first, then the tab named by the display letter
            ' when that tab survived, then a yellow type list showing alerts, and otherwise the
            ' first tab.
            If log_review AndAlso Not IdleHide.Contains(tab_VisDtl_Privacy) Then
                '  Setting up to review prior security settings
                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Set up to display privacy tab")
                tab_VisDtl.SelectedItem = tab_VisDtl_Privacy
                lv_PrivDoc_0.Focus()
                ' OK2Proceed false keeps Cancel enabled in the Finally block even when the visit
                ' is not editable.
                OK2Proceed = False
                cmd_Print.Visibility = Visibility.Collapsed
                cbo_Reports.Visibility = Visibility.Collapsed
                SafeNativeMethods.Do_Events()
                log_review = False
            ElseIf strShow = "A" AndAlso Not IdleHide.Contains(tab_VisDtl_Assess) Then
                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Set up to display Assessments tab, since requested")
                set_Complaints_Btn(0, 0)
                tab_VisDtl.SelectedItem = tab_VisDtl_Assess
            ElseIf strShow = "I" AndAlso Not IdleHide.Contains(tab_VisDtl_Intervs) Then
                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Set up to display Intervention tab, since requested")
                tab_VisDtl.SelectedItem = tab_VisDtl_Intervs
                lv_Interventions.Focus()
            ElseIf strShow = "M" AndAlso Not IdleHide.Contains(tab_VisDtl_Meds) Then
                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Set up to display Meds/Procedures tab, since requested")
                tab_VisDtl.SelectedItem = tab_VisDtl_Meds
                lv_Medication.Focus()
            ElseIf strShow = "H" AndAlso Not IdleHide.Contains(tab_VisDtl_IHPs) Then
                '  IHPs/Goals/Documents tab brought forward
                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Set up to display IHPs tab, since requested")
                tab_VisDtl.SelectedItem = tab_VisDtl_IHPs
                lv_IHPsList.Focus()
            ElseIf strShow = "P" AndAlso Not IdleHide.Contains(tab_VisDtl_Privacy) Then
                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Set up to display Privacy tab, since requested")
                cmd_Print.Visibility = Visibility.Collapsed
                cbo_Reports.Visibility = Visibility.Collapsed
                tab_VisDtl.SelectedItem = tab_VisDtl_Privacy
                lv_PrivDoc_0.Focus()
            ElseIf Me.lv_Type.Background.Equals(Brushes.Yellow) Then
                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Set up to display tab 0, since there are alerts")
                tab_VisDtl.SelectedIndex = 0
                txt_VisitDate.Focus()
                progctrl = True
                lbl_Student.Foreground = Brushes.DarkRed
                My.Computer.Audio.PlaySystemSound(System.Media.SystemSounds.Exclamation)
            Else
                If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: set up to display tab 0")
                tab_VisDtl.SelectedIndex = 0
                txt_VisitDate.Focus()
            End If

            ' For a new record visit_key now takes the number Get_Next_Key assigned.
            visit_key = cur_visit.Visit_No
            ' Non-administrators register the open visit under "key|visit number" with a caption
            ' of name and admit time; the date is added when the visit is not from today.
            If Not NA_Globals.IsAdministrator Then
                Select Case vstr_typ
                    Case 0
                        strDefault = cur_stud.FullName
                        If cur_visit.Visit_Date = Date.Today Then
                            strDefault &= " (" & Me.txt_AdmitTimes_0.Text & ")"
                        Else
                            strDefault &= " (" & Me.txt_VisitDate.Text & " " & Me.txt_AdmitTimes_0.Text & ")"
                        End If
                        disp_VisitRecs.AddItem(Me, cur_stud.Student_Key.ToString & "|" & visit_key.ToString, strDefault)
                    Case 1
                        strDefault = cur_tchr.FullName
                        If cur_visit.Visit_Date = Date.Today Then
                            strDefault &= " (" & Me.txt_AdmitTimes_0.Text & ")"
                        Else
                            strDefault &= " (" & Me.txt_VisitDate.Text & " " & Me.txt_AdmitTimes_0.Text & ")"
                        End If
                        disp_VisitRecs.AddItem(Me, cur_tchr.Teacher_Key.ToString & "|" & visit_key.ToString, strDefault)
                    Case 2
                        ' Administrative records are registered with a fixed caption instead of a
                        ' person's name.
                        disp_VisitRecs.AddItem(Me, Lcl_School.ToString & "|" & visit_key.ToString, "Admin: Task")
                    Case 3
                        disp_VisitRecs.AddItem(Me, Lcl_School.ToString & "|" & visit_key.ToString, "Admin: Template")
                End Select
            End If
            ' Matches the number assigned above, which the open visit was registered under.
            visit_key = cur_visit.Visit_No

        Catch ex As Exception
            If uiTrace Then Logit.LogMulti("VisitDtl.Load: Error - " & ex.Message)
            ' Any failure leaves the form read-only; HandleError shows the message and decides
            ' whether the exception is thrown again.
            is_editable = False
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.ShowMsg, 235560,
                                          "Error presenting form to user.", ex,
                                          "No remedy is available.", "VisitDtl:VisitDtl_Loaded")
            If rethrow Then Throw
        Finally
            inProc.ProgStop()
            ' Cancel stays enabled for editable visits, or after privacy review has set OK2Proceed
            ' to false.
            cmd_Cancel.IsEnabled = is_editable OrElse Not OK2Proceed
            ' Privacy review still in effect at this point hides both buttons.
            If log_review Then
                cmd_Cancel.Visibility = Visibility.Collapsed
                cmd_Finished.Visibility = Visibility.Collapsed
            End If
            ' The progress and start-up flags are cleared on every exit path, including early
            ' exits and errors.
            prog_ctrl = False
            progctrl = False
            StartUp_Shutdown = False
            Me.EndInit()
        End Try
        If uiTrace Then Logit.LogMulti("VisitDtl.VisitDtl_Load: Exiting")

    End Sub


#End Region

#Region " Field-related subroutines "

#End Region


#End Region

End Class
