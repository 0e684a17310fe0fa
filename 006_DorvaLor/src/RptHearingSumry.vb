' Builds a hearing-screening summary from an open data reader. DataInitialize reads every row
' once, grouping consecutive rows by Yr_Started_K and tallying nine counters per group in the flat
' array data_vec. FetchData then hands out one unbound detail row per group plus one totals row.
' Detail_Format prints each group's counters in order and adds them into the block after the last
' group, which the final row prints as totals. The handlers share num_grades and data_vec, so
' DataInitialize must finish before the fetch and format events run.
Option Compare Text
Imports NAV4_DBAcc

Partial Public Class RptHearingSumry

    ''' <summary>
    ''' Count of detail rows to print: one per year group plus the totals row, or 0 when nothing was
    ''' read.
    ''' </summary>
    Private num_grades As Integer
    ''' <summary>
    ''' Flat table of 9-slot blocks. Block n starts at n*9; slot 0 holds the start year and slots
    ''' 1-8 hold screened, failed, referred, transferred, no problem, treatment, other care and not
    ''' screened.
    ''' </summary>
    Private data_vec() As Integer
    ''' <summary>
    ''' Position of the last row handed out by FetchData; starting at -1 makes the first fetch row
    ''' 0.
    ''' </summary>
    Private curRec As Integer = -1

    Private Sub RptHearingSumry_ReportStart(sender As Object, e As EventArgs) Handles MyBase.ReportStart
        Me.ShowRecordCount = False
    End Sub

    Private Sub RptHearingSumry_DataInitialize(sender As Object, e As EventArgs) Handles MyBase.DataInitialize
        Dim Str_Rslt As String
        Dim Screening_Type As String
        Dim first_yr As Integer
        Dim index As Integer
        Dim rptent_yr As Integer
        Dim start_yr As Integer
        Dim prev_start_yr As Integer
        Dim skl_yr_ck As Integer
        Dim rec_cnt As Integer = 0
        Dim last_yr_started As Integer = -1
        Dim Under_Care As String

        Try
            If dr Is Nothing Then Exit Sub
            If dr.HasRows = False Then Exit Sub

            '      Report specific Data Initialization

            'Num_Grades = max division + 1 because of totals lines
            ReDim data_vec(161)      '18 years * ( 9 data points)

            ' Starts at 1 to reserve the totals row; each new year group adds one.
            num_grades = 1
            ' -99 marks that no group has been opened yet.
            prev_start_yr = -99
            ' Start years earlier than this cutoff are folded into one group below.
            skl_yr_ck = SharedFns.Get_Yr_Started_K(12) '12= Hearing

            Screening_Type = ReportData.BodyText

            ' A new group opens only when the year differs from the previous row's, so rows must
            ' come ordered by Yr_Started_K for each year to land in one block. With 162 slots, at
            ' most 18 blocks fit.
            Do While dr.Read = True
                rptent_yr = GenDB.drShrt(dr, "Yr_Started_K")

                If rec_cnt = 0 Then
                    first_yr = rptent_yr
                    data_vec(0) = first_yr
                End If

                rec_cnt += 1
                ReportData.callingForm.Progress = rec_cnt
                ' E.g. with a cutoff of 2010, rows from 2007 and 2008 both become 2009 and share
                ' one block.
                If rptent_yr < skl_yr_ck Then
                    rptent_yr = skl_yr_ck - 1           'force into processing below
                End If

                If prev_start_yr <> rptent_yr Then

                    If prev_start_yr = -99 Then
                        start_yr = 0
                    Else
                        start_yr += 1
                    End If

                    ' For the second group, start_yr 1 gives index 9, so its counters sit at
                    ' 10-17.
                    index = start_yr * 9
                    data_vec(index) = rptent_yr
                    prev_start_yr = rptent_yr
                    num_grades += 1
                End If
                'end initial setup of 2-D array data_vec.  Now populate data
                Str_Rslt = GenDB.drStr(dr, "Result")

                ' Order matters. A missing type or an N/A result counts as not screened, even for
                ' a repeated student. Otherwise a repeat of the previous row's Student_Key is
                ' ignored. A screening type other than the one requested in BodyText counts as not
                ' screened. Only the remaining rows are tallied.
                If IsDBNull(dr(dr.GetOrdinal("Screening_Type"))) OrElse (String.Compare("N/A", Str_Rslt, True) = 0) Then
                    '                  records with no results from resource C screening  N/A
                    data_vec(index + 8) += 1        ' # not screened
                ElseIf last_yr_started = GenDB.drInt(dr, "Student_Key") Then  'Just count total screened once per child
                ElseIf String.Compare(GenDB.drStr(dr, "Screening_Type"), Screening_Type, True) <> 0 Then
                    data_vec(index + 8) += 1        ' # not screened
                Else ' count all other options
                    'count num tested
                    data_vec(index + 1) += 1  'only total student once
                    'add number failed
                    If String.Compare(Str_Rslt, "Fail", True) = 0 Then
                        data_vec(index + 2) += 1         ' num failed
                    End If

                    'add referral counts
                    If GenDB.drBool(dr, "Referred") = True Then
                        data_vec(index + 3) += 1         ' # referred

                        ' Case is folded here, so 'Treatment' and 'TREATMENT' match; any other
                        ' value, including empty, lands in slot 7.
                        Under_Care = GenDB.drStr(dr, "Under_Care").ToUpper

                        Select Case Under_Care
                            Case "NO PROBLEM"
                                data_vec(index + 5) += 1        ' # no problem
                            Case "TREATMENT"
                                data_vec(index + 6) += 1        ' # treatment
                            Case Else
                                data_vec(index + 7) += 1        ' # not examined
                        End Select
                    End If
                End If
                ' Despite its name, this holds the student key, which is compared against the next
                ' row to skip duplicates.
                last_yr_started = GenDB.drInt(dr, "Student_Key")
            Loop
            RptStuf.DB_Access.CloseDataReader(dr)

            ' num_grades still 1 here means no row opened a group; setting it to 0 makes FetchData
            ' end at once.
            If num_grades = 1 Then  'check for no data read:  SAME AS NO DATA AVAILABLE BUT CAME WITH RECORDS

                num_grades = 0      'will force No Data Available
            End If
        Catch ex As Exception
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptHearingSumry:DataInitialize")
        End Try
    End Sub

    Private Sub RptHearingSumry_FetchData(sender As Object, eArgs As GrapeCity.ActiveReports.SectionReport.FetchEventArgs) Handles MyBase.FetchData
        Try
            ' Returns num_grades rows. E.g. 3 year groups give num_grades 4: rows 0-2 for the
            ' groups and row 3 for the totals.
            curRec += 1
            If curRec >= num_grades Then
                eArgs.EOF = True
            Else
                eArgs.EOF = False
            End If

        Catch ex As Exception
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptHearingSumry:FetchData")
        End Try
    End Sub

    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        ' Static locals keep their values between Format calls on this instance, so index steps
        ' through the blocks in order.
        Static index As Integer = 0
        Dim grd As Integer
        Static grade_total As Integer
        Static year_total As Integer
        Static year_now As Integer = 0
        Dim temp_grd As String

        Try
            ' year_now 0 marks the first call, when the totals offset and bounds are set up.
            If year_now = 0 Then        'Get current school year
                ' Offset of the block after the last group, which collects the totals; e.g.
                ' num_grades 4 gives 27. With no data, num_grades is 0, the offset is -9 and
                ' nothing is filled.
                grade_total = num_grades * 9 - 9
                If grade_total < 0 Then Exit Sub
                year_total = data_vec.GetUpperBound(0)
                year_now = DateTime.Today.Year
                If DateTime.Today.Month < RptStuf.NA_Globals.StartDate.Month Then
                    year_now -= 1
                End If
            End If

            grd = index * 9
            ' Keeps reads inside the 162-slot array; the section then prints with whatever text it
            ' already has.
            If grd >= year_total Then
                LayoutAction = GrapeCity.ActiveReports.LayoutAction.PrintSection
            Else
                ' The last row shows the totals block, whose counters were summed as the earlier
                ' rows printed.
                If index = num_grades - 1 Then
                    txt_Grade.Text = "Total:"
                    Dim fnt_x As New GrapeCity.ActiveReports.Document.Drawing.Font(txt_Grade.Font, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Bold)
                    txt_Grade.Font = fnt_x
                Else
                    '               print grade
                    temp_grd = SharedFns.Convert_Grade(SharedFns.Calc_Grade(data_vec(grd))).Trim
                    ' Falls back to a placeholder when the grade lookup returns blank.
                    If temp_grd.Length = 0 Then
                        temp_grd = "~Grd"
                    End If
                    txt_Grade.Text = temp_grd
                End If
                index += 1
                txt_NumScreened.Text = data_vec(grd + 1).ToString("#,###,##0")
                ' Each group's counts are added into the totals block as its row prints, so the
                ' totals rely on every group row being formatted once before the last row.
                data_vec(grade_total + 1) += data_vec(grd + 1)    'running year total
                txt_Failed.Text = data_vec(grd + 2).ToString("#,###,##0")
                data_vec(grade_total + 2) += data_vec(grd + 2)    'running year total
                txt_Referred.Text = data_vec(grd + 3).ToString("#,###,##0")
                data_vec(grade_total + 3) += data_vec(grd + 3)    'running year total
                txt_Transferred.Text = data_vec(grd + 4).ToString("#,###,##0")
                data_vec(grade_total + 4) += data_vec(grd + 4)    'running year total
                '               NoProblem
                txt_NoProblem.Text = data_vec(grd + 5).ToString("#,###,##0")  'no problem
                data_vec(grade_total + 5) += data_vec(grd + 5)    'running year total
                txt_Treatment.Text = data_vec(grd + 6).ToString("#,###,##0")  'treatment
                data_vec(grade_total + 6) += data_vec(grd + 6)    'running year total
                '               Not Examined  (under_Care = null for unexamined)
                txt_NotExamined.Text = data_vec(grd + 7).ToString("#,###,##0")
                data_vec(grade_total + 7) += data_vec(grd + 7)    'running year total
                txt_NotScreened.Text = data_vec(grd + 8).ToString("#,###,##0")
                data_vec(grade_total + 8) += data_vec(grd + 8)    'running year total
            End If
        Catch ex As Exception
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptHearingSumry:Detail_Format")
        End Try
    End Sub

End Class
