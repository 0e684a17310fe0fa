' Builds an alert and allergy summary with one printed section per student. ReportStart runs first
' and turns the pipe-separated terms in ReportData.BodyText into two SQL fragments, restAlt and
' restAll, whose shape depends on SubReportNo. Detail_Format uses them for each new student key.
' It loads active alerts and then allergies through the shared rpt_genAlrtz collection and joins
' their notes into one text block. It prints the section with grade, names and gender only when
' that text is not empty, and it skips rows that repeat the previous student key.
Imports NAV4_DBAcc.GenDB
Imports NAV4_DBAcc.SharedFns

Public Class RptAASumry
   ''' <summary>
   ''' Filter fragment appended after "Student_Key = n" for the alert query in Detail_Format.
   ''' </summary>
   Private restAlt As String
   ''' <summary>
   ''' Filter fragment appended after "Student_Key = n" for the allergy query in Detail_Format.
   ''' </summary>
   Private restAll As String
   ''' <summary>
   ''' When True, the grade column is prefixed with the school number.
   ''' </summary>
   Private includeSchl As Boolean
   Private Sub RptAASumry_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyClass.ReportStart
      ' One collection is created per run and reused by every Detail_Format call, which clears it
      ' before each load.
      rpt_genAlrtz = New NAV4_DBAcc.AlertGenerals
      includeSchl = NA_Globals.IsAdministrator
      Dim StringsArray() As String = ReportData.BodyText.Split("|"c)
      restAlt = ""
      restAll = ""
      For Each xStr As String In StringsArray
         ' Only terms containing ALERTTYPE or ALLERGY_NAME are used, and a later matching term
         ' overwrites an earlier one. The whole term is uppercased and its column renamed, so
         ' "AlertType = 'Foo'" becomes " And Alert_Type = 'Alert' And AlertAllergy = 'FOO'".
         If xStr.ToUpper.Contains("ALERTTYPE") Then
            restAlt = " And Alert_Type = 'Alert' And " & xStr.ToUpper.Replace("ALERTTYPE", "AlertAllergy")
         ElseIf xStr.ToUpper.Contains("ALLERGY_NAME") AndAlso Not ReportData.SubReportNo = 3 Then
            ' Subreport 3 never runs the allergy query, so its allergy filter is not kept.
            restAll = " And Alert_Type = 'Allergy' And " & xStr.ToUpper.Replace("ALLERGY_NAME", "AlertAllergy")
         End If
      Next
      If ReportData.SubReportNo = 1 Then
         If restAlt.Length > 0 Then
            ' Comments always pass, and the alert filter applies only to the rest. For example: "
            ' And (Alert_Type = 'Comment' Or (1 = 1 And Alert_Type = 'Alert' And AlertAllergy =
            ' 'FOO'))".
            restAlt = " And (Alert_Type = 'Comment' Or (1 = 1" & restAlt & "))"
         Else
            restAlt &= " And Alert_Type = 'Comment'"
         End If
         restAll &= " And Alert_Type = 'XComment'"   ' Not valid, but only way I could figure to block from report ! I don't like this plan ...
      ElseIf ReportData.SubReportNo = 3 Then
         ' Subreport 3 also drops allergy-type rows from the alert query.
         restAlt &= " And Alert_Type Not In('Comment', 'HealthHist', 'Allergy')"
      Else
         restAlt &= " And Alert_Type Not In('Comment', 'HealthHist')"
      End If

   End Sub

   Private Sub Detail_Format(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Detail.Format
      ' Static values persist across Detail_Format calls. lastStudent starts at 0, so the first
      ' row always loads, and recCnt numbers only the sections that are actually printed.
      Static lastStudent As Integer
      Static recCnt As Integer = 0
      If ReportData.UserCancelled Then
         'NoOp
      Else
         Dim dly_Grd As Integer
         Dim I As Integer
         Dim J As Integer
         Dim LN As String
         Dim FN As String
         Dim MI As String
         Dim xStr As String
         Dim xDate As DateTime
         Dim wrk As String
         ' wrkI makes the note loops below stop after the last note of each item.
         Dim wrkI As Boolean = ReportData.SubReportNo = 2 OrElse ReportData.SubReportNo = 3   ' Force only Most current Note
         Try
            ' Rows with the same student key as the previous row are consumed without printing, so
            ' each student is handled once when their rows are adjacent.
            If lastStudent = drInt(dr, "Student_Key") Then
               LayoutAction = Global.GrapeCity.ActiveReports.LayoutAction.NextRecord
            Else
               lastStudent = drInt(dr, "Student_Key")

               ' xDate is used only by the subreport 3 cutoff on note entry dates.
               xDate = Get_RecentStartDate()    ' For comment notes selection
               xStr = "Student_Key = " & lastStudent.ToString & restAll
               wrk = "Student_Key = " & lastStudent.ToString & restAlt  ' Modify for type here
               LN = ""
               ' Keeps only active records: an EndDate before #1/3/1900# counts as no end date,
               ' and any other EndDate must be today or later. LN is then cleared to serve as the
               ' output text.
               LN = " And (EndDate < " & Prep_Fld(#1/3/1900#) & " Or EndDate >= " & Prep_Fld(Date.Today) & ")"
               xStr &= LN
               wrk &= LN
               LN = ""

               xStr &= " Order by Alert_Type, AlertAllergy"
               wrk &= " Order by Alert_Type, AlertAllergy"
               rpt_genAlrtz.Clear()
               ' Subreport 5 skips the alert pass. The loop runs only when Load_col returns a
               ' positive value.
               If Not ReportData.SubReportNo = 5 AndAlso 0 < rpt_genAlrtz.Load_col(wrk) Then
                  For I = 0 To rpt_genAlrtz.Count - 1
                     ' Subreport 1 prints every loaded row, including comments; the other
                     ' subreports print only rows flagged isAlert.
                     If ReportData.SubReportNo = 1 OrElse rpt_genAlrtz.Item(I).isAlert Then
                        If rpt_genAlrtz.Item(I).Notes.Count() > 0 Then
                           ' Notes are walked from last to first. With wrkI, the Exit For below
                           ' stops once J drops below Count - 1, so only the last note is used.
                           For J = rpt_genAlrtz.Item(I).Notes.Count - 1 To 0 Step -1
                              If wrkI AndAlso J < rpt_genAlrtz.Item(I).Notes.Count - 1 Then Exit For
                              With rpt_genAlrtz.Item(I).Notes.Item(J)
                                 ' Confidential notes are skipped, except in subreport 3, where
                                 ' they print as a "[Confidential]" placeholder.
                                 If .Confidential And Not ReportData.SubReportNo = 3 Then
                                    'No opp
                                 Else
                                    ' In subreport 3, reaching a note entered on or after xDate
                                    ' ends this item's notes, so an item whose last note is that
                                    ' recent adds no text.
                                    If ReportData.SubReportNo = 3 AndAlso .dateOfEntry >= xDate Then
                                       Exit For
                                    Else
                                       If LN.Length > 0 Then
                                          LN &= CRLF
                                          ' Subreport 1 separates entries with a blank line; the
                                          ' others use a single line break.
                                          If ReportData.SubReportNo = 1 Then LN &= CRLF
                                       End If
                                       If .Confidential Then
                                          LN &= "Alert: [Confidential]"
                                       Else
                                          LN &= "Alert: "
                                          If Not rpt_genAlrtz.Item(I).AlertAllergy.Trim.Length = 0 Then LN &= " [" & rpt_genAlrtz.Item(I).AlertAllergy & "] "
                                          ' The date shown is the note's entry date if set,
                                          ' otherwise the alert start date. Dates not after
                                          ' #1/3/1900# are treated as unset.
                                          If .dateOfEntry > #1/3/1900# Then
                                             LN &= .dateOfEntry.ToString("M/d/yy") & " "
                                          ElseIf rpt_genAlrtz.Item(I).StartDate > #1/3/1900# Then
                                             LN &= rpt_genAlrtz.Item(I).StartDate.ToString("M/d/yy") & " "
                                          End If
                                          If rpt_genAlrtz.Item(I).EndDate > #1/3/1900# Then
                                             LN &= "- " & rpt_genAlrtz.Item(I).EndDate.ToString("M/d/yy") & " "
                                          End If
                                          If Not .Notes.Trim.Length = 0 Then
                                             ' Note text passes through RemoveStarredText and is
                                             ' trimmed before it is appended.
                                             LN &= " " & RemoveStarredText(.Notes).Trim
                                          End If
                                       End If
                                    End If
                                 End If
                              End With
                           Next
                        Else
                           ' An alert with no notes still prints its name and any start and end
                           ' dates.
                           If LN.Length > 0 Then LN &= CRLF
                           LN &= "Alert: [" & rpt_genAlrtz.Item(I).AlertAllergy & "] "
                           If rpt_genAlrtz.Item(I).StartDate > #1/3/1900# Then
                              LN &= " " & rpt_genAlrtz.Item(I).StartDate.ToString("M/d/yy") & " "
                           Else
                              LN &= " "
                           End If
                           If rpt_genAlrtz.Item(I).EndDate > #1/3/1900# Then
                              LN &= "- " & rpt_genAlrtz.Item(I).EndDate.ToString("M/d/yy") & " "
                           End If
                        End If
                     End If
                  Next
               End If
               rpt_genAlrtz.Clear()    ' Cause I'm paranoid
               ' Subreport 3 skips the allergy pass. The wrkI and backward-walk rules are the same
               ' as in the alert pass.
               If Not ReportData.SubReportNo = 3 AndAlso 0 < rpt_genAlrtz.Load_col(xStr) Then
                  For I = 0 To rpt_genAlrtz.Count - 1
                     If rpt_genAlrtz.Item(I).isAllergy Then
                        If rpt_genAlrtz.Item(I).Notes.Count() > 0 Then
                           For J = rpt_genAlrtz.Item(I).Notes.Count - 1 To 0 Step -1
                              If wrkI AndAlso J < rpt_genAlrtz.Item(I).Notes.Count - 1 Then Exit For
                              With rpt_genAlrtz.Item(I).Notes.Item(J)
                                 ' Confidential allergy notes are dropped with no placeholder in
                                 ' every subreport.
                                 If Not .Confidential Then
                                    If LN.Length > 0 Then LN &= CRLF
                                    LN &= "Allergy:  [" & rpt_genAlrtz.Item(I).AlertAllergy & "] "
                                    If .dateOfEntry > #1/3/1900# Then
                                       LN &= " " & .dateOfEntry.ToString("M/d/yy") & " "
                                    ElseIf rpt_genAlrtz.Item(I).StartDate > #1/3/1900# Then
                                       LN &= " " & rpt_genAlrtz.Item(I).StartDate.ToString("M/d/yy") & " "
                                    End If
                                    If rpt_genAlrtz.Item(I).EndDate > #1/3/1900# Then
                                       LN &= "- " & rpt_genAlrtz.Item(I).EndDate.ToString("M/d/yy") & " "
                                    End If
                                    If Not rpt_genAlrtz.Item(I).Notes.Item(J).Notes.Trim.Length = 0 Then
                                       LN &= " " & RemoveStarredText(rpt_genAlrtz.Item(I).Notes.Item(J).Notes).Trim
                                    End If
                                 End If
                              End With
                           Next
                        Else
                           If LN.Length > 0 Then LN &= CRLF
                           LN &= "Allergy: [" & rpt_genAlrtz.Item(I).AlertAllergy & "] "
                           If rpt_genAlrtz.Item(I).StartDate > #1/3/1900# Then
                              LN &= " " & rpt_genAlrtz.Item(I).StartDate.ToString("M/d/yy") & " "
                           Else
                              LN &= " "
                           End If
                           If rpt_genAlrtz.Item(I).EndDate > #1/3/1900# Then
                              LN &= "- " & rpt_genAlrtz.Item(I).EndDate.ToString("M/d/yy") & " "
                           End If
                        End If
                     End If
                  Next
               End If
               ' A student with nothing to list is consumed without printing, so recCnt does not
               ' advance.
               If LN.Length = 0 Then
                  LayoutAction = Global.GrapeCity.ActiveReports.LayoutAction.NextRecord
               Else
                  ' The section is printed for the current row and the report then moves to the
                  ' next record.
                  LayoutAction = Global.GrapeCity.ActiveReports.LayoutAction.MoveLayout Or Global.GrapeCity.ActiveReports.LayoutAction.NextRecord Or Global.GrapeCity.ActiveReports.LayoutAction.PrintSection
                  recCnt += 1
                  CurrentRecord = recCnt
                  txt_Condition.Text = LN
                  dly_Grd = drShrt(dr, "Yr_Started_K")
                  ' A zero start year becomes -9 before conversion; any other value goes through
                  ' Calc_Grade.
                  If dly_Grd = 0 Then dly_Grd = -9 Else dly_Grd = Calc_Grade(dly_Grd)
                  If includeSchl Then
                     ' Administrators see "School_No:grade", e.g. school 4, grade 7 gives "4:7".
                     ' Grades outside 1 to 12 are shown through Convert_Grade.
                     If dly_Grd < 1 Or dly_Grd > 12 Then
                        xStr = Convert_Grade(dly_Grd)      ' -- Pre K or K or alpha hiding ;;
                     Else
                        xStr = dly_Grd.ToString()
                     End If
                     xStr = drShrt(dr, "School_No").ToString & ":" & xStr
                  Else
                     xStr = Convert_Grade(dly_Grd)      ' -- Pre K or K or alpha hiding ;;
                  End If
                  txt_Grade.Text = xStr
                  LN = drStr(dr, "Last_Name").Trim
                  FN = drStr(dr, "First_Name").Trim
                  MI = drStr(dr, "Middle_Initial").Trim
                  xStr = Bld_Name(LN, FN, MI)
                  ' LN is reused as a scratch string; the student ID goes on a second line only
                  ' when present.
                  LN = drStr(dr, "Student_ID").Trim
                  If LN.Length > 0 Then
                     xStr &= CRLF & LN
                  End If
                  txt_StudentName.Text = xStr
                  ' Teacher Name ;;
                  LN = drStr(dr, "TLast_Name").Trim
                  FN = drStr(dr, "TFirst_Name").Trim
                  MI = drStr(dr, "TMiddle_Initial").Trim
                  txt_TeacherName.Text = Bld_Name(LN, FN, MI)
                  txt_Gender.Text = drStr(dr, "Gender")
               End If
            End If


         Catch ex As Exception
            ' Any failure while formatting a student is passed to Err_Hndler with this report's
            ' tag.
            Err_Hndler(ex, ReportData.UserCancelled, "RptAASumry:Format")
         End Try
      End If
   End Sub

End Class
