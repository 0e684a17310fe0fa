' Loads a student's procedure records into the procedures part of the StudentInfo window.
' Fill_ProcsDtl filters the student's Procs by procedure number and by how recently each record
' ended, binds the result to dg_Procs, selects a row and sets the change and add buttons.
' Fill_Proc_Data copies the current procedure's fields into the detail controls, mapping its
' generic TextFld and BoolFld slots onto auxiliary controls differently for each procedure number.
' Both set the shared prog_ctrl flag while they change controls and then put back the value it had
' before. Option Compare Text makes = comparisons between strings in this file case-insensitive.
Option Compare Text

Imports System.Data.Common
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports NA_rtfEditor
Imports DorvaLor

Partial Public Class StudentInfo
    Inherits Window

    ''' <summary>
    ''' Fills the procedure detail controls from the record returned by Get_CurrentProcedure: first
    ''' the fields every procedure has, then the procedure-specific slots.
    ''' </summary>
    Private Sub Fill_Proc_Data()
        ' Keeps the caller's flag so the Finally restores it rather than clearing it, and a nested
        ' call made while it was already True leaves it True.
        Dim in_prog_ctrl_on As Boolean = prog_ctrl

        Try
            prog_ctrl = True
            Dim newKy As Integer
            Dim perf1 As String

            With Get_CurrentProcedure()
                ' Get_cbo_index turns a stored value into a combo position, and the lookups below
                ' treat -1 as no match.
                cbo_Procedure.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_Procedure, .Proc_No)
                Generic.Set_NurseInitials(cbo_ProcPerformer_1, NA_Users, cur_stud.School_No, .Primary_Performer)
                Generic.Set_NurseInitials(cbo_ProcPerformer_2, NA_Users, cur_stud.School_No, .Backup_Performer)

                ' A non-blank location with no matching item is kept by selecting the Other item
                ' and showing the raw text in txt_ProcLocn. For example, a stored "Gym bench" with
                ' no list item shows as Other plus that text. A blank value with no match leaves
                ' the combo at -1 and the text box hidden.
                newKy = CntrlHelpers.Get_cbo_index(cbo_ProcLocn, .Location, False, "", True)
                If newKy = -1 AndAlso .Location.Trim.Length > 0 Then
                    cbo_ProcLocn.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcLocn, "Other", False, "", True)
                    txt_ProcLocn.Text = .Location
                    txt_ProcLocn.Visibility = Visibility.Visible
                Else
                    cbo_ProcLocn.SelectedIndex = newKy
                    txt_ProcLocn.Visibility = Visibility.Collapsed
                End If

                ' Same Other fallback for the supplies location, using txt_ProcSupplies for the
                ' unmatched text.
                newKy = CntrlHelpers.Get_cbo_index(cbo_ProcSupplies, .Supplies_Location, False, "", True)
                If newKy = -1 AndAlso .Supplies_Location.Trim.Length > 0 Then
                    cbo_ProcSupplies.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcSupplies, "Other", False, "", True)
                    txt_ProcSupplies.Text = .Supplies_Location
                    txt_ProcSupplies.Visibility = Visibility.Visible
                Else
                    cbo_ProcSupplies.SelectedIndex = newKy
                    txt_ProcSupplies.Visibility = Visibility.Collapsed
                End If

                ' SelfCare has no Other fallback, so an unmatched value just leaves the combo
                ' unselected.
                newKy = CntrlHelpers.Get_cbo_index(cbo_ProcSelfCare, .SelfCare, False, "", True)
                cbo_ProcSelfCare.SelectedIndex = newKy

                chk_ProcParentPerm.IsChecked = .Parent_PermOnFile
                chk_ProcMedOrders.IsChecked = .Med_OrdersOnFile
                chk_LatexAllergy.IsChecked = .Latex_Allergy
                chk_SHARS_Proc.IsChecked = .SHARS_Reimb
                txt_ProcNotes.Text = .Notes

                ' Order matters: the auxiliary controls are reset and set up for .Proc_No before
                ' the per-procedure values below are written into them.
                Clear_AuxProcCntrls()
                Set_AuxProcCntrls(.Proc_No)

                ' Each procedure number keeps its details in the same generic TextFld and BoolFld
                ' slots with its own meaning, so the mapping from slot to control differs per
                ' case. Numbers with no case, such as 2 or 8, get only the common fields set
                ' above.
                Select Case .Proc_No
                    Case 1  'Bedwetting
                        'Choose all that apply
                        CntrlHelpers.Set_lst_Selections(lst_ProcLst, .TextFld1)
                        '   Use student's Embrace Devc
                        cbo_ProcCbo_0.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_0, .TextFld2, False)
                        'Schedule Type
                        cbo_ProcCbo_3.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_3, .TextFld5, False)
                        'Use student's Chxbx2
                        chk_Procchk_0.IsChecked = .BoolFld1
                        'Use student's Chxbx3
                        chk_Procchk_1.IsChecked = .BoolFld2
                        'Random Times or Fixed Times
                        chk_Procchk_2.IsChecked = .BoolFld3

                    Case 3  'g tube inserted
                        'Choose all that apply
                        CntrlHelpers.Set_lst_Selections(lst_ProcLst, .TextFld1)
                        '   Use student's G Tube
                        cbo_ProcCbo_0.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_0, .TextFld2, False)
                        'GTube Balloon Size
                        txt_ProcTxt_0.Text = .TextFld7.Trim
                        'Time Q 4 Venting:  #hrs
                        perf1 = .TextFld3.Trim
                        ' Splits a stored "number then unit" value. The leading part returned by
                        ' GetLeadingNos goes in the text box, and the text after that many
                        ' characters, trimmed, is matched in the unit combo. For example, "4
                        ' hours" gives "4" and "hours".
                        txt_ProcTxt_1.Text = Share_Rpts.GetLeadingNos(perf1)
                        perf1 = (perf1 & " ").Substring(txt_ProcTxt_1.Text.Length).Trim
                        '   Time unit (hours)
                        cbo_ProcCbo_1.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_1, perf1, False)
                        'Flush Q # Hrs
                        perf1 = .TextFld4.Trim
                        ' Same number and unit split, here for the flush interval from TextFld4.
                        txt_ProcTxt_2.Text = Share_Rpts.GetLeadingNos(perf1)
                        perf1 = (perf1 & " ").Substring(txt_ProcTxt_2.Text.Length).Trim
                        '   Time unit (hours)
                        cbo_ProcCbo_2.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_2, perf1, False)
                        'Flush Size
                        cbo_ProcCbo_3.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_3, .TextFld5, False)
                        'GTube Check Distance Q # Hrs
                        perf1 = .TextFld6.Trim
                        ' Same split for the tube-distance check interval from TextFld6.
                        txt_ProcTxt_3.Text = Share_Rpts.GetLeadingNos(perf1)
                        perf1 = (perf1 & " ").Substring(txt_ProcTxt_3.Text.Length).Trim
                        '   Time unit (hours)
                        cbo_ProcCbo_4.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_4, perf1, False)
                        'Indicate distance
                        chk_Procchk_0.IsChecked = .BoolFld1

                    ' Catheterization uses only the type combo and the list selections.
                    Case 4  'catheterized
                        'Type of Cath
                        cbo_ProcCbo_0.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_0, .TextFld2, False)
                        'Indications for Cath
                        CntrlHelpers.Set_lst_Selections(lst_ProcLst, .TextFld1)

                    Case 5  'tracheostomy suctioning
                        'Type of Cath
                        cbo_ProcCbo_0.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_0, .TextFld2, False)
                        ' TextFld3 and TextFld4 go straight into the text boxes with no number and
                        ' unit split.
                        txt_ProcTxt_1.Text = .TextFld3
                        txt_ProcTxt_2.Text = .TextFld4
                        chk_Procchk_0.IsChecked = .BoolFld1
                        'Supplies required to be supplied by School
                        cbo_ProcCbo_3.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_3, .TextFld5, False)

                    Case 6  'oxygen provided
                        txt_ProcTxt_1.Text = .TextFld3
                        'Manner Administered
                        CntrlHelpers.Set_lst_Selections(lst_ProcLst, .TextFld1)
                        ' Oxygen fills txt_ProcTxt_0 from TextFld2, after the list selections from
                        ' TextFld1.
                        txt_ProcTxt_0.Text = .TextFld2

                    Case 7  'pressure relieving mattress provided
                        'Use student's PRM
                        CntrlHelpers.Set_lst_Selections(lst_ProcLst, .TextFld1)
                        'Indicate size
                        cbo_ProcCbo_0.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_0, .TextFld2, False)
                        'Indicate daily check
                        cbo_ProcCbo_3.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_3, .TextFld5, False)
                        'Use as modesty drape
                        chk_Procchk_0.IsChecked = .BoolFld1

                    Case 9  'suprapubic catheter
                        'Indicate suprapubic cath size
                        cbo_ProcCbo_0.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_0, .TextFld1, False)
                        chk_Procchk_0.IsChecked = .BoolFld1
                        chk_Procchk_1.IsChecked = .BoolFld2
                        txt_ProcTxt_0.Text = .TextFld2
                        txt_ProcTxt_1.Text = .TextFld3

                    Case 10 'Tube Feeding
                        ' Tube Feeding keeps its list selections in TextFld7, not TextFld1, and
                        ' the interval and its unit arrive as two separate plain text fields.
                        CntrlHelpers.Set_lst_Selections(lst_ProcLst, .TextFld7)
                        'switch to "use student's G Tube"
                        cbo_ProcCbo_0.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_0, .TextFld6, False)
                        'show venting unit/type
                        chk_Procchk_0.IsChecked = .BoolFld1
                        'GTube Balloon Size
                        txt_ProcTxt_0.Text = .TextFld2
                        'indicate Body Location of tube
                        txt_ProcTxt_1.Text = .TextFld4
                        'indicate unit/type med button is accessed
                        txt_ProcTxt_2.Text = .TextFld5
                        '   # hours if tube fed/meds given q __ hours
                        txt_ProcTxt_3.Text = .TextFld1
                        'Time unit (hours)
                        txt_ProcTxt_4.Text = .TextFld3

                    Case 11 'Transport
                        'Consistent with IEP
                        CntrlHelpers.Set_lst_Selections(lst_ProcLst, .TextFld1)
                        '   Signature on request
                        cbo_ProcCbo_0.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_0, .TextFld2, False)
                        'Supplies required to be supplied by School
                        cbo_ProcCbo_3.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_3, .TextFld5, False)

                    Case 12 'Urinary Cath
                        'Consistent with IEP
                        CntrlHelpers.Set_lst_Selections(lst_ProcLst, .TextFld1)
                        '   Signature on request
                        cbo_ProcCbo_0.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_0, .TextFld2, False)
                        'Supplies required to be supplied by School
                        cbo_ProcCbo_3.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_3, .TextFld5, False)
                        chk_Procchk_0.IsChecked = .BoolFld1

                    Case 13 'Orajel
                        CntrlHelpers.Set_lst_Selections(lst_ProcLst, .TextFld1)
                        chk_Procchk_0.IsChecked = .BoolFld1

                    Case 14 'Give Meds
                        'Type of med admin
                        cbo_ProcCbo_0.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_0, .TextFld1, False)
                        txt_ProcTxt_0.Text = .TextFld2
                        txt_ProcTxt_1.Text = .TextFld3

                    Case 15 'CPAP
                        'unit/unit type
                        cbo_ProcCbo_0.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_0, .TextFld1, False)
                        txt_ProcTxt_1.Text = .TextFld2.Trim
                        'Indicate CPAP Setting
                        cbo_ProcCbo_2.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_2, .TextFld3.Trim, False)
                        txt_ProcTxt_3.Text = .TextFld4.Trim
                        cbo_ProcCbo_3.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_3, .TextFld5.Trim, False)
                        chk_Procchk_0.IsChecked = .BoolFld1
                        chk_Procchk_1.IsChecked = .BoolFld2

                    Case 16 'foley changing
                        cbo_ProcCbo_0.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_0, .TextFld2, False)
                        cbo_ProcCbo_3.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_3, .TextFld5, False)

                    Case 17 'MIC-KEY Button Changing
                        cbo_ProcCbo_0.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_0, .TextFld2, False)
                        cbo_ProcCbo_3.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_3, .TextFld5, False)

                    Case 20 'CVI Policy
                        ' CVI Policy reverses the usual layout: its combos come from TextFld3 and
                        ' TextFld4 and its text boxes from TextFld1 and TextFld2.
                        cbo_ProcCbo_0.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_0, .TextFld3, False)
                        cbo_ProcCbo_3.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_3, .TextFld4, False)
                        chk_Procchk_0.IsChecked = .BoolFld1
                        chk_Procchk_1.IsChecked = .BoolFld2
                        txt_ProcTxt_0.Text = .TextFld1.Trim
                        txt_ProcTxt_1.Text = .TextFld2.Trim

                    Case 22 'Blood or urine ketone testing
                        cbo_ProcCbo_0.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_0, .TextFld2, False)
                        ' The list items depend on the test type, so the matching INI list is
                        ' loaded before the saved selections are applied. Any other type empties
                        ' the list, so the selections in TextFld1 then match nothing.
                        If .TextFld2.ToUpper = "URINE" Then
                            CntrlHelpers.lst_Load_from_INI(INILists.GetSource("Ketone_Urine"), lst_ProcLst, "Ketone_Urine", False)
                        ElseIf .TextFld2.ToUpper = "BLOOD" Then
                            CntrlHelpers.lst_Load_from_INI(INILists.GetSource("Ketone_Blood"), lst_ProcLst, "Ketone_Blood", False)
                        Else
                            lst_ProcLst.Items.Clear()
                        End If
                        CntrlHelpers.Set_lst_Selections(lst_ProcLst, .TextFld1)
                        chk_Procchk_0.IsChecked = .BoolFld1 'Kit on hand
                        txt_ProcTxt_0.Text = .TextFld3.Trim 'Written instr on file

                    Case 23 'Nebulizer admin
                        'Consistent with IEP
                        CntrlHelpers.Set_lst_Selections(lst_ProcLst, .TextFld1)
                        'Supplies required to be supplied by School
                        cbo_ProcCbo_3.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_3, .TextFld5, False)
                        'amount of time student will need Nebulizer treatment (except for time required for medication admin)
                        perf1 = .TextFld6.Trim
                        ' Same number and unit split for the nebulizer treatment time, for example
                        ' "15 minutes" giving "15" and "minutes".
                        txt_ProcTxt_3.Text = Share_Rpts.GetLeadingNos(perf1)
                        perf1 = (perf1 & " ").Substring(txt_ProcTxt_3.Text.Length).Trim
                        '   Time unit (minutes)
                        cbo_ProcCbo_4.SelectedIndex = CntrlHelpers.Get_cbo_index(cbo_ProcCbo_4, perf1, False)
                        'NOT USED - Medication(s) that requires Nebulizer administration

                    Case 24 'Surgical Site Dressing Change
                        'NOT USED - Name of Surgeon

                End Select

            End With

        Catch ex As Exception
            ' The error is logged and not rethrown, so controls filled before the failure keep
            ' their new values.
            Share_Rpts.Put2LogFile("StudentInfo.Fill_Proc_Data: Error - " & ex.Message)
        Finally
            ' Restores the caller's flag whether the fill succeeded or not.
            prog_ctrl = in_prog_ctrl_on
        End Try

        ' Runs after the flag is restored, outside the Try, so an error here is not caught by this
        ' method.
        SafeNativeMethods.Do_Events()

    End Sub

    ''' <summary>
    ''' Rebuilds the grid of the student's records for procedure procKy under the current show
    ''' filter, then selects a row and fills the details.
    ''' </summary>
    Private Sub Fill_ProcsDtl(ByVal procKy As Short, ByVal seqNo As Integer)
        Dim locn As Integer
        Dim ix As Integer
        Dim chk_recnt As Integer
        Dim dispInList As Boolean
        Dim pre_ck_val As Boolean = prog_ctrl
        Try

            prog_ctrl = True

            locn = -1

            ix = -1
            If procKy = 0 Then locn = 0
            ' With no filter chosen, defaults to the first entry (active only) so the filter
            ' Select Case below always has a defined choice.
            If cbo_ShowProcs.SelectedIndex = -1 Then cbo_ShowProcs.SelectedIndex = 0

        Catch ex As Exception
            If uiTrace Then Logit.LogMulti("StudentInfo.Fill_ProcsDtl: Error(0) - " & ex.Message)
        Finally
            prog_ctrl = pre_ck_val
        End Try

        disp_ProcDtls.Clear()
        For ct As Integer = 0 To cur_stud.Procs.Count - 1
            With cur_stud.Procs(ct)
                ' Classifies each record by its end date. A ToDate before 1/3/1900 counts as
                ' having no end and is active (2). An end before the recent start date is old (0),
                ' an end before today is recent (1), and today or later is active (2). For
                ' example, a record that ended yesterday, after the recent start date, gets 1 and
                ' shows under filter 1 or 2 but not 0.
                If .Proc_No = procKy Then
                    'Is it old, since ended?
                    If .ToDate < #1/3/1900# Then
                        chk_recnt = 2
                    ElseIf .ToDate < SharedFns.Get_RecentStartDate() Then
                        chk_recnt = 0
                    ElseIf .ToDate < Date.Today Then
                        chk_recnt = 1
                    Else
                        chk_recnt = 2
                    End If

                    Select Case cbo_ShowProcs.SelectedIndex
                        Case 0 'Active only
                            dispInList = (chk_recnt = 2)
                        Case 1 'Active and Recent
                            dispInList = (chk_recnt <> 0)
                        Case Else 'Active, recent and Old
                            dispInList = True
                    End Select

                Else
                    ' Records for other procedure numbers are never listed.
                    dispInList = False
                End If

                ' Each kept record is wrapped in a dispProcDtl built from the same Procs entry.
                If dispInList Then disp_ProcDtls.Add(New dispProcDtl(cur_stud.Procs(ct)))

            End With

        Next

        ' Ordering happens before binding, so row positions used below refer to the sorted order.
        disp_ProcDtls.PresentationOrder()
        locn = 0
        If locn = -1 Then
            If procKy = 0 AndAlso disp_ProcDtls.Count > 0 Then
                locn = 0
            Else

                ix = disp_ProcDtls.FindIndex(procKy, -1)
            End If

        End If

        ' Clearing ItemsSource first makes the grid rebind even though the same list object is
        ' assigned again, so the rebuilt contents appear.
        dg_Procs.ItemsSource = Nothing
        dg_Procs.ItemsSource = disp_ProcDtls

        'Move the fill here, so that location is filled before the scroll to - else infinite cycle
        Try
            prog_ctrl = True
            ' The location and scroll calls run with prog_ctrl set, and it is restored in the
            ' Finally even if one of them throws.
            Set_Access_Procs(False)

            ' Selects the chosen row through dg_Procs_LocationSet before scrolling to it.
            ' Fill_Proc_Data runs here only when lv_ProcsList has items and cbo_Procedure has no
            ' selection.
            If locn > -1 And locn < disp_Procs.Count Then
                dg_Procs_LocationSet(disp_ProcDtls(locn), 0)
                If lv_ProcsList.Items.Count > 0 AndAlso cbo_Procedure.SelectedIndex = -1 Then Fill_Proc_Data()
                dg_Procs.ScrollIntoView(dg_Procs.Items(locn))
            ElseIf ix > -1 And ix < disp_Procs.Count Then
                dg_Procs_LocationSet(disp_ProcDtls(ix), 0)
                dg_Procs.ScrollIntoView(dg_Procs.Items(ix))

            ElseIf disp_Procs.Count > 0 Then
                dg_Procs_LocationSet(disp_ProcDtls(0), 0)
                dg_Procs.ScrollIntoView(dg_Procs.Items(0))

            Else
                ' With no rows to show, the detail controls are still refilled from whatever
                ' Get_CurrentProcedure returns.
                Fill_Proc_Data()

            End If

        Catch ex As Exception
            If uiTrace Then Logit.LogMulti("StudentInfo.Fill_ProcsDtl: Error - " & ex.Message)

        Finally
            prog_ctrl = pre_ck_val

        End Try

        ' The change button shows only when changes are allowed and the grid has at least one row.
        If Not OK2ChangeProcs() OrElse dg_Procs.Items.Count < 1 Then
            cmd_ProcChg.Visibility = Visibility.Collapsed
            ' The add button is shown only when changes are allowed and the grid is empty. If
            ' changes are not allowed, its visibility is left as it was.
            If OK2ChangeProcs() AndAlso dg_Procs.Items.Count = 0 Then _
                cmd_ProcAdd.Visibility = Visibility.Visible
        Else
            cmd_ProcChg.Visibility = Visibility.Visible
        End If

    End Sub

    ''' <summary>
    ''' Delegates to the one-argument overload, passing 0.
    ''' </summary>
    Private Sub Fill_Procslv()

        Fill_Procslv(0)

    End Sub

End Class
