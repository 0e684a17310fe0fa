' Handles two buttons of the visit detail window: saving the current visit as a reusable template,
' and producing a clinic-visit form letter. The template save picks a school number and derives a
' template code. It stores the template through FormLetters.Update, then selects the matching
' entry in cbo_Templates. The print handler either builds a new notice from the letter text in
' rtb_Msg or reprints one already sent; a new notice has its placeholders filled from cur_visit,
' spcls_lst and meds_lst and is recorded in NoticesSent. Both print paths pass the student key and
' notice number as criteria to the FormLetterFillIn report. Option Compare Text makes = and <>
' string comparisons in this file case-insensitive, while .NET methods such as Contains and
' StartsWith stay case-sensitive.
Option Compare Text
Option Explicit On
Option Strict On

Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input

Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns
Imports DorvaLor.Share_Rpts
Imports NAV4_DBAcc.Error_Handler

Imports ProjStuf

Partial Public Class VisitDtl
    Inherits System.Windows.Window

#Region "      Template Routines"

    ''' <summary>
    ''' Saves the template under a school number and a code of at most 64 characters, then makes
    ''' cbo_Templates show it as "NNN - code". Every exit from inside the Try passes through
    ''' Finally, so the cursor, is_busy and StartUp_Shutdown are always restored.
    ''' </summary>
    Private Sub cmd_TemplateSave_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles cmd_TemplateSave.Click

        Dim style_name, template_code, template_text As String
        Dim sch_no, ix As Integer
        Dim lcl_cursor As Cursor = Me.Cursor

        'This just prevents Control Alt S when a text box has the focus from calling both it and this event.
        If is_busy Then Exit Sub

        Me.Cursor = Cursors.Wait
        Try
            is_busy = True

            'Determine which school to use for this template. If administrator then use 999. If LCl_School is from 1 to 999 then use it.
            style_name = txt_TemplateName.Text.Trim()
            ' Administrators always save to school 999, and so does any local school number
            ' outside 1..999. For example, school 12 saves as 12, while school 0 or 1500 saves as
            ' 999.
            If NA_Globals.IsAdministrator Then
                sch_no = 999
            ElseIf Lcl_School.School_No > 0 AndAlso Lcl_School.School_No < 1000 Then
                sch_no = Lcl_School.School_No
            Else
                sch_no = 999
            End If

            ' With no typed name, the selected combo text is reused and its school prefix is
            ' dropped at the first dash, so "012 - Flu Shot" gives the code "Flu Shot". An entry
            ' with nothing after the dash asks the user for a name.
            If style_name.Length = 0 Then
                style_name = CntrlHelpers.Get_cbo_SelectedText(cbo_Templates).Trim()
                template_code = style_name
                ix = template_code.IndexOf("-"c)
                If ix > -1 Then template_code = template_code.Substring(ix + 1).Trim()
                If template_code.Length = 0 Then
                    template_code = "Please enter a name for this template."
                    ShowMsg(template_code, "Template Name Required")
                    If txt_TemplateName.IsEnabled AndAlso txt_TemplateName.Visibility = Visibility.Visible Then txt_TemplateName.Focus()
                    ' Leaving here skips the save entirely; Finally still resets the cursor and
                    ' is_busy.
                    Exit Sub
                End If
            Else
                template_code = style_name
                style_name = BLZ(sch_no.ToString("000")) & " - " & style_name
            End If

            ' The code is cut to 64 characters before it feeds both TemplateCreate and the
            ' database key, so the combo entry built later matches what was stored.
            If template_code.Length > 64 Then template_code = template_code.Substring(0, 64)
            ' TemplateCreate receives the unpadded school number, e.g. "12-Flu Shot", while the
            ' combo entry further down uses the zero-padded form.
            template_text = TemplateCreate(sch_no.ToString & "-" & template_code)

            Try
                Dim dba As New NAV4_DBAcc.FormLetters
                ' The FormLetters key takes a Short; sch_no is at most 999 here, so the conversion
                ' cannot overflow.
                Dim sn As Short = CType(sch_no, Short)

                'Save this note to the FormLetters table.
                dba.Update(sn, template_code, template_text, "Visit Template", NA_Globals.DBType, True)
            Catch ex As Exception
                ' If the handler does not ask for a rethrow, execution carries on and the combo
                ' box and form are updated as if the save had succeeded.
                rethrow = errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.MsgBox, 235566,
                                "Error encountered while saving template.", ex,
                                "No remedy is available.", "Admin:cmd_TemplateSave_Click")

                If rethrow Then Throw
            End Try

            'Update the templates combo box.
            template_code = (BLZ(sch_no.ToString("000")) & " - " & template_code).Trim()
            ' Looks up the "NNN - code" text in the combo. A new code is appended and selected; an
            ' existing one is selected only if it is not already current.
            ix = CntrlHelpers.Get_cbo_index(cbo_Templates, template_code, False, "", True)
            If ix = -1 Then
                CntrlHelpers.Add_cbo_Item(cbo_Templates, template_code)
                ' StartUp_Shutdown is raised only around these programmatic selection changes, and
                ' Finally clears it again should an exception interrupt them.
                StartUp_Shutdown = True
                cbo_Templates.SelectedIndex = cbo_Templates.Items.Count - 1
                StartUp_Shutdown = False
            ElseIf cbo_Templates.SelectedIndex <> ix Then
                StartUp_Shutdown = True
                cbo_Templates.SelectedIndex = ix
                StartUp_Shutdown = False
            End If

            ' Once the combo is in place, the form is refreshed from the saved template text and
            ' the short description box is reloaded from cur_visit.
            TemplateUpdate(template_text)
            txt_ShortDescrip.Text = cur_visit.ShortDescrip
            Me("Med") = False
            Me("Log") = False

        Catch ex As Exception
            ' Errors reaching this handler come from building or displaying the template; failures
            ' in the database save itself are reported by the inner handler under its own code.
            rethrow = DB_Access.Error_Hndlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.MsgBox, 235567,
                                                        "Error attempting to save template data to database.", ex,
                                                        "No remedy is available.", "Admin:cmd_TemplateSave_Click")

            If rethrow Then Throw
        Finally
            StartUp_Shutdown = False
            Me.Cursor = lcl_cursor
            is_busy = False
        End Try
    End Sub

#End Region

#Region "      Print News Letter stuff"

    ''' <summary>
    ''' Runs only while the form is editable and no print is already in progress; Finally clears
    ''' is_printing on every exit. A writable rtb_Msg means a new notice is composed and saved, and
    ''' a read-only one means the notice chosen in cbo_FormLettersSent is reprinted.
    ''' </summary>
    Private Sub cmd_Print_FL_Click(sender As System.Object, e As System.Windows.RoutedEventArgs) Handles cmd_Print_FL.Click
        Dim assess_text, lcl_str As String
        Dim report_text As String = ""
        Dim notice_no As Short = -1
        Dim sent_notice As NAV4_DBAcc.ImmuNotc
        Dim rpt As DorvaLor.GenericReport = Nothing
        Static rptcrit As RptCriteria = Nothing

        If is_editable AndAlso Not is_printing Then
            Try
                is_printing = True
                'make sure RTB isn't set to inactive.
                If Not rtb_Msg.IsReadonly Then
                    report_text = Generic.RTF_Control_GetText(rtb_Msg)
                    ' An empty letter is refused before any record is written.
                    If report_text.Length = 0 Then
                        SoundBeep()
                        lcl_str = "Please select the form letter text for the notice."
                        ShowMsg(lcl_str, "Nothing Selected")
                        Exit Sub
                    End If

                    Try
                        sent_notice = New NAV4_DBAcc.ImmuNotc
                        'You don't just arbitrarily save the School Nurse to the database. You do, however, need to make sure that 
                        'a record exists for this add, med, or proc before anything can be appended to any other table.
                        'Moved here from log form case 5670.
                        If visit_key = 0 Then
                            ' A visit not yet in the database is saved first, because the notice
                            ' is keyed to visit_key, and a failed save abandons the print. If the
                            ' Time Out is outside 1..2359 and the visit still has no key, the user
                            ' is asked to enter it.
                            If Not Update_Visit_Recs(False) Then Exit Sub
                            If cur_visit.Time_Out <= 0 OrElse cur_visit.Time_Out >= 2360 Then
                                If visit_key <= 0 Then
                                    lcl_str = "Please specify the Time Out for this visit record."
                                    ShowMsg(lcl_str, "Visit Record Incomplete")
                                    Exit Sub
                                End If
                            End If
                        End If
                        'Now prepare the velocity doc.
                        report_text = DorvaLor.Share_Rpts.ReplaceBookmarks(report_text, cur_stud)

                        ' Bracketed items become a semicolon list and stray semicolons are
                        ' stripped from both ends. For example, "[Headache][Nausea]" becomes
                        ' "Headache; Nausea; ", then "Headache; Nausea;", then "Headache; Nausea".
                        lcl_str = cur_visit.Student_Explanation.Replace("[", "").Replace("]", "; ").Trim
                        While lcl_str.StartsWith(";")
                            ' Appending a space before Substring(1) keeps the call valid when only
                            ' ";" is left, which then ends as an empty string.
                            lcl_str = (lcl_str & " ").Substring(1).Trim
                        End While
                        While lcl_str.EndsWith(";")
                            ' Prefixing a space and keeping the original length drops the last
                            ' character, so "A;" gives " A" and then "A".
                            lcl_str = (" " & lcl_str).Substring(0, lcl_str.Length).Trim
                        End While
                        report_text = report_text.Replace("<Student Explanation>", lcl_str)

                        ' The assessment text is built only when the letter actually uses this
                        ' placeholder.
                        If report_text.Contains("<Nurse Assessment>") Then
                            lcl_str = cur_visit.Notes.Replace("[", "").Replace("]", "; ").Trim
                            While lcl_str.StartsWith(";")
                                lcl_str = (lcl_str & " ").Substring(1).Trim
                            End While
                            While lcl_str.EndsWith(";")
                                lcl_str = (" " & lcl_str).Substring(0, lcl_str.Length).Trim
                            End While

                            ' With no special assessments, a temperature above 70 adds a Vital
                            ' Signs line. Otherwise the first record of the current revision in
                            ' each category is appended, always in the order Blood Pressure,
                            ' Asthma, Diabetes, Pulse Ox.
                            If spcls_lst.Count = 0 AndAlso cur_visit.Temperature > 70 Then
                                If lcl_str.Length > 0 Then lcl_str &= CRLF
                                lcl_str &= "Vital Signs"
                                lcl_str &= CRLF & "   Temperature: initial = " & DorvaLor.Share_Rpts.FmtNumber(cur_visit.Temperature, True)
                            Else
                                Dim primary_label As String = ""
                                For cat_ix As Integer = 0 To 3
                                    Select Case cat_ix
                                        Case 0
                                            primary_label = "Blood Pressure"
                                        Case 1
                                            primary_label = "Asthma"
                                        Case 2
                                            primary_label = "Diabetes"
                                        Case 3
                                            primary_label = "Pulse Ox"
                                    End Select
                                    For ix As Integer = 0 To spcls_lst.Count - 1
                                        With spcls_lst(ix)
                                            If .Revision_No = visit_revno AndAlso .Visit_Type = primary_label Then
                                                assess_text = FmtSpecialAssess(cur_visit, spcls_lst(ix))
                                                lcl_str &= CRLF & assess_text
                                                Exit For
                                            End If
                                        End With
                                    Next
                                Next
                            End If

                            ' CRLF breaks become RTF paragraph marks, because report_text is RTF.
                            lcl_str = lcl_str.Replace(CRLF, " \par ")
                            report_text = report_text.Replace("<Nurse Assessment>", lcl_str)
                        End If

                        If report_text.Contains("<Interventions>") Then
                            ' Only the first med record of the current revision is considered. Its
                            ' interventions are added unless they are blank, equal to "[Medication
                            ' administration]", or already present. The <> test is
                            ' case-insensitive under Option Compare Text, but Contains is not.
                            lcl_str = MedProcText(cur_visit.Notes, cur_visit.Student_Explanation)
                            For ix As Integer = 0 To meds_lst.Count - 1
                                With meds_lst(ix)
                                    If .Revision_No = visit_revno Then
                                        If .Interventions.Length > 0 AndAlso .Interventions <> "[Medication administration]" AndAlso Not lcl_str.Contains(.Interventions) Then lcl_str &= ";" & .Interventions.Replace("[", "").Replace("]", "; ")
                                        Exit For
                                    End If
                                End With
                            Next

                            While lcl_str.StartsWith(";")
                                lcl_str = (lcl_str & " ").Substring(1).Trim
                            End While
                            While lcl_str.EndsWith(";")
                                lcl_str = (" " & lcl_str).Substring(0, lcl_str.Length).Trim
                            End While

                            lcl_str = lcl_str.Replace(CRLF, " \par ")
                            report_text = report_text.Replace("<Interventions>", lcl_str)
                        End If

                        ' The filled text is stored on the notice and also shown back in rtb_Msg.
                        sent_notice.Additional_Text = report_text
                        Generic.RTF_Control_Fill(report_text, rtb_Msg)

                        ' The visit is recorded as "[key-revision]"; for example, visit 1234
                        ' revision 2 gives "[1234-2]".
                        sent_notice.Immunizations = "[" & visit_key.ToString & "-" & visit_revno.ToString & "]"
                        sent_notice.SentBy_Inits = CntrlHelpers.Get_cbo_SelectedText(cbo_NurseInitials).ToUpper.Trim
                        sent_notice.Student_Key = vstr_key
                        sent_notice.Notice_Date = Date.Now
                        ' Notice numbers run per student and never go below 1. The notice is added
                        ' both to the in-memory list and to the database.
                        notice_no = NoticesSent.Get_Next_Key(vstr_key)
                        If notice_no < 1 Then notice_no = 1
                        sent_notice.Notice_No = notice_no
                        NoticesSent.Add(sent_notice)
                        NoticesSent.DB_AddRec(sent_notice)

                        ' The sent-notices entry combines numberth of the new count, the date as
                        ' M/d/yy, and a revision tag when the revision is above zero.
                        lcl_str = numberth(NoticesSent.Count()) & " - Printed " & sent_notice.Notice_Date.ToString("M/d/yy")
                        If visit_revno > 0 Then lcl_str &= " [rev. " & visit_revno.ToString & "]"
                        CntrlHelpers.Add_cbo_Item(cbo_FormLettersSent, lcl_str)
                    Catch ex As Exception
                        rethrow = errhdlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.MsgBox, 235286,
                                        "Error updating Notice data.", ex,
                                        "No remedy is available.", "VisitDtl:cmd_Print_FL_Click")

                        If rethrow Then Throw
                        ' A failure here stops before any report is prepared; Finally still clears
                        ' is_printing.
                        Exit Sub
                    End Try
                Else
                    ' Combo positions are treated as 1-based into NoticesSent, so position 1 maps
                    ' to NoticesSent(0), and position 0 or anything past the list is rejected.
                    ' report_text stays empty on this path, so the report gets an empty BodyText.
                    notice_no = CShort(cbo_FormLettersSent.SelectedIndex)
                    If notice_no < 1 OrElse notice_no > NoticesSent.Count() Then
                        SoundBeep()
                        lcl_str = "Could not locate the notice to be printed!"
                        ShowMsg(lcl_str, "Internal Error")
                        Exit Sub
                    End If
                    notice_no = NoticesSent(notice_no - 1).Notice_No
                End If

                'Get a report object definition for this type of report.
                'We moved all the population of the parameters to a separate procedure because
                'it causes for a very long routine that is otherwise a natural part of the form's logic.

                If rptcrit Is Nothing Then rptcrit = New RptCriteria
                ' rptcrit is Static, so one instance is kept across clicks and emptied each time
                ' before the two criteria are added.
                rptcrit.Clear()
                ' Each sqlItem takes the current criteria count as its position. Together, the two
                ' arguments select the student by Student_Key and the notice by Notice_No.
                Dim rptsql As New DorvaLor.sqlItem(rptcrit.Count)
                rptsql.Type = DorvaLor.sqlItem.sqlItemType.Argument
                rptsql.Level = 1
                rptsql.DataType = DorvaLor.sqlItem.sqlItemDataType.Numeric
                rptsql.DataLength = 1
                rptsql.DisplayText = "Student Key"
                rptsql.TableName = "Students"
                rptsql.ColumnName = "Student_Key"
                rptsql.Comparators = "=<>-^&|~"
                rptsql.Translate = False
                rptsql.SortOrder = 1
                rptsql.DataSelected = vstr_key.ToString
                rptcrit.Add(rptsql)

                rptsql = New DorvaLor.sqlItem(rptcrit.Count)
                rptsql.Type = DorvaLor.sqlItem.sqlItemType.Argument
                rptsql.Level = 1
                rptsql.DataType = DorvaLor.sqlItem.sqlItemDataType.Numeric
                rptsql.DataLength = 1
                rptsql.DisplayText = "Notice Number"
                rptsql.TableName = "ImmunNotice"
                rptsql.ColumnName = "Notice_No"
                rptsql.Comparators = "=<>-^&|~"
                rptsql.Translate = False
                rptsql.SortOrder = 2
                rptsql.DataSelected = notice_no.ToString
                rptcrit.Add(rptsql)

                ' FormLetterFillIn is looked up by name and given the notice number, the letter
                ' body and the visit date as MM/dd/yy.
                rpt = DorvaLor.clsRptList.Get_RptByName("FormLetterFillIn")
                rpt.Title = "Clinic Visit Notice"
                rpt.SubReportNo = notice_no
                rpt.BodyText = report_text
                rpt.NameAddr = cur_visit.Visit_Date.ToString("MM/dd/yy")
                rpt.TableList.Add("ImmunNotice")
                'Save our criteria object to the generic report object, so that the report can import the criteria.
                'This is how we are passing parameters.

                'Return the form letter combo box to the starting position to prevent a repeat tap from ignoring the click event.
                cbo_FormLetter.SelectedIndex = 0
                ' Under the 1-based mapping, setting the index to NoticesSent.Count selects the
                ' newest notice in the list.
                cbo_FormLettersSent.SelectedIndex = NoticesSent.Count()
                ' The report is tracked in Open_IRpts and submitted only when PrepareReport
                ' succeeds.
                If Generic.PrepareReport(rpt, rptcrit) Then
                    Open_IRpts.Add(rpt)
                    DorvaLor.clsRptList.Submit(rpt.KeyName, vstr_key)
                End If

            Catch ex As Exception
                rethrow = DB_Access.Error_Hndlr.HandleError(NAV4_DBAcc.Error_Handler.ErrActions.MsgBox, 235287,
                                            "Error attempting to print report.", ex,
                                            "No remedy is available.", "ImmNotc.cmd_Print_Click")

                If rethrow Then Throw
            Finally
                is_printing = False
            End Try
        End If
    End Sub

#End Region

End Class
