' Drives the student window's tab headers and tab switching. Set_TabTextWt_SI reads the current
' student (cur_stud), the global medication list and the database. It makes a tab header bold when
' that tab holds data, and colors it when something needs attention. tabSelect first validates
' edits on the tab being left, then refreshes those headers, rebuilds the print-report list for
' the new tab and fills that tab. ShowConflict reports database update conflicts to the user and
' the log. Option Compare Text makes string comparisons here, such as the IHP count check and the
' Select Case on tab names, case-insensitive text comparisons.
Option Compare Text

Imports System.Windows
Imports System.Windows.Controls
Imports NAV4_DBAcc
Imports NAV4_DBAcc.Acc_DB
Imports NAV4_DBAcc.clsGlobals
Imports NAV4_DBAcc.HourGlass
Imports NAV4_DBAcc.SharedFns
Imports NAV4_DBAcc.CntrlHelpers
Imports NAV4_DBAcc.SQLx_helper
Imports NAV4_DBAcc.Student
Imports DorvaLor
Imports System.Windows.Input

Partial Class StudentInfo
    Inherits System.Windows.Window


    ''' <summary>
    ''' Each tab gets two signals: FontWeight bold when the tab has content, and Foreground set to
    ''' brush_Error, brush_Required or brush_Acceptable when items need attention. Otherwise
    ''' Foreground is copied from tab_SI_General. Visits is always normal, and IHPs and Documents
    ''' need database lookups.
    ''' </summary>
    Private Sub Set_TabTextWt_SI()
        Dim Result As String
        Dim Num As Integer
        Dim retBool As Boolean

        If cur_stud.FullName.Length = 0 Then
            tab_SI_General.FontWeight = FontWeights.Normal
        Else
            tab_SI_General.FontWeight = FontWeights.Bold
        End If

        ' No contacts gives normal weight and two or more give bold without inspection. Exactly
        ' one contact counts only if at least one of the fields below holds non-blank text after
        ' trimming.
        If cur_stud.Contax.Count = 0 Then
            tab_SI_Contacts.FontWeight = FontWeights.Normal
        ElseIf cur_stud.Contax.Count = 1 Then
            Dim tmpCont = cur_stud.Contax(0).ContactData
            If tmpCont.First_Name.Trim.Length > 0 OrElse
                tmpCont.Address1.Trim.Length > 0 OrElse
                tmpCont.City.Trim.Length > 0 OrElse
                tmpCont.Zip.Trim.Length > 0 OrElse
                tmpCont.Notes.Trim.Length > 0 OrElse
                tmpCont.Home_Phone.Trim.Length > 0 OrElse
                tmpCont.Office_Phone.Trim.Length > 0 OrElse
                tmpCont.Cell_Phone.Trim.Length > 0 OrElse
                tmpCont.Email.Trim.Length > 0 OrElse
                tmpCont.Pager.Trim.Length > 0 Then
                tab_SI_Contacts.FontWeight = FontWeights.Bold
            Else
                tab_SI_Contacts.FontWeight = FontWeights.Normal
            End If
            tmpCont = Nothing
        Else
            tab_SI_Contacts.FontWeight = FontWeights.Bold
        End If

        ' retBool starts True and means "every active alert examined so far has a recent note".
        ' The foreground starts from the General tab's color and is only changed inside the loop.
        If cur_stud.Alertz2.CountAlerts() + cur_stud.Alertz2.CountAllergies() > 0 Then
            tab_SI_Alerts2.FontWeight = FontWeights.Bold
            tab_SI_Alerts2.Foreground = tab_SI_General.Foreground
            retBool = True
            ' Notes dated on or after this date count as recent.
            Dim StrtDt As Date = Get_RecentStartDate()

            For Ctr As Integer = 0 To cur_stud.Alertz2.Count - 1
                With cur_stud.Alertz2(Ctr)
                    If .isAlert() Then
                        ' An alert is active when its EndDate is before 1900, which is treated as
                        ' having no end date, or when it ends today or later. Any active alert
                        ' turns the header to brush_Error.
                        If .EndDate < #1/1/1900# OrElse .EndDate >= Date.Today Then
                            tab_SI_Alerts2.Foreground = brush_Error
                            ' The loop stops at the first active alert that has no notes, or whose
                            ' notes are all older than StrtDt. That leaves brush_Error in place
                            ' and retBool False.
                            If .Notes.Count > 0 Then
                                Dim tmpRet As Boolean = False
                                For Ctr2 As Integer = 0 To .Notes.Count - 1
                                    If .Notes(Ctr2).DateOfEntry >= StrtDt Then tmpRet = True : Exit For
                                Next
                                If Not tmpRet Then retBool = False : Exit For
                            Else
                                retBool = False
                                Exit For
                            End If

                        End If
                    End If
                End With
            Next
            ' The error color is downgraded only when every active alert had a recent note. For
            ' example, two active alerts each with a note after StrtDt give brush_Acceptable,
            ' while one with only old notes keeps brush_Error. With no active alerts the header
            ' keeps the General color.
            If retBool Then
                If tab_SI_Alerts2.Foreground.Equals(brush_Error) Then
                    tab_SI_Alerts2.Foreground = brush_Acceptable
                End If
            End If
        Else
            tab_SI_Alerts2.FontWeight = FontWeights.Normal
            tab_SI_Alerts2.Foreground = tab_SI_General.Foreground
        End If
        '###############################################################################################################################################
        If cur_stud.Medz.Count = 0 Then
            tab_SI_Medications.FontWeight = FontWeights.Normal
            tab_SI_Medications.Foreground = tab_SI_General.Foreground
        Else
            ' The header turns red if at least one medication is found in MedsLst_All, has a
            ' Prescription value other than 2, a non-blank Med_Code, a non-negative Med_Key and
            ' Active status. The search stops at the first match.
            retBool = False
            tab_SI_Medications.FontWeight = FontWeights.Bold
            For TmpInt2 As Integer = 0 To cur_stud.Medz.Count - 1
                With cur_stud.Medz(TmpInt2)
                    Num = MedsLst_All.Find_Index(.Med_Key)
                    ' A Med_Key that Find_Index cannot locate yields -1, and that medication is
                    ' skipped.
                    If Num > -1 Then
                        If MedsLst_All(Num).Prescription = 2 Then
                            Continue For
                        Else
                            If MedsLst_All(Num).Med_Code.Trim.Length > 0 AndAlso
                                .Med_Key > -1 AndAlso
                                .Status = Med_Status.Active Then
                                retBool = True
                                Exit For
                            End If
                        End If
                    End If
                End With
            Next
            If retBool Then
                tab_SI_Medications.Foreground = brush_Error
            Else
                tab_SI_Medications.Foreground = tab_SI_General.Foreground
            End If
        End If
        '###############################################################################################################################################
        If cur_stud.Procs.Count = 0 Then
            tab_SI_Procedures.FontWeight = FontWeights.Normal
            tab_SI_Procedures.Foreground = tab_SI_General.Foreground
        Else
            retBool = False
            tab_SI_Procedures.FontWeight = FontWeights.Bold
            For TmpInt2 As Integer = 0 To cur_stud.Procs.Count - 1
                With cur_stud.Procs(TmpInt2)
                    ' Procedures with a negative Proc_No, or whose looked-up name is blank after
                    ' trimming, are ignored.
                    If .Proc_No < 0 Then Continue For
                    Result = Get_Proc_Name(.Proc_No).Trim
                    If Result.Length > 0 Then
                        ' A ToDate before 1900 is treated as open-ended and flags the tab at once.
                        If .ToDate < #1/1/1900# Then
                            retBool = True
                            Exit For
                        End If
                        ' Otherwise the procedure flags the tab only if it ends today or later, as
                        ' well as on or after the recent start date.
                        If .ToDate >= Get_RecentStartDate() AndAlso .ToDate >= Date.Today Then
                            retBool = True
                            Exit For
                        End If
                    End If
                End With
            Next
            If retBool Then
                tab_SI_Procedures.Foreground = brush_Error
            Else
                tab_SI_Procedures.Foreground = tab_SI_General.Foreground
            End If
        End If
        '###############################################################################################################################################
        If cur_stud.Immunz.Count = 0 Then
            tab_SI_Immunizations.FontWeight = FontWeights.Normal
            tab_SI_Immunizations.Foreground = tab_SI_General.Foreground
        Else
            Dim SomeDue As Boolean = False
            Dim hasExemption As Boolean = False
            Dim hasNonComp As Boolean = False
            tab_SI_Immunizations.FontWeight = FontWeights.Bold
            ' The three flags are read after Load returns. Non-compliance outranks due vaccines,
            ' and hasExemption does not affect the color.
            disp_Imms.Load(cur_stud, Date.Today, ImmNotes, SomeDue, hasExemption, hasNonComp)
            ' hasNonComp takes priority over SomeDue, so brush_Error wins over brush_Required.
            If hasNonComp Then
                tab_SI_Immunizations.Foreground = brush_Error
            ElseIf SomeDue Then
                tab_SI_Immunizations.Foreground = brush_Required
            Else
                tab_SI_Immunizations.Foreground = tab_SI_General.Foreground
            End If
        End If
        '###############################################################################################################################################
        If cur_stud.Screenz.Count = 0 Then
            tab_SI_Screenings.FontWeight = FontWeights.Normal
            tab_SI_Screenings.Foreground = tab_SI_General.Foreground
        Else
            retBool = False
            tab_SI_Screenings.FontWeight = FontWeights.Bold
            For TmpInt2 As Integer = 0 To cur_stud.Screenz.Count - 1
                With cur_stud.Screenz(TmpInt2)
                    ' A single incomplete screening is enough to turn the header red.
                    If Not .Completed Then
                        retBool = True
                        Exit For
                    End If
                End With
            Next
            If retBool Then
                tab_SI_Screenings.Foreground = brush_Error
            Else
                tab_SI_Screenings.Foreground = tab_SI_General.Foreground
            End If
        End If

        tab_SI_Visits.FontWeight = FontWeights.Normal

        ' The student key is numeric, so it is appended directly into the count query.
        Result = "Select Count(*) From IHPs Where Student_Key = " & cur_stud.Student_Key.ToString
        Result = DB_Access.ScalarResult(NA_Globals.DBType, Result)
        ' This is a text comparison of the returned count. "0" gives normal weight, while "3" or
        ' "12" sort after "0" and give bold.
        If Result > "0" Then
            tab_SI_IHPs.FontWeight = FontWeights.Bold
        Else
            tab_SI_IHPs.FontWeight = FontWeights.Normal
        End If

        ' External documents are only counted for positive student keys. A key of zero or below
        ' always shows normal weight.
        If cur_stud.Student_Key > 0 Then
            If extDocsFor(cur_stud.Student_Key) = 0 Then
                tab_SI_Documents.FontWeight = FontWeights.Normal
            Else
                tab_SI_Documents.FontWeight = FontWeights.Bold
            End If
        Else
            tab_SI_Documents.FontWeight = FontWeights.Normal
        End If
    End Sub

    ''' <summary>
    ''' Only the first conflicting table is described, naming the table, the student, and the login,
    ''' initials and time of the earlier update. The message is shown and logged together with
    ''' srcLoc. An empty list produces only a generic log line with the student key and no message
    ''' box.
    ''' </summary>
    Private Sub ShowConflict(ByRef tblsUpdated As TablesUpdated,
                                 ByRef stdnt As Student, srcLoc As String)

        If tblsUpdated.Count > 0 Then
            Dim Msg As String
            With tblsUpdated(0)
                Msg = "Update Conflict In table " & .TableName
                Msg &= CRLF & "Student: " & stdnt.FullName & " [School = " & stdnt.School_No.ToString & "; ID=" & stdnt.Student_ID & "]"
                Msg &= CRLF & "Previously updated by " & .SQL_Login & " (" & .Initials & ") at " &
                    .UpdatedOn.ToString("MM/dd/yy hh:mm:ss tt")
                Msg &= CRLF & "This record cannot be updated."
                Msg &= CRLF & "Please reload the data and make your changes again."
            End With

            ShowMsg(Msg, "Database Update Conflict")
            Logit.LogMulti(Msg & CRLF & "Location: " & srcLoc)
        Else
            Logit.LogMulti(srcLoc & ": Unknown  Table Conflict error, student " & stdnt.Student_Key.ToString & ".")
        End If
    End Sub
    ''' <summary>
    ''' True when the student combo's selected text is non-blank. Any exception while reading it is
    ''' treated as no selection.
    ''' </summary>
    Private Function StudentSelected() As Boolean
        Try
            Return (Get_cbo_SelectedText(cbo_Students).Trim.Length > 0)
        Catch ex As Exception
            Return False
        End Try
    End Function

    '###############################################################################################################################
    Private Sub tabSelect()
        ' Static locals keep their values between calls. locked makes any nested call return
        ' immediately while one is running, including a call that may arise from resetting
        ' tab_SI.SelectedItem below. lastTab remembers the tab that was shown before this
        ' selection.
        Static locked As Boolean
        Static lastTab As TabItem
        Dim printItem As String = ""

        If locked Then Exit Sub
        Try
            locked = True
            inProc.ProgStart()

            Dim tab_3Select = CType(tab_SI.SelectedItem, TabItem)
            ' Exit Sub inside the Try still runs the Finally block, so the cursor, progress
            ' indicator and lock are always reset.
            If tab_3Select Is Nothing Then Exit Sub

            ' On the first call the General tab is treated as the previous tab.
            If lastTab Is Nothing Then lastTab = tab_SI_General
            PrevTab = lastTab

            ' Leaving Medications, Procedures or IHPs runs that tab's check first. On failure the
            ' old tab is reselected, pending messages are pumped, and the method returns. lastTab
            ' is not updated, so the same tab is checked again on the next switch.
            If PrevTab.Equals(tab_SI_Medications) Then
                If uiTrace Then Logit.LogMulti("StudentInfo:tabselect-Checking Meds")

                If Not ChkMed(True) Then
                    tab_SI.SelectedItem = tab_SI_Medications
                    SafeNativeMethods.Do_Events()
                    Exit Sub
                End If

            ElseIf PrevTab.Equals(tab_SI_Procedures) Then
                If Not ChkProc(True) Then
                    tab_SI.SelectedItem = tab_SI_Procedures
                    SafeNativeMethods.Do_Events()
                    Exit Sub
                End If

            ElseIf PrevTab.Equals(tab_SI_IHPs) Then
                Dim ShoMsg As Boolean = True
                If Not ChkIHP(ShoMsg) Then
                    tab_SI.SelectedItem = tab_SI_IHPs
                    SafeNativeMethods.Do_Events()
                    Exit Sub
                End If

            ElseIf PrevTab.Equals(tab_SI_Screenings) Then
                ' Leaving Screenings resets the screening type to "None" before the headers are
                ' refreshed.
                Set_ScreeningType("None")
            End If

            ' Header styles are recomputed on every successful tab switch, so edits made on the
            ' previous tab show up right away.
            Set_TabTextWt_SI()

            cbo_PrintList.Items.Clear()

            ' Tab names are matched as text. A tab whose name is not listed gets an empty print
            ' list but is still filled.
            Dim tmpTab As String = tab_3Select.Name

            Select tmpTab
                Case "tab_SI_General"
                    Add_cbo_Item(cbo_PrintList, "<Select Student Report>", True)
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "Student")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "Student_Sub1")

                    DisplayInfo.Text = "General information about the student is added on this tab."

                Case "tab_SI_Contacts"
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "Contacts")
                    ' Contacts has no placeholder entry, so index 0 selects the first report added
                    ' for it.
                    cbo_PrintList.SelectedIndex = 0

                    DisplayInfo.Text = "All contact information is added on this tab."
                    ' When relation option 0 or 1 is checked and the name box is blank, the name
                    ' is prefilled with the student's last name.
                    If opt_Relation_0.IsChecked OrElse opt_Relation_1.IsChecked Then
                        If txt_RelName_0.Text.Trim.Length = 0 AndAlso Not (cur_stud Is Nothing) Then
                            txt_RelName_0.Text = cur_stud.Last_Name
                        End If
                    End If

                Case "tab_SI_Visits"

                    Add_cbo_Item(cbo_PrintList, "<Select Visit Report>", True)
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "Visit_Dtl")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "Visit_Hist")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "Visit_Mid")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "Visit_Sumry")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "Interventions")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "MedCodeVisit_Sumry")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "MedCodes")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "Diabetes")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "Asthma")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "BloodPress")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "PulseOx")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "Output")

                    DisplayInfo.Text = "Visits to the clinic are presented on this tab."

                Case "tab_SI_Medications"
                    Add_cbo_Item(cbo_PrintList, "<Select Medication Report>", True)
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "StudMedsLst")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "MedsLst")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "MedsLstYear")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "MedsLstHist")

                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "MedCntAudit")

                    DisplayInfo.Text = "A student's medications are added on this tab."

                Case "tab_SI_Alerts2"
                    Add_cbo_Item(cbo_PrintList, "<Select Alert Report>", True)
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "AAI")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "AASumry")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "AllergySumry")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "GenAlert")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "Comments")

                    DisplayInfo.Text = "Alerts, allergies, and health history are added on this tab."

                Case "tab_SI_Immunizations"
                    Add_cbo_Item(cbo_PrintList, "<Select Immunization Report>", True)
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "Immunz")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "ImmNonCompStuds", "", "Non-Compl. Vaccines")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "ImmsLabel")

                    DisplayInfo.Text = "The student's immunization record is maintained on this tab."

                Case "tab_SI_Screenings"
                    Add_cbo_Item(cbo_PrintList, "<Select Screening Report>", True)

                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "Screenings*")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "ScreeningsEval*")

                    ' The remaining screening reports receive the current screening type's name,
                    ' so they are scoped to that type.
                    printItem = Get_ScreenTypeName(Get_ScreenTypeNum())
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "Screenings", printItem)
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "ScrnAbnOther", printItem)
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "ScrnRefer", printItem)

                    ' The height/weight sub-tab offers the BMI chart in place of the
                    ' other-failures report.
                    If Not tab_Scr.SelectedItem Is Nothing AndAlso
                        CType(tab_Scr.SelectedItem, TabItem).Name = Tab_Scr_HtWt.Name Then
                        PrtList.Put2Cbo(cbo_PrintList, tmpTab, "ChartHTWT_BMI")
                    Else
                        PrtList.Put2Cbo(cbo_PrintList, tmpTab, "ScrnFailOther", printItem)
                    End If
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "ScrnReferAll", printItem)

                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "ScrnMissed", printItem)

                    DisplayInfo.Text = "Screening information is presented on this tab."

                Case "tab_SI_Procedures"
                    Add_cbo_Item(cbo_PrintList, "<Select Procedure Report>", True)
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "StudProcsLst")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "ProcsLst")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "ProcsLstYear")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "ProcsLstHist")

                    DisplayInfo.Text = "A student's procedures are added/reviewed on this tab."

                Case "tab_SI_Comments"
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "Comments")
                    cbo_PrintList.SelectedIndex = 0

                    DisplayInfo.Text = "Comments about a student's are added on this tab."
                Case "tab_SI_IHPs"
                    Add_cbo_Item(cbo_PrintList, "<Select IHP/EAP Report>", True)
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "IHPs")
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "IHPsSumry")
                    ' The EAP entry is added directly rather than through PrtList.
                    Add_cbo_Item(cbo_PrintList, "EAP Report", False)
                    cbo_PrintList.SelectedIndex = 0

                    DisplayInfo.Text = "A student's IHPs/EAPs are added/reviewed on this tab."

                Case "tab_SI_Documents"
                    Add_cbo_Item(cbo_PrintList, "<Select Documents Report>", True)
                    PrtList.Put2Cbo(cbo_PrintList, tmpTab, "DocsSumry")
                    DisplayInfo.Text = "A student's external documents are saved/reviewed on this tab."

                    ' The Documents tab refreshes its list every time it is selected.
                    Update_DocsTab()
            End Select

            ' The tab's contents are loaded after its print list is built. Focus moves off the
            ' student combo to the print button so the combo does not keep focus.
            Fill_Tab(tab_3Select)
            If cbo_Students.IsFocused Then
                cmd_Print.Focus()
            End If
            ' lastTab is recorded only when the switch completes, and the next call uses it as the
            ' tab to validate.
            lastTab = tab_3Select

        Catch ex As Exception
            ' The error handler logs a notice and decides whether the exception is rethrown. The
            ' Finally block below runs in either case.
            rethrow = errhdlr.HandleError(Error_Handler.ErrActions.LogNotice, 235375, "Error displaying tab information.", ex, "No remedy is available.", "StudentInfo:tabSelect")
            If rethrow Then Throw
        Finally
            Cursor = Cursors.Arrow
            inProc.ProgStop()
            locked = False
        End Try

    End Sub
    '###############################################################################################################################
End Class
