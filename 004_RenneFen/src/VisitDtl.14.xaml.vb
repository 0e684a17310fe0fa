' Manages the clinic visit detail window, whose behaviour depends on vstr_typ: 0 is a student
' visit, 1 a teacher or staff visit, 2 an administrative task and 3 a visit template. Lock_Form
' sets which controls can be edited from the lock flag and that type. Set_Next_Record and
' Set_Editable_Record choose the current visit and its revision number. MedProcText then
' summarises the medications and procedures stored under that revision. Set_Tab and the two
' Set_TabTextWt routines keep the tab prompts, focus and bold-tab markers in step with the loaded
' data. Option Compare Text makes every = comparison on strings here case-insensitive, including
' tab names and visit types, but it does not affect .NET methods such as Contains or IndexOf.
Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Markup
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.CntrlHelpers
Imports DorvaLor.Share_Rpts
Imports NAV4_DBAcc

Partial Public Class VisitDtl
    Inherits Window


    ''' <summary>
    ''' Lock form from further editing
    ''' </summary>
    Private Sub Lock_Form(ByVal bool As Boolean)
        ' The one-argument form passes vt_open = False, so the visit-type combo and OnGoing box
        ' follow the stricter rule below.
        Lock_Form(bool, False)
    End Sub
    ''' <summary>
    ''' bool = True locks the form. A template (type 3) keeps its narrative fields and lists
    ''' editable even when locked. An administrative task (type 2) keeps most clinical fields
    ''' read-only even when unlocked. vt_open reopens the visit type and OnGoing box on a locked
    ''' form.
    ''' </summary>
    Private Sub Lock_Form(ByVal bool As Boolean, ByVal vt_open As Boolean)
        'Lock everything regardless of that it might be

        cbo_Teacher.IsReadOnly = IIf(bool = True, True, vstr_typ < 2 = True)

        ' Unlocked, non-administrative forms get an editable visit-type combo and an enabled
        ' OnGoing box. Otherwise both depend on vt_open and the type.
        If bool = False AndAlso vstr_typ <> 2 Then
            cbo_IsReadOnly(cbo_VisitType, False) ' Only for Templates!
            chk_OnGoing.IsEnabled = True
        Else
            '' Only check to see if this is a new form, else, allow the 'OnGoing' mod
            chk_OnGoing.IsEnabled = IIf(vt_open = True, True, vstr_typ < 2)
            ' On a locked or administrative form, the visit type stays editable only for templates
            ' or when vt_open is True.
            cbo_IsReadOnly(cbo_VisitType, IIf(vstr_typ <> 3 AndAlso vt_open = False, True, False))
        End If
        ' This pattern repeats for several fields: always editable for a template, otherwise
        ' read-only when locked or when the form is an administrative task.
        cbo_IsReadOnly(cbo_Templates, IIf(vstr_typ = 3, False, IIf(bool = True OrElse vstr_typ = 2, True, False)))

        ' Template name, save and delete are hidden when a non-template is locked. Nothing in this
        ' routine makes them visible again on unlock.
        If vstr_typ <> 3 Then ' Templates
            If bool = True Then
                txt_TemplateName.Visibility = Visibility.Hidden
                cmd_TemplateDelete.Visibility = Visibility.Hidden
                cmd_TemplateSave.Visibility = Visibility.Hidden
            End If
        End If

        ' Admit times follow the lock flag alone, with no exception for any type.
        txt_AdmitTimes_0.IsReadOnly = bool ' Tempalate should NOT get Admit Times
        txt_AdmitTimes_1.IsReadOnly = bool ' Tempalate should NOT get Admit Times

        cbo_IsReadOnly(cbo_NurseInitials, IIf(vstr_typ = 3, False, IIf(bool = True OrElse vstr_typ = 2, True, False)))

        ' AllEnabled is indexed by the list view it drives. Template lists stay enabled whatever
        ' the lock flag.
        disp_SL_Subjective.AllEnabled(lv_Complaints_1) = IIf(vstr_typ = 3, True, Not bool)
        txt_Explained_1.IsReadOnly = IIf(vstr_typ = 3, False, IIf(bool = True OrElse vstr_typ = 2, True, False))

        cbo_IsReadOnly(cbo_ReleaseTo, IIf(vstr_typ = 3, False, IIf(bool = True OrElse vstr_typ = 2, True, False)))
        cbo_IsReadOnly(cbo_Contacted, IIf(vstr_typ = 3, False, IIf(bool = True OrElse vstr_typ = 2, True, False)))

        disp_SL_VisitResult.AllEnabled(lv_VisitRes) = IIf(vstr_typ = 3, True, Not bool)
        txt_ShortDescrip.IsReadOnly = IIf(vstr_typ = 3, False, bool)

        disp_SL_Objective.AllEnabled(lv_Complaints_0) = IIf(vstr_typ = 3, True, Not bool)
        ' Unlike txt_Explained_1, this box stays editable for administrative tasks and is
        ' read-only only on a locked non-template.
        txt_Explained_0.IsReadOnly = IIf(bool = True AndAlso vstr_typ <> 3, True, False)

        ' Temperature and pain fields have no template exception. They are read-only when locked
        ' or for administrative tasks.
        txt_Temperature_0.IsReadOnly = IIf(bool = True OrElse vstr_typ = 2, True, False)
        cbo_IsReadOnly(cbo_Temp_HowTaken_0, IIf(bool = True OrElse vstr_typ = 2, True, False))
        txt_Temperature_1.IsReadOnly = IIf(bool = True OrElse vstr_typ = 2, True, False)
        cbo_IsReadOnly(cbo_Temp_HowTaken_1, IIf(bool = True OrElse vstr_typ = 2, True, False))

        cbo_IsReadOnly(cbo_PainLevel_0, IIf(bool = True OrElse vstr_typ = 2, True, False))
        cbo_IsReadOnly(cbo_PainLevel_1, IIf(bool = True OrElse vstr_typ = 2, True, False))

        ' The background is captured before IsReadOnly changes and put back afterwards, so a
        ' colour already on the peak-flow box survives the toggle.
        Dim holdBkGrnd As Brush = txt_PeakFlow_0.Background
        txt_PeakFlow_0.IsReadOnly = bool
        txt_PeakFlow_0.Background = holdBkGrnd
        holdBkGrnd = txt_PeakFlow_1.Background
        txt_PeakFlow_1.IsReadOnly = bool
        txt_PeakFlow_1.Background = holdBkGrnd
        txt_PeakFlow_3.IsReadOnly = bool
        txt_FlowNotes.IsReadOnly = bool

        txt_BloodSugar_0.IsReadOnly = bool
        txt_BloodSugar_1.IsReadOnly = bool
        cbo_IsReadOnly(cbo_Ketones, bool)
        txt_CarbCount.IsReadOnly = bool
        txt_DiabetesInstr.IsReadOnly = bool

        txt_BloodPressure_0.IsReadOnly = bool
        txt_BloodPressure_1.IsReadOnly = bool
        txt_BPPulse.IsReadOnly = bool
        txt_BPWeight.IsReadOnly = bool
        txt_BPResp.IsReadOnly = bool
        txt_VitalsNotes.IsReadOnly = bool

        txt_PulseOx_0.IsReadOnly = bool
        txt_PulseOx_1.IsReadOnly = bool
        txt_PulseOx_2.IsReadOnly = bool
        txt_POResp.IsReadOnly = bool
        txt_PulseOxNotes.IsReadOnly = bool

        ' The outputs group and its check boxes are disabled exactly when the form is locked.
        gb_Outputs.IsEnabled = IIf(bool = True, False, True)
        chk_Urine_0.IsEnabled = IIf(bool = True, False, True)
        chk_Urine_1.IsEnabled = IIf(bool = True, False, True)
        chk_Bowel_0.IsEnabled = IIf(bool = True, False, True)
        chk_Bowel_1.IsEnabled = IIf(bool = True, False, True)
        chk_Bowel_2.IsEnabled = IIf(bool = True, False, True)
        txt_UrineAmt.IsReadOnly = bool
        txt_OutputNotes.IsReadOnly = bool
        cbo_IsReadOnly(cbo_BowelAmt, bool)
        cbo_IsReadOnly(cbo_UrineColor, bool)
        cbo_IsReadOnly(cbo_BowelColor, bool)
        cbo_IsReadOnly(cbo_UrineClarity, bool)
        cbo_IsReadOnly(cbo_BowelConsist, bool)
        cbo_IsReadOnly(cbo_BowelOther, bool)

        ' The medication code is locked only when a non-template form is locked.
        cbo_IsReadOnly(cbo_MedCode, IIf(vstr_typ <> 3 AndAlso bool = True, True, False))

        disp_SL_Interventions.AllEnabled(lv_Interventions) = IIf(vstr_typ = 3, True, Not bool)
        txt_Interventions.IsReadOnly = IIf(bool = True AndAlso vstr_typ <> 3, True, False)

        cbo_IsReadOnly(cbo_FormLetter, bool)
        cbo_IsReadOnly(cbo_FormLettersSent, bool)
        '### Last_Visit in cbo_StudCodes is not locked
        rtb_Msg.IsReadonly = bool

        disp_MedDoses.AllEnabled(lv_Medication) = Not bool
        ' Get_Selected_Med_Proc returns -1 when no row is selected. The time and notes boxes are
        ' then read-only, as they are for locked forms and teacher visits (type 1).
        Dim jj As Integer = Get_Selected_Med_Proc(0)
        txt_AdminTime.IsReadOnly = IIf(bool = True OrElse vstr_typ = 1 OrElse jj = -1, True, False)
        txt_Med_Notes.IsReadOnly = txt_AdminTime.IsReadOnly

        disp_ProcDtls.AllEnabled(lv_Procedure) = Not bool
        ' Procedure start time sets the editable state for the end time, performer, notes and
        ' assistant, so all five lock together.
        jj = Get_Selected_Med_Proc(1)
        txt_ProcStart.IsReadOnly = IIf(bool = True OrElse vstr_typ = 1 OrElse jj = -1, True, False)
        txt_ProcEnd.IsReadOnly = txt_ProcStart.IsReadOnly
        cbo_IsReadOnly(cbo_ProcPerformer, txt_ProcStart.IsReadOnly)
        txt_Proc_Notes.IsReadOnly = txt_ProcStart.IsReadOnly
        cbo_IsReadOnly(cbo_ProcAssisted, txt_ProcStart.IsReadOnly)


        ' The IHP button works only on unlocked student or staff visits (type 0 or 1).
        cmd_IHPDisplay.IsEnabled = IIf(bool = True OrElse vstr_typ >= 2, False, True)
    End Sub
    ''' <summary>
    ''' Builds text of the form "Med given(...); Procedure(...)" from rows of the current revision.
    ''' It leaves out any item whose code or name already appears in curNotes or curTxt, so repeated
    ''' saves do not duplicate entries. Example: a med coded ABC, strength 5mg, dosage 1 tab, time
    ''' 1030 gives "Med given(ABC, 5mg [1 tab @ " &amp; FmtTime(1030) &amp; "])". With no qualifying
    ''' rows it returns "".
    ''' </summary>
    Private Function MedProcText(ByVal curNotes As String, ByVal curTxt As String) As String
        Dim rslt As String = ""
        Dim new_Str As String
        Dim med_Str As String = ""
        Dim procStr As String

        '' Assumption: This is called AFTER the visit darta is saved! We can use the 'visit_revno'
        For ii As Integer = 0 To meds_lst.Count - 1
            With meds_lst(ii)
                ' Only rows saved under visit_revno count, so visit_revno must already hold the
                ' saved revision.
                If .Revision_No <> visit_revno Then Continue For
                ' Meds whose key is not in MedsLst_All are skipped because there is no code to
                ' print.
                Dim m_ndx As Integer = MedsLst_All.Find_Index(.Med_Key)
                If m_ndx = -1 Then Continue For
                Dim medCode As String = MedsLst_All(m_ndx).Med_Code
                ' String.Contains compares case-sensitively here; Option Compare Text does not
                ' apply to it.
                If curNotes.Contains(medCode) = True OrElse curTxt.Contains(medCode) = True Then Continue For
                ' A med with no time given (outside 1 to 2400) was not administered and is left out.
                If .Med_Time < 1 OrElse .Med_Time > 2400 Then Continue For
                ' Medications are separated by "; ".
                If med_Str.Length > 0 Then med_Str &= "; "
                med_Str &= medCode & ", " & .Strength & " [" & .Dosage & " @ " & FmtTime(.Med_Time) & "]"
            End With
        Next
        ' med_Str is cleared here and reused to collect the procedure text.
        If med_Str.Length > 0 Then rslt = "Med given(" & med_Str & ")" : med_Str = ""

        For ii As Integer = 0 To procs_lst.Count - 1
            With procs_lst(ii)
                If .Revision_No <> visit_revno Then Continue For
                ' The procedure name is used both for the duplicate check and for the printed
                ' text.
                procStr = Get_Proc_Name(.Proc_No)
                If curNotes.Contains(procStr) = True OrElse curTxt.Contains(procStr) = True Then Continue For
                ' Procedures 16 and 17 get their stored TextFld5 appended in brackets when it is
                ' not blank, read from the Procedures table by student key, procedure number and
                ' sequence number.
                If .Proc_No = 16 OrElse .Proc_No = 17 Then ' do we use other procs with the TextFld5?
                    new_Str = "Select TextFld5 From Procedures Where Student_Key = " & vstr_key.ToString
                    new_Str &= " And Proc_No = " & .Proc_No.ToString & " And Seq_No = " & .Seq_No.ToString
                    new_Str = DB_Access.ScalarResult(NA_Globals.DBType, new_Str)
                    If new_Str.Trim.Length > 0 Then
                        procStr &= " [" & new_Str & "]"
                    End If
                End If
                ' The separator is added only when both the accumulated text and the new name are
                ' non-empty.
                If med_Str.Length > 0 AndAlso procStr.Length > 0 Then med_Str &= "; "
                ' An end time outside 1 to 2400 is treated as not given, and the procedure is
                ' listed without " @ time".
                If .Proc_End < 1 OrElse .Proc_End > 2400 Then
                    med_Str &= procStr
                Else
                    med_Str &= procStr & " @ " & FmtTime(.Proc_End)
                End If
            End With
        Next
        ' The procedure group is joined to the medication group with "; " when both exist.
        If med_Str.Length > 0 Then
            If rslt.Length > 0 Then rslt &= "; "
            rslt &= "Procedure(" & med_Str & ")"
        End If
        Return rslt
    End Function
    ''' <summary>
    ''' Saves the gv_Type column layout under a key that depends on lastType, for values 0 to 4. Any
    ''' other value saves nothing.
    ''' </summary>
    Private Sub saveTypeConfig()
        Select Case lastType
            Case 0
                Generic.lv_Config_Save(gv_Type, "VisitDtl_lv_Type_0")
            Case 1
                Generic.lv_Config_Save(gv_Type, "VisitDtl_lv_Type_1")
            Case 2
                Generic.lv_Config_Save(gv_Type, "VisitDtl_lv_Type_2")
            Case 3
                Generic.lv_Config_Save(gv_Type, "VisitDtl_lv_Type_3")
            Case 4
                Generic.lv_Config_Save(gv_Type, "VisitDtl_lv_Type_4")
            Case Else
        End Select

    End Sub

    ''' <summary>
    ''' This will return the pure template name without any parenthesis info
    ''' </summary>
    Private Function parseOutTemplate(ByVal descripTxt As String) As String
        ' Example: "Fever [Template: Cold (a,b)] x" gives " Cold (a,b)] x " after the marker, then
        ' "Cold (a,b)" up to "]", then "Cold" before the last "(". It returns "" for empty text,
        ' no marker, or no closing "]".
        Dim rtn As String = ""
        descripTxt = descripTxt.Trim
        If descripTxt.Length > 0 Then
            Dim pos As Integer = descripTxt.IndexOf("[Template:")
            If pos > -1 Then
                ' The 10 skips the length of "[Template:". The appended space means the remainder
                ' is never empty, even when the marker ends the text.
                rtn = (descripTxt & " ").Substring(pos + 10)
                If rtn.Length > 0 Then
                    pos = rtn.IndexOf("]")
                    If pos > -1 Then
                        rtn = rtn.Substring(0, pos).Trim
                        ' LastIndexOf keeps earlier parentheses in the name: "A (b) (c)" becomes
                        ' "A (b)".
                        pos = rtn.LastIndexOf("(")
                        If pos > -1 Then ' We have an argument list!
                            rtn = rtn.Substring(0, pos).Trim
                        End If
                    Else
                        rtn = ""
                    End If
                End If
            End If
        End If
        Return rtn
    End Function
    Private Sub Set_Buttons()
        'Generally, for saving or canceling
        If cmd_Cancel.Visibility <> Visibility.Visible Then
            cmd_Cancel.Visibility = Visibility.Visible
            ' The underscore makes F the access key in WPF. The change happens only once, while
            ' Cancel is still hidden.
            cmd_Finished.Content = "_Finished"
            cmd_Finished.ToolTip = "Save the clinic visit record, then exit this form."
        End If

    End Sub
    Private Sub Set_Editable_Record()
        '' Assumption: Is Lock_Form() constructed correctly?  That is, does is lock everything except
        ''   what is NOT read only?  If not, we'll have to perform additional stuff, like lock other
        ''   things in this sub.
        Try
            ' Dates are compared as "M/dd/yy" strings, which matches on calendar day only.
            Dim setDt As String = Today.ToString("M/dd/yy")
            ' If the current record was modified Today, then don not worry.  Do not Set_Next_Record()
            If cur_visit.Last_Changed.ToString("M/dd/yy") = setDt Then Return

            ' Here, we must look to see if we have a record last modified Today
            For ndx As Integer = 0 To visit_lst.Count - 1
                ' The first visit changed today becomes current. It is editable unless the form is
                ' view-only, the user is an administrator, or the student's school number is 999.
                ' The form is then refilled and locked to match.
                If visit_lst(ndx).Last_Changed.ToString("M/dd/yy") = setDt Then
                    is_editable = If(is_ViewOnly = True, False, If(NA_Globals.IsAdministrator = True OrElse cur_stud.School_No = 999, False, True))
                    Set_Next_Record(CShort(ndx))
                    Fill_Form()
                    Lock_Form(Not is_editable)
                    Exit For
                End If
            Next ndx
        Catch ex As Exception
            ' Exceptions whose message starts with "Object reference not set" are ignored; all
            ' others are rethrown.
            If ex.Message.StartsWith("Object reference not set") = False Then Throw
        Finally

        End Try
    End Sub
    ''' <summary>
    ''' ctrlIndx picks complaint grid 0 or 1. indx 0 opens its explanation row and focuses the text
    ''' box, 1 collapses the row to zero, and -1 toggles by calling back with 0 or 1. Templates are
    ''' left unchanged.
    ''' </summary>
    Private Sub set_Complaints_Btn(ByVal ctrlIndx As Integer, ByVal indx As Integer)
        If vstr_typ = 3 Then Return

        If ctrlIndx = 0 Then
            If indx = 0 Then
                ' Grid 0 uses star sizing (3*), while grid 1 below uses a fixed 125. Each toggle
                ' test compares against that grid's own zero form.
                grd_Complaints_0.RowDefinitions(1).Height = New GridLength(3, GridUnitType.Star)
                txt_Explained_0.Focus()
            ElseIf indx = 1 Then
                grd_Complaints_0.RowDefinitions(1).Height = New GridLength(0, GridUnitType.Star)
            ElseIf indx = -1 Then
                ' Any height other than 0* counts as open, so a toggle from any other state
                ' collapses the row.
                If grd_Complaints_0.RowDefinitions(1).Height = New GridLength(0, GridUnitType.Star) Then
                    set_Complaints_Btn(0, 0)
                Else
                    set_Complaints_Btn(0, 1)
                End If
            End If
        ElseIf ctrlIndx = 1 Then ' Complaints_1
            If indx = 0 Then
                grd_Complaints_1.RowDefinitions(1).Height = New GridLength(125)
                txt_Explained_1.Focus()
            ElseIf indx = 1 Then
                grd_Complaints_1.RowDefinitions(1).Height = New GridLength(0)
            ElseIf indx = -1 Then
                If grd_Complaints_1.RowDefinitions(1).Height = New GridLength(0) Then
                    set_Complaints_Btn(1, 0)
                Else
                    set_Complaints_Btn(1, 1)
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Set the current visit ([index]) record
    ''' </summary>
    Private Sub Set_Next_Record(ByVal index As Integer)
        ' The school number comes from the first one above zero, in this order: student, teacher,
        ' then the local school.
        cur_visit = Nothing
        cur_visit = visit_lst(index)

        If cur_stud.School_No > 0 Then
            cur_visit.School_No = cur_stud.School_No
        ElseIf cur_tchr.School_No > 0 Then
            cur_visit.School_No = cur_tchr.School_No
        Else
            cur_visit.School_No = Lcl_School.School_No
        End If

        ' visit_revno is updated before the med and procedure lists are refilled, and MedProcText
        ' later filters rows by this revision.
        visit_revno = cur_visit.Revision_No ' Update class variable

        Fill_MedsList()
        Dim md As New Visit_Med
        Set_MedsAdmined(md)

        Fill_ProcsList()
        Dim vp As New Visit_Proc
        Set_ProcsAdmined(vp)

        Update_DocsTab()
    End Sub
    Private Sub Set_Tab()
        ' prog_ctrl is set True while selections are made in code and restored to its previous
        ' value in Finally, even after an error.
        Dim holdpc As Boolean = prog_ctrl

        Try
            ' Leaving the Privacy tab is allowed only when OK2Proceed is True. Otherwise the
            ' Privacy tab is reselected and a beep sounds.
            If OK2Proceed = True OrElse tab_VisDtl.SelectedItem.Equals(tab_VisDtl_Privacy) Then
                Dim tab_Typ As String = CType(tab_VisDtl.SelectedItem, TabItem).Name

                ' Tabs are identified by TabItem.Name. Option Compare Text makes these comparisons
                ' case-insensitive.
                If tab_Typ = "tab_VisDtl_General" Then
                    Select Case vstr_typ
                        Case 0
                            DisplayInfo.Text = "Record general information about the student's visit to the clinic."
                        Case 1
                            DisplayInfo.Text = "Record general information about the teacher's visit to the clinic."
                        Case 2
                            DisplayInfo.Text = "Record general information about the administrative task."
                        Case 3
                            DisplayInfo.Text = "Record information for a visit template."
                        Case Else
                    End Select
                ElseIf tab_Typ = "tab_VisDtl_Assess" Then
                    flag_tabEntered = True
                    ' We need an "Assessments Tab" for Teachers, Admin Type of Sick-Lists:Subjectives item == 5
                    Select Case vstr_typ
                        Case 0
                            DisplayInfo.Text = "Record the nursing assessments that were made during the student's visit."
                            lv_Complaints_0.IsTabStop = True
                            prog_ctrl = True ' Make (or keep) this a program change
                            ' Clearing the selection first means the next assignment changes it,
                            ' even when the first item was already selected.
                            If lv_Complaints_0.SelectedIndex = 0 Then lv_Complaints_0.SelectedItem = Nothing
                            disp_SL_Objective(0).IsSelected = True
                            lv_Complaints_0.SelectedItem = disp_SL_Objective(0)
                            lv_Complaints_0.Focus()
                        Case 1
                            DisplayInfo.Text = "Record the nursing assessments that were made during the staff person's visit."
                            lv_Complaints_0.IsTabStop = True ' Use indx 0 so that space-bar/enter key clicks MOVE F to the next control
                            prog_ctrl = True ' Make (or keep) this a program change
                            If lv_Complaints_0.SelectedIndex = 0 Then lv_Complaints_0.SelectedItem = Nothing
                            disp_SL_Objective(0).IsSelected = True
                            lv_Complaints_0.SelectedItem = disp_SL_Objective(0)
                            lv_Complaints_0.Focus()
                        Case 2
                            DisplayInfo.Text = ""
                        Case 3
                            DisplayInfo.Text = "Record the nursing assessments applicable to the visit template."
                            txt_Student.Focus()
                        Case Else
                    End Select
                    ' For student and staff visits, selectSubTab picks an assessment page by
                    ' letter (V, F, G, P, I) and focuses its first field. Any other value focuses
                    ' the complaints list.
                    If vstr_typ < 2 Then
                        Select Case selectSubTab
                            Case "V"
                                tab_Assessments.SelectedItem = tabPg_Vitals
                                ' UpdateLayout runs before the focus calls so the newly selected
                                ' page's controls can take focus.
                                UpdateLayout() ' Needed so I can .Focus the following:
                                tabPg_Vitals.Focus()
                                txt_Temperature_0.Focus()
                            Case "F"
                                tab_Assessments.SelectedItem = tabPg_Flow
                                UpdateLayout()
                                tabPg_Flow.Focus()
                                txt_PeakFlow_0.Focus()
                            Case "G"
                                tab_Assessments.SelectedItem = tabPg_Gluco
                                UpdateLayout()
                                tabPg_Gluco.Focus()
                                txt_BloodSugar_0.Focus()
                            Case "P"
                                tab_Assessments.SelectedItem = tabPg_PO
                                UpdateLayout()
                                tabPg_PO.Focus()
                                txt_PulseOx_1.Focus()
                            Case "I"
                                tab_Assessments.SelectedItem = tabPg_Imp
                                UpdateLayout()
                                tabPg_Imp.Focus()
                                cmd_ImpairAssess.Focus()
                            Case Else
                                lv_Complaints_0.Focus()
                        End Select
                    End If
                ElseIf tab_Typ = "tab_VisDtl_Intervs" Then
                    flag_tabEntered = True
                    ' We need an "Interventions Tab" for Teachers, Admin Type of Sick-Lists:Subjectives item == 1
                    Select Case vstr_typ
                        Case 0
                            DisplayInfo.Text = "Record the interventions that were performed during the student's visit."
                            lv_Interventions.IsTabStop = True
                            prog_ctrl = True ' Make (or keep) this a program change
                            If lv_Interventions.SelectedIndex = 0 Then lv_Interventions.SelectedItem = Nothing
                            disp_SL_Interventions(0).IsSelected = True
                            lv_Interventions.SelectedItem = disp_SL_Interventions(0)
                            lv_Interventions.Focus()
                        Case 1
                            DisplayInfo.Text = "Record the interventions that were performed during the staff person's visit."
                            lv_Interventions.IsTabStop = True ' Use indx 0 so that space-bar/enter key clicks MOVE F to the next control
                            prog_ctrl = True ' Make (or keep) this a program change
                            If lv_Interventions.SelectedIndex = 0 Then lv_Interventions.SelectedItem = Nothing
                            disp_SL_Interventions(0).IsSelected = True
                            lv_Interventions.SelectedItem = disp_SL_Interventions(0)
                            lv_Interventions.Focus()
                        Case 2
                            DisplayInfo.Text = ""
                        Case 3
                            DisplayInfo.Text = "Record the interventions applicable to the visit template."
                            txt_Student.Focus()
                        Case Else
                    End Select
                ElseIf tab_Typ = "tab_VisDtl_Meds" Then
                    DisplayInfo.Text = "Record the medications and/or procedures that were administered during the student's visit."
                ElseIf tab_Typ = "tab_VisDtl_Documents" Then
                    DisplayInfo.Text = "A student's external documents are saved/reviewed on this tab."

                    Update_DocsTab()

                ElseIf tab_Typ = "tab_VisDtl_IHPs" Then
                    ' Without NIC-NOC, the IHPs tab sends the user back to the first tab.
                    If NA_Globals.UseNicNoc = True Then
                        DisplayInfo.Text = "Update any IHPs the student may have."
                    Else
                        DisplayInfo.Text = "NIC-NOC is not available."
                        tab_VisDtl.SelectedIndex = 0
                    End If
                ElseIf tab_Typ = "tab_VisDtl_Privacy" Then
                    DisplayInfo.Text = "Record for whom and why this record is being reviewed."
                Else
                    DisplayInfo.Text = ""

                End If

                SafeNativeMethods.Do_Events()
            Else
                tab_VisDtl.SelectedItem = tab_VisDtl_Privacy
                SoundBeep()
            End If

        Catch ex As Exception
            ' Errors are logged only when uiTrace is on and are otherwise swallowed.
            If uiTrace Then Logit.LogMulti("VisitDtl.Set_Tab: Error - " & ex.Message)
        Finally
            progctrl = False
            prog_ctrl = holdpc
        End Try
    End Sub
    Private Sub Set_TabTextWt_VD()
        ' The Meds tab is bold when any procedure is listed, or any medication dose has a MedType
        ' other than 2.
        If disp_ProcDtls.Count > 0 Then
            tab_VisDtl_Meds.FontWeight = Windows.FontWeights.Bold
        Else
            Dim InjectGiven As Boolean
            Dim medLstCnt As Integer = disp_MedDoses.Count - 1
            For ii = 0 To medLstCnt
                If disp_MedDoses(ii).MedType <> 2 Then
                    InjectGiven = True
                    Exit For
                End If
            Next
            If InjectGiven = True Then
                tab_VisDtl_Meds.FontWeight = Windows.FontWeights.Bold
            Else
                tab_VisDtl_Meds.FontWeight = Windows.FontWeights.Normal
            End If
        End If
        ' The Documents tab is bold only on student visits whose student has external documents.
        If vstr_typ = 0 Then
            If extDocsFor(cur_stud.Student_Key) = 0 Then
                tab_VisDtl_Documents.FontWeight = Windows.FontWeights.Normal
            Else
                tab_VisDtl_Documents.FontWeight = Windows.FontWeights.Bold
            End If
        Else
            tab_VisDtl_Documents.FontWeight = Windows.FontWeights.Normal
        End If
    End Sub
    Private Sub Set_TabTextWt_VDAssessments()
        Dim spType As String
        ' Uses four flag characters: position 0 for Blood Pressure (vitals), 1 for Asthma (flow),
        ' 2 for Diabetes (gluco) and 3 for Pulse Ox. Example: Asthma plus Pulse Ox gives " X X",
        ' so the Flow and PO tabs are bold.
        Dim blds As String = "    "
        Dim tmp As Integer = spcls_lst.Count - 1
        For ii = 0 To tmp
            spType = spcls_lst(ii).Visit_Type
            If spType = "Diabetes" Then
                blds = blds.Substring(0, 2) & "X" & blds.Substring(3, 1)
            ElseIf spType = "Asthma" Then
                blds = blds.Substring(0, 1) & "X" & blds.Substring(2, 2)
            ElseIf spType = "Blood Pressure" Then
                ' "Pulse", "Weight", "Respiration"
                blds = "X" & blds.Substring(1, 3)
            ElseIf spType = "Pulse Ox" Then
                blds = blds.Substring(0, 3) & "X"
            End If
        Next ii

        If blds.Substring(0, 1) = "X" Then
            tabPg_Vitals.FontWeight = Windows.FontWeights.Bold
        Else
            tabPg_Vitals.FontWeight = Windows.FontWeights.Normal
        End If
        If blds.Substring(1, 1) = "X" Then
            tabPg_Flow.FontWeight = Windows.FontWeights.Bold
        Else
            tabPg_Flow.FontWeight = Windows.FontWeights.Normal
        End If
        If blds.Substring(2, 1) = "X" Then
            tabPg_Gluco.FontWeight = Windows.FontWeights.Bold
        Else
            tabPg_Gluco.FontWeight = Windows.FontWeights.Normal
        End If
        If blds.Substring(3, 1) = "X" Then
            tabPg_PO.FontWeight = Windows.FontWeights.Bold
        Else
            tabPg_PO.FontWeight = Windows.FontWeights.Normal
        End If
        ' The impairment tab is bold when any impairment assessment exists.
        If impAss_lst.Count > 0 Then
            tabPg_Imp.FontWeight = Windows.FontWeights.Bold
        Else
            tabPg_Imp.FontWeight = Windows.FontWeights.Normal
        End If

    End Sub
    Private Sub Set4Cancel()
        'tweeked to handle the Cancel button w/o closing the form
        Dim holdSS As Boolean = StartUp_Shutdown
        ' StartUp_Shutdown is cleared while every modified flag is reset through the default
        ' indexed property, then restored. The student's "IHPz" flag is cleared as well.
        StartUp_Shutdown = False
        Me("All") = False
        StartUp_Shutdown = holdSS
        cur_stud.Modified("IHPz") = False
    End Sub
    ''' <summary>
    ''' Removes leading bracketed segments into lstPart and returns the rest in txtPart. Example:
    ''' "[a] [b] rest" gives lstPart {"a","b"} and txtPart "rest". lstPart is cleared first.
    ''' </summary>
    Private Sub Split_CombinedTxt(ByVal txt As String, ByRef txtPart As String, ByRef lstPart As List(Of String))
        Dim ndx As Integer
        Dim part As String
        Dim delim As String = CRLF.Substring(0, 1)
        lstPart.Clear()
        While txt.StartsWith("[") = True
            ' FindClosingParen returns the index of the matching "]" or -1. delim is the first
            ' character of CRLF.
            ndx = FindClosingParen(txt, 0, delim, "[]")
            ' With no match, only the "[" is dropped and the loop stops, so the rest of the text
            ' becomes txtPart.
            If ndx = -1 Then
                '' We have a problem here!  The \par[] is probably corrupted.
                ''  Exit this loop.
                If txt.Length > 1 Then
                    txt = txt.Substring(1).TrimStart
                Else
                    txt = ""
                End If
                Exit While
            End If
            part = txt.Substring(1, ndx - 1).Trim
            lstPart.Add(part)
            ' A segment that ends the text leaves txtPart empty: "[a]" gives lstPart {"a"} and
            ' txtPart "".
            If txt.Length > (ndx + 1) Then
                txt = txt.Substring(ndx + 1).TrimStart
            Else
                txt = ""
                Exit While
            End If
        End While

        txtPart = txt

    End Sub
End Class
