' Counts BMI screenings into underweight, normal, overweight, obese and not-screened categories
' for each year group and gender, then prints the counts and percentages with a totals group at
' the end. ReportStart creates the percentile lookup, and DataInitialize reads every reader row
' into the flat data_vec table and fills in totals and percentages. FetchData then steps through
' that table three lines per group, skipping unused groups, and Detail_Format labels and fills
' each printed line from the slice that curRec points to. The handlers share data_vec, num_rows
' and curRec, so DataInitialize must finish before the first fetch. Option Compare Text makes
' string tests such as "NoData" and "?" ignore case.
Option Compare Text

Imports NAV4_DBAcc

Public Class RptBMISumryCDC
    '
    ' The module collects BMI Numbers and Percentiles by grade group and gender for:
    '    Underweight, Normal, Overweight, Obese, Number Not-Screened and the Total
    '

    Private num_rows As Integer     ' Number of rows to be printed, including subtotals, summaries.
    ''' <summary>
    ''' Holds 18 blocks of 36 values (indices 0-647), one block per year group, each split into
    ''' 12-slot sub-blocks for F (0), M (12) and All (24); block 17 at 612 is the totals group. In a
    ''' sub-block, slots 1-5 hold the underweight, normal, overweight, obese and not-screened
    ''' counts, slot 6 their sum and slots 7-11 each share in tenths of a percent; slot 0 of a block
    ''' holds its Yr_Started_K value.
    ''' </summary>
    Private data_vec() As Integer
    ''' <summary>
    ''' Starts at -1 so the first FetchData moves it to 0; curRec * 12 is the sub-block start for
    ''' the current printed line.
    ''' </summary>
    Private curRec As Integer = -1
    ''' <summary>
    ''' Set when a record's year falls before the reference year and is folded into the earliest
    ''' group.
    ''' </summary>
    Private hasInvalidData As Boolean = False

    Private HWs As NAV4_DBAcc.HtsWts

    Private Sub RptBMISumry_ReportStart(sender As Object, e As System.EventArgs) Handles MyBase.ReportStart
        ShowRecordCount = False
        HWs = New NAV4_DBAcc.HtsWts
    End Sub

    ''' <summary>
    ''' Reads the whole result set once; rows must arrive grouped by Yr_Started_K, because a new
    ''' block starts each time that value changes.
    ''' </summary>
    Private Sub RptBMISumry_DataInitialize(sender As Object, e As System.EventArgs) Handles MyBase.DataInitialize
        Dim gender, b_val As String
        Dim str_null1 As String = ""
        Dim str_null2 As String = ""
        Dim row_Val, col_Val As Integer                         ' Loop Variables
        Dim age, gndr, baseData1, grp_Row, yr_Mark, AgeRef_Yr As Integer
        Dim rec_Cnt As Integer = 0
        Dim prior_id As Integer
        Dim row_Sum, cell_Val As Integer
        Dim b_Date As Date
        Dim BMI, pctile, stu_ht_in, stu_wt_lb As Double
        '
        prior_id = -1
        Try
            ' Leaving here keeps num_rows at 0, which makes Detail_Format stop at its lim_Col
            ' check.
            If dr Is Nothing Then
                Exit Sub
            ElseIf Not dr.HasRows Then
                Exit Sub
            End If
            '
            ReDim data_vec(647)
            ' Three lines are reserved for the totals group; each year group adds three more.
            num_rows = 3
            '
            yr_Mark = -99                                                                ' Force mark to start on first record
            AgeRef_Yr = SharedFns.Get_Yr_Started_K(12)
            Do While dr.Read()
                gndr = NAV4_DBAcc.GenDB.drShrt(dr, "Yr_Started_K")
                If rec_Cnt = 0 Then
                    row_Val = gndr
                    ' The totals block gets a year value in slot 0 like the other blocks, and
                    ' FetchData checks slot 0 against zero.
                    data_vec(612) = AgeRef_Yr - 1
                End If
                rec_Cnt += 1
                ReportData.callingForm.Progress = rec_Cnt
                ' Here gndr briefly holds the year before it is reused as the gender offset;
                ' earlier years are folded into AgeRef_Yr - 1.
                If gndr < AgeRef_Yr Then
                    gndr = AgeRef_Yr - 1
                    hasInvalidData = True
                End If
                '
                If yr_Mark <> gndr Then                                                     ' Save Mark when a year-group changes
                    If yr_Mark = -99 Then                                                    '   Reset to 0 at 1st data line
                        grp_Row = 0
                    Else
                        grp_Row += 1
                    End If
                    ' Mark start of next row
                    baseData1 = grp_Row * 36
                    data_vec(baseData1) = gndr
                    yr_Mark = gndr
                    num_rows += 3
                End If
                '
                gender = NAV4_DBAcc.GenDB.drStr(dr, "Gender", "X").Trim
                ' Appending "X" keeps an empty value from failing Substring and sends it to the
                ' unknown-gender offset.
                gender = (gender & "X").Substring(0, 1).ToUpper
                Select Case gender
                    Case "F"
                        gndr = 0
                    Case "M"
                        gndr = 12
                    Case Else
                        gndr = 24
                End Select
                '
                b_val = NAV4_DBAcc.GenDB.drStr(dr, "Screening_Value", "NoData")
                If b_val = "NoData" Then
                    data_vec(baseData1 + gndr + 5) += 1
                    ' Unknown-gender counts go straight into the All sub-block and the totals All;
                    ' F and M counts reach those places later, in the summing pass.
                    If gndr = 24 Then
                        data_vec(612 + gndr + 5) += 1              ' add in No-Screenings on the totals row
                    End If
                ElseIf prior_id <> NAV4_DBAcc.GenDB.drInt(dr, "Student_Key") Then
                    HtWtParse(b_val, stu_ht_in, stu_wt_lb)
                    ' Height and weight must both exceed 24 before a BMI is computed; otherwise
                    ' the row counts as not screened.
                    If stu_ht_in > 24 AndAlso stu_wt_lb > 24 Then
                        BMI = Calc_BMI(stu_ht_in, stu_wt_lb)
                        b_Date = NAV4_DBAcc.GenDB.drDat(dr, "Date_of_Birth")
                        ' A missing birth or screening date gives age 0, which fails the 35-month
                        ' test below and counts as not screened.
                        If b_Date < #1/3/1900# Then
                            age = 0
                        ElseIf NAV4_DBAcc.GenDB.drDat(dr, "Screening_Date") < #1/3/1900# Then
                            age = 0
                        Else
                            age = SharedFns.Calc_Age(b_Date, NAV4_DBAcc.GenDB.drDat(dr, "Screening_Date"))
                            ' Age is in months and is held within the 18th year while keeping the
                            ' month, e.g. 230 months becomes 216 + 230 Mod 12 = 218.
                            If age > 216 Then
                                age = 216 + age Mod 12
                            End If
                        End If
                        If age > 35 Then
                            ' The percentile text comes back in b_val, which is reused for it.
                            HWs.InterpolateStats(gender, CShort(age \ 12), age Mod 12, "B", BMI, str_null1, b_val, str_null2)
                            b_val = b_val.Replace("%", "")
                            If b_val = "?" Then
                                '  May have over-interpolated percentiles in either direction.
                                data_vec(baseData1 + gndr + 5) += 1
                                If gndr = 24 Then
                                    data_vec(612 + gndr + 5) += 1              ' add in No-Screenings on the totals row
                                End If
                            Else
                                pctile = SharedFns.ParseDbl(b_val)
                                ' Lower boundaries are inclusive: exactly 5 is normal, 85 overweight,
                                ' 95 obese.
                                Select Case pctile
                                    Case Is < 5.0#
                                        data_vec(baseData1 + gndr + 1) += 1
                                        If gndr = 24 Then data_vec(612 + gndr + 1) += 1
                                    Case Is < 85.0#
                                        data_vec(baseData1 + gndr + 2) += 1
                                        If gndr = 24 Then data_vec(612 + gndr + 2) += 1
                                    Case Is < 95
                                        data_vec(baseData1 + gndr + 3) += 1
                                        If gndr = 24 Then data_vec(612 + gndr + 3) += 1
                                    Case Else
                                        data_vec(baseData1 + gndr + 4) += 1
                                        If gndr = 24 Then data_vec(612 + gndr + 4) += 1
                                End Select
                            End If
                        Else
                            data_vec(baseData1 + gndr + 5) += 1
                            If gndr = 24 Then
                                data_vec(612 + gndr + 5) += 1              ' add in No-Screenings on the totals row
                            End If
                        End If
                    Else
                        data_vec(baseData1 + gndr + 5) += 1
                        If gndr = 24 Then
                            data_vec(612 + gndr + 5) += 1              ' add in No-Screenings on the totals row
                        End If
                    End If
                End If
                ' Updated for every row, including NoData rows, so the duplicate test only
                ' compares with the row just before.
                prior_id = NAV4_DBAcc.GenDB.drInt(dr, "Student_Key")
            Loop
            DB_Access.CloseDataReader(dr)
            '
            If num_rows <= 3 Then
                num_rows = 0
            Else
                ' Rows 0-16 add their F and M counts into the totals block before row 17 is
                ' reached, so row 17's own pass then carries the combined F and M totals into the
                ' totals All; unused blocks hold zeros and add nothing.
                For row_Val = 0 To 17
                    '
                    ' Calc the Total in position 6 of each block
                    ' and add the F and M counts into the All block and the totals row
                    '
                    For col_Val = 0 To 2
                        row_Sum = 0
                        For gndr = 0 To 4
                            cell_Val = data_vec((row_Val * 36) + (col_Val * 12) + gndr + 1)
                            If cell_Val > 0 Then
                                row_Sum += cell_Val
                                ' By the time col_Val reaches 2, the All sub-block already holds F
                                ' + M + unknown, so its slot 6 is the group total.
                                If col_Val < 2 Then
                                    data_vec((row_Val * 36) + 24 + gndr + 1) += cell_Val
                                    If row_Val < 17 Then
                                        data_vec(612 + (col_Val * 12) + gndr + 1) += cell_Val
                                    End If
                                End If
                            End If
                        Next
                        data_vec((row_Val * 36) + (col_Val * 12) + 6) = row_Sum
                    Next
                Next
                '
                ' Calc the Percentiles and save in position 7-11
                '
                For row_Val = 0 To 17
                    For col_Val = 0 To 2
                        row_Sum = data_vec((row_Val * 36) + (col_Val * 12) + 6)
                        If row_Sum > 0 Then
                            For gndr = 0 To 4
                                ' The share is count / slot 6 × 1000, e.g. 3 of 7 gives about
                                ' 428.6, stored as 429 and printed as 42.9%; sub-blocks with a
                                ' zero total keep 0 in slots 7-11.
                                pctile = data_vec((row_Val * 36) + (col_Val * 12) + gndr + 1) / row_Sum
                                data_vec(row_Val * 36 + col_Val * 12 + gndr + 7) = CInt(SharedFns.RoundNum(pctile * 1000, 1))
                            Next
                        End If
                    Next
                Next
            End If
        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptBMISumry:DataInitialize")
        End Try
    End Sub

    ''' <summary>
    ''' Each group yields three lines (F, M, All), so curRec \ 3 picks the block and curRec Mod 3
    ''' the sub-block. On a group's first line, blocks whose slot 0 is 0 are skipped by advancing
    ''' curRec three per block, and passing block 17 ends the report.
    ''' </summary>
    Private Sub RptBMISumry_FetchData(sender As Object, eArgs As GrapeCity.ActiveReports.SectionReport.FetchEventArgs) Handles MyBase.FetchData
        Dim row_Val As Integer
        Try
            curRec += 1
            row_Val = curRec \ 3                               ' automatically applies the floor function to an integer
            If row_Val > 17 Then
                eArgs.EOF = True
            ElseIf curRec Mod 3 <> 0 Then
                eArgs.EOF = False
            Else
                For row_Val = row_Val To 17
                    '   find the next record with data to display
                    If data_vec(row_Val * 36) <> 0 Then Exit For
                    curRec += 3
                Next
                eArgs.EOF = row_Val > 17
            End If
        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptBMISumry:FetchData")
        End Try
    End Sub

    ''' <summary>
    ''' The static locals keep their values between Format calls, so cur_Col counts the lines
    ''' printed and the setup runs only while ref_Yr is still 0.
    ''' </summary>
    Private Sub Detail_Format(sender As Object, e As System.EventArgs) Handles Detail.Format
        '
        ' Finish format by subtotaling where needed
        '
        Static cur_Col As Integer = 0                           ' Number of detail rows printed so far
        Static lim_Col As Integer
        Static max_Col As Integer
        Static ref_Yr As Integer = 0
        Dim index, col As Integer
        Dim row_Grade As String
        Dim grade_val As String
        '
        Try
            If ref_Yr = 0 Then                                             ' runs only the first time, until ref_Yr is found
                ' With no data num_rows is 0, giving -12, so formatting stops and ref_Yr stays 0.
                lim_Col = num_rows * 12 - 12
                If lim_Col < 0 Then
                    Exit Sub
                End If
                max_Col = data_vec.GetUpperBound(0)
                '
                ref_Yr = Date.Today.Year
                If Date.Today.Month < NA_Globals.StartDate.Month Then
                    ref_Yr -= 1
                End If
            End If
            index = curRec * 12
            '
            Select Case cur_Col Mod 3
                Case 0
                    grade_val = "/F"
                Case 1
                    grade_val = "/M"
                Case 2
                    grade_val = "/All"
                Case Else
                    grade_val = "/All"
            End Select
            '
            If index >= max_Col Then
                Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.PrintSection
            Else
                If cur_Col >= num_rows - 3 Then
                    txt_Grade.Text = "Total" & grade_val
                    txt_Grade.Font = New GrapeCity.ActiveReports.Document.Drawing.Font(txt_Grade.Font, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Bold)
                Else
                    ' Blocks fill from 0 in order and FetchData skips only unused ones, so
                    ' counting lines finds the same block as curRec does; e.g. cur_Col 4 reads the
                    ' year at index 36.
                    col = (cur_Col - cur_Col Mod 3) * 12                    ' start of the current grade group
                    row_Grade = SharedFns.Convert_Grade(CInt(SharedFns.Calc_Grade(data_vec(col)))).Trim
                    If row_Grade.Length = 0 Then
                        row_Grade = "~Grd"
                    End If
                    txt_Grade.Text = row_Grade & grade_val
                End If
                cur_Col += 1
                '
                txt_00_05_Num.Text = data_vec(index + 1).ToString("###,##0")
                ' Slots 7-11 hold tenths of a percent, so 0.1 times the stored value is the
                ' percentage shown.
                txt_00_05_Pct.Text = (0.1 * data_vec(index + 7)).ToString("###,##0.0") & "%"
                '
                txt_05_85_Num.Text = data_vec(index + 2).ToString("###,##0")
                txt_05_85_Pct.Text = (0.1 * data_vec(index + 8)).ToString("###,##0.0") & "%"
                '
                txt_85_95_Num.Text = data_vec(index + 3).ToString("###,##0")
                txt_85_95_Pct.Text = (0.1 * data_vec(index + 9)).ToString("###,##0.0") & "%"
                '
                txt_95_100_Num.Text = data_vec(index + 4).ToString("###,##0")
                txt_95_100_Pct.Text = (0.1 * data_vec(index + 10)).ToString("###,##0.0") & "%"
                '
                txt_NotScreened_Num.Text = data_vec(index + 5).ToString("###,##0")
                txt_NotScreened_Pct.Text = (0.1 * data_vec(index + 11)).ToString("###,##0.0") & "%"
                '
                txt_Total.Text = data_vec(index + 6).ToString("###,##0")
            End If
        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptBMISumry:Detail_Format")
        End Try
    End Sub

End Class
