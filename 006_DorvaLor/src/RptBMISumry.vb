' Builds a BMI percentile summary report. DataInitialize reads screening rows from the shared
' reader dr and turns each measurement into a BMI percentile. It tallies those by
' kindergarten-start year and gender into the flat array data_vec, then adds subtotals, totals and
' percentage shares. FetchData walks that array as three rows (F, M, All) per year block and skips
' blocks that were never filled. Detail_Format prints the counts and shares of the current row.
' All three handlers share data_vec, num_rows and curRec, so DataInitialize must finish before the
' first fetch.
Option Compare Text

Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document
Imports NAV4_DBAcc

Public Class RptBMISumry
    Inherits NABaseRpt

    ''' <summary>
    ''' Three report rows for each year block seen, plus three for the totals block; 0 means there
    ''' is nothing to print.
    ''' </summary>
    Dim num_rows As Int32
    ''' <summary>
    ''' Holds 18 blocks of 54 cells: one block per start year, with the last block (from 918)
    ''' holding totals. Each block has three 18-cell parts for F, M and other/All. Cell 0 of the
    ''' block holds its start year. Within each part, cells 1–7 are percentile bucket counts, 8 is
    ''' not screened, 9 is the total, and 10–17 give each count's share in tenths of a percent.
    ''' </summary>
    Dim data_vec() As Int32
    ''' <summary>
    ''' Index of the current report row; starting at -1 makes the first FetchData land on row 0. Row
    ''' r reads data_vec from r*18.
    ''' </summary>
    Dim curRec As Int32 = -1

    Dim HWs As HtsWts

    Private Sub RptBMISumry_ReportStart(ByVal sender As Object, ByVal e As EventArgs) Handles Me.ReportStart
        ShowRecordCount = False
        HWs = New HtsWts()
    End Sub

    Private Sub RptBMISumry_DataInitialize(ByVal sender As Object, ByVal e As EventArgs) Handles Me.DataInitialize
        Dim Gender, BMI_DiagnosisStr, BMIValue, HealthScreen_Result As String
        BMI_DiagnosisStr = "" : HealthScreen_Result = ""
        Dim Age, Grd, PrevGrade, GradeNum As Int32
        Dim StudentKey, PrevStudentKey, Grade_offset As Int32
        Dim BMI_Value, Wt, Ht, Pctile As Double
        Dim ProcessDate As DateTime

        Dim cnt As Int32 = 0
        StudentKey = -1
        Try
            ' Sized before the reader checks so Detail_Format's upper-bound test works even when
            ' there is no data.
            ReDim data_vec(971)
            If dr Is Nothing Then Exit Sub
            If Not dr.HasRows Then Exit Sub

            ReDim data_vec(971)
            num_rows = 0 + 3

            PrevGrade = -99
            ' Despite its name, this holds the cut-off start year from Get_Yr_Started_K(12).
            ' Earlier years are lumped into cut-off minus 1, and that value is also written into
            ' the totals block's year cell on the first row.
            PrevStudentKey = Get_Yr_Started_K(12)
            While dr.Read
                Grd = drShrt(dr, "Yr_Started_K")
                If cnt = 0 Then
                    Age = Grd
                    data_vec(918) = PrevStudentKey - 1
                End If
                cnt = cnt + 1 : ReportData.callingForm.Progress = cnt
                If Grd < PrevStudentKey Then Grd = PrevStudentKey - 1

                ' A new block starts whenever Yr_Started_K differs from the previous row, so rows
                ' must arrive grouped by that column. For example, years 2010, 2010, 2011 give
                ' blocks at offsets 0 and 54 and num_rows 3+6=9.
                If (PrevGrade <> Grd) Then
                    If (PrevGrade = -99) Then
                        GradeNum = 0
                    Else
                        GradeNum = GradeNum + 1
                    End If
                    Grade_offset = GradeNum * 54
                    data_vec(Grade_offset) = Grd
                    PrevGrade = Grd
                    num_rows += 3
                End If

                Gender = drStr(dr, "Gender", "X").Trim
                ' Appending X turns an empty gender into X, which falls into the third part at
                ' offset 36.
                Gender = (Gender & "X").Substring(0, 1).ToUpper
                Select Case Gender
                    ' From here on Grd is reused as the gender part offset.
                    Case "F" : Grd = 0
                    Case "M" : Grd = 18
                    Case Else : Grd = (2 * 18)
                End Select

                BMIValue = drStr(dr, "Screening_Value", "NoData")
                ' Rows without a screening value count as not screened. For unknown gender the
                ' count also goes straight into the totals block, because the later roll-up
                ' carries only F and M there.
                If BMIValue = "NoData" Then
                    data_vec(Grade_offset + Grd + 8) += 1
                    If Grd = (2 * 18) Then
                        data_vec(918 + Grd + 8) += 1
                    End If
                ElseIf StudentKey <> drInt(dr, "Student_Key") Then
                    HtWtParse(BMIValue, Ht, Wt)
                    ' Height and weight must both exceed 24; otherwise the row counts as not
                    ' screened.
                    If Ht > (2 * 12) AndAlso Wt > (2 * 12) Then
                        BMI_Value = Calc_BMI(Ht, Wt)
                        ProcessDate = drDat(dr, "Date_of_Birth")
                        ' Dates before 1900 are treated as missing and give age 0, which counts as
                        ' not screened below.
                        If ProcessDate < #1/1/1900# Then
                            Age = 0
                        ElseIf drDat(dr, "Screening_Date") < #1/1/1900# Then
                            Age = 0
                        Else
                            Age = Calc_Age(ProcessDate, drDat(dr, "Screening_Date"))
                            ' Age is in months. Past 216 it is capped at 216 plus the month
                            ' remainder, so 230 months becomes 216+2 = 218.
                            If Age > (18 * 12) Then Age = (18 * 12) + (Age Mod 12)
                        End If

                        ' Only ages of 36 months or more are looked up; younger children count as
                        ' not screened.
                        If Age > (2 * 18) - 1 Then
                            HWs.InterpolateStats(Gender, CShort(Age \ 12), (Age Mod 12), "B", BMI_Value, BMI_DiagnosisStr, BMIValue, HealthScreen_Result)
                            BMIValue = BMIValue.Replace("%", "")

                            ' A "?" from the lookup means no percentile could be given.
                            If BMIValue = "?" Then
                                data_vec(Grade_offset + Grd + 8) += 1
                                If Grd = (2 * 18) Then
                                    data_vec(918 + Grd + 8) += 1
                                End If
                            Else
                                Pctile = ParseDbl(BMIValue)
                                ' The buckets match the report columns 0–5, 5–10, 10–25, 25–75,
                                ' 75–90, 90–95 and above 95. For example, a percentile of 80 lands
                                ' in cell 5.
                                Select Case Pctile
                                    Case <= 5 : data_vec(Grade_offset + Grd + 1) += 1
                                    Case <= 2 * 5 : data_vec(Grade_offset + Grd + 2) += 1
                                    Case <= (5 * 5) : data_vec(Grade_offset + Grd + 3) += 1
                                    Case <= (15 * 5) : data_vec(Grade_offset + Grd + 4) += 1
                                    Case <= (18 * 5) : data_vec(Grade_offset + Grd + 5) += 1
                                    Case <= (19 * 5) : data_vec(Grade_offset + Grd + 6) += 1
                                    Case Else : data_vec(Grade_offset + Grd + 7) += 1
                                End Select
                            End If
                        Else
                            data_vec(Grade_offset + Grd + 8) += 1
                            If Grd = (2 * 18) Then
                                data_vec(918 + Grd + 8) += 1
                            End If
                        End If
                    Else
                        data_vec(Grade_offset + Grd + 8) += 1
                        If Grd = (2 * 18) Then
                            data_vec(918 + Grd + 8) += 1
                        End If
                    End If
                End If
                StudentKey = drInt(dr, "Student_Key")
            End While
            DB_Access.CloseDataReader(dr)

            ' num_rows still at 3 means no year block was started, so the report has no rows.
            If num_rows <= 3 Then
                num_rows = 0
            Else
                Dim thisvalue As Int32
                ' Roll-up: for each block and part, cells 1–8 are summed into cell 9. F and M
                ' counts are also added to the same block's All part, and for blocks 0–16 to the
                ' matching part of the totals block. F and M run before All, so All's total
                ' already includes them.
                For Grd = 0 To (55 \ 3) - 1
                    For Grade_offset = 0 To 2
                        thisvalue = 0
                        For Age = 0 To 7
                            PrevGrade = data_vec(Grd * 54 + Grade_offset * 18 + Age + 1)
                            If PrevGrade > 0 Then
                                thisvalue += PrevGrade
                                If Grade_offset < 2 Then
                                    data_vec(Grd * 54 + 36 + Age + 1) += PrevGrade
                                    If Grd < ((2 * 18) \ 2) - 1 Then
                                        data_vec(918 + Grade_offset * 18 + Age + 1) += PrevGrade
                                    End If
                                End If
                            End If
                        Next
                        data_vec(Grd * 54 + Grade_offset * 18 + 9) = thisvalue
                    Next
                Next

                ' Shares are stored in tenths of a percent: 3 of 8 gives 0.375*1000 = 375, printed
                ' as 37.5%. Parts with a zero total keep 0.
                For Grd = 0 To (55 \ 3) - 1
                    For Grade_offset = 0 To 2
                        thisvalue = data_vec(Grd * 54 + Grade_offset * 18 + 9)
                        If thisvalue > 0 Then
                            For Age = 0 To 7
                                Pctile = data_vec(Grd * 54 + Grade_offset * 18 + Age + 1) / thisvalue
                                data_vec(Grd * 54 + Grade_offset * 18 + Age + 10) = CInt(RoundNum((Pctile * 1000), 1))
                            Next
                        End If
                    Next
                Next
            End If

        Catch ex As Exception
            ' Errors are passed to Err_Hndler tagged with this handler's name.
            Err_Hndler(ex, ReportData.UserCancelled, "RptBMISumry:DataInitialize")
        End Try
    End Sub

    ''' <summary>
    ''' Each block yields three rows. The first row of a block is emitted only if the block's year
    ''' cell is nonzero; otherwise curRec jumps three rows at a time to the next nonzero block, or
    ''' to EOF after block 17. With blocks 0–1 and the totals filled, rows 0–5 print, then rows
    ''' 51–53.
    ''' </summary>
    Private Sub RptBMISumry_FetchData(ByVal sender As Object, ByVal eArgs As FetchEventArgs) Handles Me.FetchData
        Dim grd As Int32
        Try
            curRec += 1
            grd = curRec \ 3
            If grd > ((2 * 18) \ 2) - 1 Then
                eArgs.EOF = True
            ElseIf ((curRec Mod 3) <> 0) OrElse (data_vec(grd * (54)) <> 0) Then
                eArgs.EOF = False
            Else
                Do
                    grd += 1 : curRec += 3
                    If grd > ((2 * 18) \ 2) - 1 Then
                        eArgs.EOF = True : Exit Do
                    ElseIf (data_vec(grd * (54)) <> 0) Then
                        eArgs.EOF = False : Exit Do
                    End If
                Loop
            End If
        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptBMISumry:FetchData")
        End Try
    End Sub

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As EventArgs) Handles Detail.Format
        ' Static values persist across Detail calls. F_M_A counts the rows printed, and its Mod 3
        ' picks the F, M or All label.
        Static F_M_A As Int32 = 0
        Static year_started As Int32 = 0
        Static MaxOffset As Int32, num_elems As Int32

        Dim Offset As Int32, Idx As Int32, grdtxt As String, mytxt As String

        Try
            ' year_started doubles as a first-call flag. With num_rows 0, MaxOffset is negative,
            ' so nothing is set up and every call exits here.
            If year_started = 0 Then
                MaxOffset = (num_rows * 18) - (18)
                If MaxOffset < 0 Then
                    Exit Sub
                End If

                num_elems = data_vec.GetUpperBound(0)

                year_started = Date.Today.Year
                If Date.Today.Month < NA_Globals.StartDate.Month Then year_started -= 1
            End If

            Offset = (curRec * 18)
            Select Case F_M_A Mod 3
                Case 0 : mytxt = "/F"
                Case 1 : mytxt = "/M"
                Case 2 : mytxt = "/All"
                Case Else : mytxt = "/All"
            End Select
            ' An offset past the array's upper bound prints the section as laid out, without
            ' filling the fields.
            If Offset >= num_elems Then
                Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.PrintSection
            Else
                ' The last three printed rows are the totals, since year blocks fill from 0 and
                ' the totals block is fetched last; they are labelled Total and set in bold.
                If F_M_A >= num_rows - 3 Then
                    txt_Grade.Text = "Total" + mytxt
                    Dim hdrfont As GrapeCity.ActiveReports.Document.Drawing.Font
                    hdrfont = New GrapeCity.ActiveReports.Document.Drawing.Font(txt_Grade.Font, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Bold)
                    txt_Grade.Font = hdrfont
                Else
                    ' Idx is the start of the printed row's block: F_M_A 4 gives (4-1)*18 = 54,
                    ' the year cell of block 1, which is then converted to grade text.
                    Idx = (F_M_A - (F_M_A Mod 3)) * 18
                    grdtxt = Convert_Grade(Calc_Grade(data_vec(Idx))).Trim
                    If grdtxt.Length = 0 Then grdtxt = "~Grd"
                    txt_Grade.Text = grdtxt + mytxt
                End If

                F_M_A += 1
                txt_00_05_Num.Text = data_vec(Offset + 1).ToString("###,##0")
                ' Stored shares are in tenths, so multiplying by 0.1 gives percent: 375 prints as
                ' 37.5%.
                txt_00_05_Pct.Text = (0.1 * data_vec(Offset + 10)).ToString("###,##0.0") + "%"
                txt_05_10_Num.Text = data_vec(Offset + 2).ToString("###,##0")
                txt_05_10_Pct.Text = (0.1 * data_vec(Offset + 11)).ToString("###,##0.0") + "%"
                txt_10_25_Num.Text = data_vec(Offset + 3).ToString("###,##0")
                txt_10_25_Pct.Text = (0.1 * data_vec(Offset + 12)).ToString("###,##0.0") + "%"
                txt_25_75_Num.Text = data_vec(Offset + 4).ToString("###,##0")
                txt_25_75_Pct.Text = (0.1 * data_vec(Offset + 13)).ToString("###,##0.0") + "%"
                txt_75_90_Num.Text = data_vec(Offset + 5).ToString("###,##0")
                txt_75_90_Pct.Text = (0.1 * data_vec(Offset + 14)).ToString("###,##0.0") + "%"
                txt_90_95_Num.Text = data_vec(Offset + 6).ToString("###,##0")
                txt_90_95_Pct.Text = (0.1 * data_vec(Offset + 15)).ToString("###,##0.0") + "%"
                txt_95_100_Num.Text = data_vec(Offset + 7).ToString("###,##0")
                txt_95_100_Pct.Text = (0.1 * data_vec(Offset + 16)).ToString("###,##0.0") + "%"
                txt_NotScreened_Num.Text = data_vec(Offset + 8).ToString("###,##0")
                txt_NotScreened_Pct.Text = (0.1 * data_vec(Offset + 17)).ToString("###,##0.0") + "%"
                txt_Total.Text = data_vec(Offset + 9).ToString("###,##0")
            End If

        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptBMISumry:Detail_Format")
        End Try
    End Sub

End Class
