' Formats each detail row of an ActiveReports immunization-exception report. The mode comes from
' ReportData.SubReportNo: 0 prints a no-records line, 1 lists exemptions and 2 lists deferral due
' dates. The first Format call loads the mode, the legend and the code filter into fields and
' Static locals that later calls depend on. Rows for one student are expected to be adjacent: a
' new Student_Key fills the identity columns, and later rows for that student blank them. Filtered
' or duplicate rows are consumed without printing, but every row still goes to Update_RevTbl.
Imports GrapeCity.ActiveReports
Imports NAV4_DBAcc

Public Class RptImmExcepts

    Dim dg_SubReportNo As Integer           'Current sub-report indicator
    Dim dg_RecCounter As Integer            'Current record number
    ''' <summary>
    ''' Set to -1 on the first record so that the first row always counts as a new student.
    ''' </summary>
    Dim dg_Student_Key As Integer           'Student Key (student ID)
    ''' <summary>
    ''' Holds keys made of the student key followed by the immunization name, such as "12Polio". It
    ''' is cleared per student so a repeated immunization shows "Same as above" instead of a second
    ''' printed line.
    ''' </summary>
    Dim dg_Immuniz_Array_List As List(Of String)
    Dim dg_Is_Administrator As Boolean
    ''' <summary>
    ''' Becomes True once the current student has a printed line. After that, further rows for the
    ''' student blank the grade, teacher, name and birth-date boxes.
    ''' </summary>
    Dim dg_HasDetailLines As Boolean

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' Static locals keep their values between Format calls. They hold the normalized code
        ' filter, the immunization names already seen for this student, and whether the filter
        ' excludes (True) or includes (False) the listed codes.
        Static Strng_IncItems As String = ""
        Static List_Last_Students As List(Of String) = Nothing
        Dim ImmData As String
        Dim ExmptData As String
        Dim wrkInt As Integer
        Dim Student_Key As Integer
        Dim LineSuffix As String
        Dim wrkDate As Date
        Static IsNegIndic As Boolean = False
        Try
            If dr Is Nothing Then Exit Sub
            ' The counter is zero only before the first row, so this setup runs once per report
            ' run.
            If dg_RecCounter = 0 Then
                dg_SubReportNo = ReportData.SubReportNo

                If dg_SubReportNo = 1 Then
                    ' This legend explains the asterisk added to long-term exemptions further
                    ' down. A value of 1 gives "1 month." and 3 gives "3 months.".
                    If ImmRex.ConsExmptMos > 0 Then
                        ExmptData = "Asterisk* - Exemption will expire in " & ImmRex.ConsExmptMos.ToString & " month"
                        If ImmRex.ConsExmptMos > 1 Then
                            ExmptData = ExmptData & "s."
                        Else
                            ExmptData = ExmptData & "."
                        End If
                    Else
                        ExmptData = ""
                    End If
                    lbl_Codes.Text = ExmptData
                Else
                    lbl_Codes.Text = ""
                End If
                dg_Student_Key = -1
                dg_Is_Administrator = NA_Globals.IsAdministrator
                dg_HasDetailLines = False
                dg_Immuniz_Array_List = New List(Of String)

                ' With an empty BodyText the filter string is not reassigned here, and rows are
                ' filtered only if it already holds text.
                If ReportData.BodyText.Length > 0 Then
                    'Negative filtering ("Not .....")
                    Strng_IncItems = ReportData.BodyText
                    'Normalize string search from selected assessments of requirement analysis.
                    ' Note the following test line, which indicates inclusions and exclusions:
                    '  Strng_IncItems = "(Not Vaccine_1,Vaccine_a,Vaccine_2)"
                    IsNegIndic = Strng_IncItems.StartsWith("(Not ")
                    wrkInt = Strng_IncItems.IndexOf("(")
                    If wrkInt > -1 Then
                        ' The filter is normalized so that each code can be matched as " code,".
                        ' For example, "(Not 3, 12)" becomes " Not 3, 12) " here and then " Not 3,
                        ' 12," below. A code after a comma matches only when a space separates
                        ' them.
                        Strng_IncItems = " " & (Strng_IncItems & " ").Substring(wrkInt + 1)
                    End If
                    wrkInt = Strng_IncItems.IndexOf(")")
                    If wrkInt > -1 Then
                        ' Replacing the closing parenthesis with a comma lets the last code match
                        ' its " code," pattern too.
                        Strng_IncItems = Strng_IncItems.Substring(0, wrkInt) & ","
                    End If
                End If

                List_Last_Students = New List(Of String)

            End If

            dg_RecCounter += 1

            Student_Key = drInt(dr, "Student_Key")
            ' For the same student, the identity columns are blanked only after a line has
            ' printed. This keeps the identity on the first line that actually prints.
            If dg_Student_Key = Student_Key Then
                If dg_HasDetailLines Then
                    txt_Grade.Text = ""
                    txt_Teacher.Text = ""
                    txt_Student.Text = ""
                    txt_DOB.Text = ""
                End If
            Else
                dg_Student_Key = Student_Key
                dg_HasDetailLines = False
                List_Last_Students = New List(Of String)
                dg_Immuniz_Array_List.Clear()
                wrkInt = drShrt(dr, "Yr_Started_K")
                ' When no start year is stored, wrkInt stays 0, and the branches below still pass
                ' that value to Convert_Grade.
                If wrkInt = 0 Then
                    ImmData = ""
                Else
                    wrkInt = Calc_Grade(wrkInt)
                End If
                If dg_Is_Administrator Then
                    ' Administrators see the school number and numeric grades 1 through 12. For
                    ' example, school 5 and grade 3 give "5:3". Other grades go through
                    ' Convert_Grade.
                    If wrkInt < 1 Or wrkInt > 12 Then
                        ImmData = Convert_Grade(wrkInt)
                    Else
                        ImmData = wrkInt.ToString
                    End If
                    ImmData = drShrt(dr, "School_No").ToString & ":" & ImmData
                Else
                    ImmData = Convert_Grade(wrkInt)
                End If
                txt_Grade.Text = ImmData

                LineSuffix = drStr(dr, "TLast_Name").Trim
                ImmData = drStr(dr, "TFirst_Name").Trim
                ExmptData = drStr(dr, "TMiddle_Initial").Trim
                ImmData = Bld_Name(LineSuffix, ImmData, ExmptData)
                txt_Teacher.Text = ImmData

                LineSuffix = drStr(dr, "Last_Name").Trim
                ImmData = drStr(dr, "First_Name").Trim
                ExmptData = drStr(dr, "Middle_Initial").Trim
                ImmData = Bld_Name(LineSuffix, ImmData, ExmptData)
                LineSuffix = drStr(dr, "Student_ID").Trim
                ' The student ID, when present, goes on a second line under the name.
                If LineSuffix.Length > 0 Then
                    ImmData &= CRLF & LineSuffix
                End If
                txt_Student.Text = ImmData

                wrkDate = drDat(dr, "Date_of_Birth")
                ' Dates on or before 1/1/1900 are treated as unset and show "[Unknown]".
                If wrkDate > #1/1/1900# Then
                    ExmptData = wrkDate.ToString("MM/dd/yy")
                Else
                    ExmptData = "[Unknown]"
                End If
                txt_DOB.Text = ExmptData

            End If

            Select Case dg_SubReportNo
                ' This case sets no LayoutAction, so the section uses whatever action is already
                ' in place.
                Case 0          'No Immuniz records
                    ImmData = ""
                    ExmptData = "No Immunization records"
                    dg_HasDetailLines = True
                    '====================================== Increment record and layout action count
                    CurrentRecord += 1

                Case 1          'Exmpt list
                    LineSuffix = " " & drShrt(dr, "Immuniz_Code").ToString & ","
                    ImmData = drStr(dr, "Immuniz_Name").Trim
                    ' A row is skipped if the student already has this immunization name, or if
                    ' the filter excludes its code. In "(Not" mode a listed code is excluded.
                    ' Otherwise only listed codes pass, because IsNegIndic equals the Contains
                    ' result exactly in the excluded cases.
                    If List_Last_Students.Contains(ImmData) OrElse
                        (Strng_IncItems.Length <> 0 AndAlso IsNegIndic = Strng_IncItems.Contains(LineSuffix)) Then
                        ' == Will exclude those set out in print screen ==
                        LayoutAction = LayoutAction.NextRecord
                        '===========================================================================
                        ExmptData = "Not included in report"
                    Else
                        ' The name is recorded before the duplicate-key check, so a second row
                        ' with the same name for this student is caught by the test above.
                        List_Last_Students.Add(ImmData)

                        LineSuffix = Student_Key.ToString & ImmData
                        If dg_Immuniz_Array_List.Contains(LineSuffix) Then
                            LayoutAction = LayoutAction.NextRecord
                            ExmptData = "Same as above"
                        Else
                            ' Only rows that print a line advance the layout and the record.
                            ' Skipped rows set NextRecord alone.
                            LayoutAction = LayoutAction.MoveLayout Or LayoutAction.NextRecord Or LayoutAction.PrintSection
                            dg_HasDetailLines = True
                            '====================================== Increment record and layout action count
                            CurrentRecord += 1
                            dg_Immuniz_Array_List.Add(LineSuffix)

                            ExmptData = drStr(dr, "Exemption").Trim
                            ' Exemption text is matched by prefix, so any value starting "Philo"
                            ' or "Provi" is shown as the full word.
                            If ExmptData.StartsWith("Philo") Then
                                ExmptData = "Philosophical"
                            ElseIf ExmptData.StartsWith("Provi") Then
                                ExmptData = "Provisional"
                            End If
                            ' Add a symbol to the end of "Long Term" to indicate we add months to the 
                            '   exemption date to display how long it's good for.
                            If ImmRex.ConsExmptMos > 0 Then
                                ' The asterisk marks long-term exemptions whose validity is
                                ' extended by ConsExmptMos months, which the legend set on the
                                ' first record describes.
                                If ImmRex.Get_ExemptType(ExmptData) = ImmRex.ExempTypes.LongTerm Then
                                    ExmptData &= "*"
                                End If
                            End If
                            ExmptData = "Exempt: " & ExmptData

                            wrkDate = drDat(dr, "Exemption_Date")
                            If wrkDate > #1/1/1900# Then
                                ExmptData &= " (" & wrkDate.ToString("MM/dd/yy") & ")"
                            End If
                        End If
                    End If


                Case 2          'Deferral report
                    ' The deferral report applies only the code filter and the student-plus-name
                    ' duplicate check, not the per-student name list.
                    ImmData = " " & drShrt(dr, "Immuniz_Code").ToString & ","
                    If Strng_IncItems.Length <> 0 AndAlso IsNegIndic = Strng_IncItems.Contains(ImmData) Then
                        ' == Will exclude those set out in print screen ==
                        LayoutAction = LayoutAction.NextRecord
                        '===========================================================================
                        ExmptData = "Not included in report"
                    Else
                        ImmData = drStr(dr, "Immuniz_Name").Trim
                        LineSuffix = Student_Key.ToString & ImmData
                        If dg_Immuniz_Array_List.Contains(LineSuffix) Then
                            LayoutAction = LayoutAction.NextRecord
                            ExmptData = "Same as above"
                        Else
                            LayoutAction = LayoutAction.MoveLayout Or LayoutAction.NextRecord Or LayoutAction.PrintSection
                            dg_HasDetailLines = True
                            '====================================== Increment record and layout action count
                            CurrentRecord += 1
                            dg_Immuniz_Array_List.Add(LineSuffix)

                            wrkDate = drDat(dr, "Deferral_Date")
                            ExmptData = drStr(dr, "Exemption").Trim

                            ' Conscientious, philosophical and religious exemptions are due at
                            ' Exemption_Date plus ConsExmptMos months, rather than at the deferral
                            ' date. With 6 months, an exemption dated in March shows a September
                            ' due date.
                            If ExmptData.ToUpper.StartsWith("CONSCI") OrElse
                               ExmptData.ToUpper.StartsWith("PHILOS") OrElse
                               ExmptData.ToUpper.StartsWith("RELIG") Then
                                If ImmRex.ConsExmptMos > 0 Then
                                    wrkDate = drDat(dr, "Exemption_Date")
                                    ' Exemption dates before the cutoff in this test cannot be
                                    ' extended and show "Due: ???".
                                    If wrkDate >= #9/1/2003# Then
                                        wrkDate = wrkDate.AddMonths(ImmRex.ConsExmptMos)
                                        ExmptData = "Due: " & wrkDate.ToString("MM/dd/yy") & " (" & ExmptData & ")"
                                        ' Exit Select skips the Deferral_Date formatting but still
                                        ' reaches the text assignments and Update_RevTbl after the
                                        ' Select.
                                        Exit Select
                                    Else
                                        ExmptData = "Due: ???"
                                        Exit Select
                                    End If
                                End If
                            End If

                            ' When ConsExmptMos is 0 or the exemption kind differs, the due date
                            ' is Deferral_Date, with the exemption text in parentheses when there
                            ' is any.
                            If wrkDate > #1/1/1900# Then
                                If ExmptData.Length > 0 Then
                                    ExmptData = "Due: " & wrkDate.ToString("MM/dd/yy") & " (" & ExmptData & ")"
                                Else
                                    ExmptData = "Due: " & wrkDate.ToString("MM/dd/yy")
                                End If
                            Else
                                ExmptData = "Due: ???"
                            End If

                        End If
                    End If

                ' Both boxes are cleared and LayoutAction is left unchanged, so the row carries no
                ' immunization text.
                Case Else       'Something went wrong! Try to move on to the next record
                    '===========================================================================
                    ImmData = ""
                    ExmptData = ""

            End Select

            ' Skipped rows also set these texts, but they are not printed because their
            ' LayoutAction lacks PrintSection.
            txt_Immunz.Text = ImmData
            txt_Descrip.Text = ExmptData


            wrkInt = Student_Key
            ' Student_Key is reused here to carry ReportData.ReviewType, while wrkInt holds the
            ' actual student key.
            Student_Key = ReportData.ReviewType

            ' This runs for every row that reaches it, including filtered and duplicate rows.
            Update_RevTbl(wrkInt, Student_Key, drShrt(dr, "School_No"), ReportData)


        Catch myEx As Exception
            ' Any failure while formatting a row is passed to Err_Hndler together with the
            ' report's UserCancelled flag and this routine's name.
            Err_Hndler(myEx, ReportData.UserCancelled, "RptImmExcepts:Detail_Format")
        End Try
    End Sub
End Class
