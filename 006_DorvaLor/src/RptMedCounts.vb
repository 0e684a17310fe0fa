' Builds a table of visit counts per medication, or per procedure, over six nested date windows
' for an ActiveReports section report. DataInitialize runs the report's queries, reads the
' visit-date range back out of the SQL filter text, works out the window start dates, tallies each
' row into a flat count array and appends a Total row. It then re-queries a limited row set only
' to define the report fields. Detail_Format prints one name and its six counts per call from the
' shared medNames and medCnts, stepping EntryN until every entry has been shown.
Imports GrapeCity.ActiveReports.SectionReportModel
Imports NAV4_DBAcc

Partial Public Class RptMedCounts

    ' The two queries GenericReport.RetrieveData runs: 0 counts the rows, 1 reads them.
    Private Enum eTblTy
        CountOnly = 0
        CountAndSelect = 1
    End Enum

    Public Overrides Sub NABaseRpt_DataInitialize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DataInitialize
        Try
            Dim i As Integer
            Dim j As Integer
            Dim k As Integer
            Dim datStart As Date
            Dim datEnd As Date
            Dim datCrnt As Date
            Dim aryD(5) As Date
            Dim fld As String
            Dim cols As Integer
            Dim cmd As String
            Dim anEntryN As Integer = ReportData.SubReportNo
            ' Sub-report 1 lists procedures, so the first column header changes and codes are
            ' later mapped to procedure names.
            If (anEntryN = 1) Then
                lbl_Hdr1.Text = "Procedure"
            End If
            cols = ReportData.RetrieveData(eTblTy.CountOnly)
            ' If the select finds no rows, the report is cancelled even when the count is not 0.
            j = ReportData.RetrieveData(eTblTy.CountAndSelect, "")
            If (j < 1) Then
                cols = 0
            End If
            Call Do_Events()
            dr = ReportData.Recordset
            ' Progress is driven by the row count; on cancel the reader is dropped before CancelAR
            ' so nothing else reads it.
            ReportData.callingForm.Progress = cols
            If (cols = 0) Then
                dr = Nothing
                CancelAR(Me)
                Exit Sub
            End If
            fld = RptStuf.SQL_Stmt_Get(ReportData)
            ' These defaults apply when the SQL text holds no visit-date filter.
            datEnd = Today
            datStart = NAV4_DBAcc.SharedFns.Get_RecentStartDate()
            If (fld.Length > 0) Then
                ' The match needs a space after the column name, so a filter like VISIT_DATE<'x'
                ' leaves the default range in place.
                j = fld.ToUpper.IndexOf("VISIT_DATE ")
                If (j <> -1) Then
                    If (fld.ToUpper.IndexOf("VISIT_DATE BETWEEN") > -1) Then
                        ' For BETWEEN 'A' AND 'B', the first quoted value after AND becomes the
                        ' end date, and the first quoted value after VISIT_DATE becomes the start
                        ' date.
                        k = fld.ToUpper.IndexOf(" AND ", j)
                        If (k > -1) Then
                            i = fld.IndexOf("'", k)
                            If (i > -1) Then
                                k = fld.IndexOf("'", i + 1)
                                If (k > -1) Then
                                    datEnd = CDate(fld.Substring(i + 1, k - i - 1))
                                    i = fld.IndexOf("'", j)
                                    If (i > -1) Then
                                        k = fld.IndexOf("'", i + 1)
                                        If (k > -1) Then
                                            datStart = CDate(fld.Substring(i + 1, k - i - 1))
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    ElseIf (fld.ToUpper.IndexOf("VISIT_DATE <") > -1) Then
                        k = fld.IndexOf("'", j)
                        If (k > -1) Then
                            i = fld.IndexOf("'", k + 1)
                            If (i > -1) Then
                                datEnd = CDate(fld.Substring(k + 1, i - k - 1))
                            End If
                        End If
                    ElseIf (fld.ToUpper.IndexOf("VISIT_DATE >") > -1) Then
                        k = fld.IndexOf("'", j)
                        If (k > -1) Then
                            i = fld.IndexOf("'", k + 1)
                            If (i > -1) Then
                                datStart = CDate(fld.Substring(k + 1, i - k - 1))
                            End If
                        End If
                    End If
                End If
            End If
            ' Sunday is day 1 here, so Sunday steps back 6 days and any other day steps back to
            ' Monday; Wednesday (4) gives 2-4 = -2, two days earlier.
            i = Weekday(datEnd, FirstDayOfWeek.Sunday)
            If (i = 1) Then
                i = -6
            Else
                i = 2 - i
            End If
            aryD(0) = datEnd
            datCrnt = datEnd.AddDays(i)
            ' Each window start is clamped to datStart so no column counts visits from before the
            ' report range.
            If (datCrnt < datStart) Then
                datCrnt = datStart
            End If
            aryD(1) = datCrnt
            ' The two-week window starts on the Monday one week before the current week's Monday.
            datCrnt = datCrnt.AddDays(-7)
            If (datCrnt < datStart) Then
                datCrnt = datStart
            End If
            aryD(2) = datCrnt
            ' The current-month window starts on the first of datEnd's month, and the two-month
            ' window one month before that.
            datCrnt = DateSerial(Year(datEnd), datEnd.Month, 1)
            If (datCrnt < datStart) Then
                datCrnt = datStart
            End If
            aryD(3) = datCrnt
            datCrnt = aryD(3).AddMonths(-1)
            If (datCrnt < datStart) Then
                datCrnt = datStart
            End If
            aryD(4) = datCrnt
            datCrnt = NAV4_DBAcc.SharedFns.Get_RecentStartDate(datEnd)
            If (datCrnt < datStart) Then
                datCrnt = datStart
            End If
            aryD(5) = datCrnt
            ' CRLF puts the window name and its start date on separate header lines.
            lbl_Hdr2.Text = "Current Day" & CRLF & aryD(0).ToString("MM/dd/yy")
            lbl_Hdr3.Text = "Current Week" & CRLF & aryD(1).ToString("MM/dd/yy") & " -"
            lbl_Hdr4.Text = "Two Weeks" & CRLF & aryD(2).ToString("MM/dd/yy") & " -"
            lbl_Hdr5.Text = "Current Month" & CRLF & aryD(3).ToString("MM/dd/yy") & " -"
            lbl_Hdr6.Text = "Two Months" & CRLF & aryD(4).ToString("MM/dd/yy") & " -"
            lbl_Hdr7.Text = aryD(5).ToString("MM/dd/yy") & " - " & CRLF & aryD(0).ToString("MM/dd/yy")
            ' Init. the count array & medication names array.
            medNames = New System.Collections.Generic.List(Of String)()
            ' Six slots hold the counts for the first name, and each later new name grows the
            ' array by six more.
            ReDim medCnts(5)
            ' Loop thru the pt's pertinent information and count how many 
            ' times each medication is given.
            While (dr.Read())
                ' Rows with a blank code are skipped entirely.
                fld = GenDB.drStr(dr, "Med_Code").Trim
                If (fld.Length > 0) Then
                    datCrnt = GenDB.drDat(dr, "Visit_Date", #1/1/1900#)
                    If (datCrnt >= datStart) AndAlso (datCrnt <= datEnd) Then
                        If (anEntryN = 1) Then
                            ' A code that does not parse to a positive number becomes an empty
                            ' name, so all such rows share one blank-named entry.
                            i = NAV4_DBAcc.SharedFns.ParseInt(fld, -1)
                            If (i > 0) Then
                                fld = NAV4_DBAcc.SharedFns.Get_Proc_Name(CShort(i))
                            Else
                                fld = ""
                            End If
                        End If
                        i = medNames.IndexOf(fld)
                        If (i = -1) Then
                            Call medNames.Add(fld)
                            i = medNames.Count - 1
                            ' ReDim Preserve keeps the earlier counts and zero-fills the six new
                            ' slots at i*6 to i*6+5.
                            ReDim Preserve medCnts(i * 6 + 5)
                        End If
                        ' A visit on the end date counts in all six columns; later branches start
                        ' at the widest window the date reaches and add it to the wider ones.
                        If (datCrnt = aryD(0)) Then
                            medCnts(i * 6 + 0) += 1
                            medCnts(i * 6 + 1) += 1
                            medCnts(i * 6 + 2) += 1
                            medCnts(i * 6 + 3) += 1
                            medCnts(i * 6 + 4) += 1
                            medCnts(i * 6 + 5) += 1
                        ElseIf (datCrnt >= aryD(1)) Then
                            medCnts(i * 6 + 1) += 1
                            medCnts(i * 6 + 2) += 1
                            ' The current week can start in the previous month, so the month
                            ' column is checked separately here.
                            If (datCrnt >= aryD(3)) Then
                                medCnts(i * 6 + 3) += 1
                            End If
                            medCnts(i * 6 + 4) += 1
                            medCnts(i * 6 + 5) += 1
                        ElseIf (datCrnt >= aryD(2)) Then
                            medCnts(i * 6 + 2) += 1
                            If (datCrnt >= aryD(3)) Then
                                medCnts(i * 6 + 3) += 1
                            End If
                            medCnts(i * 6 + 4) += 1
                            medCnts(i * 6 + 5) += 1
                        ElseIf (datCrnt >= aryD(3)) Then
                            medCnts(i * 6 + 3) += 1
                            medCnts(i * 6 + 4) += 1
                            medCnts(i * 6 + 5) += 1
                        ElseIf (datCrnt >= aryD(4)) Then
                            medCnts(i * 6 + 4) += 1
                            medCnts(i * 6 + 5) += 1
                        ElseIf (datCrnt >= aryD(5)) Then
                            medCnts(i * 6 + 5) += 1
                        End If
                    End If
                End If
            End While
            Call DB_Access.CloseDataReader(dr)
            ' A Total row is added only when there are at least two names.
            If (medNames.Count > 1) Then
                Call medNames.Add("Total:")
                i = medNames.Count - 1
                ReDim Preserve medCnts(i * 6 + 5)
                For j = 0 To 5
                    cols = 0
                    For i = 0 To medNames.Count - 2
                        cols += medCnts(i * 6 + j)
                    Next
                    ' After the inner loop, i equals medNames.Count - 1, the Total slot; with
                    ' three names plus Total, i is 3 and the sum goes to 3*6+j.
                    medCnts(i * 6 + j) = cols
                Next
            End If
            ' Put together the query to get the # of med's & create the recordset to pass to PrintReport.
            fld = ReportData.GetSQLStatement(eTblTy.CountAndSelect)
            ' This strips the leading six characters, the word Select, so the rest can be
            ' re-prefixed with a Top clause.
            fld = fld.Substring(6)
            ' The match is case-sensitive; cutting at " Where " removes the filter, and Top limits
            ' the rows to the number of output lines.
            i = fld.IndexOf(" Where ")
            If (i > 0) Then
                fld = fld.Substring(0, i)
            End If
            cmd = "Select Top " & medNames.Count.ToString & fld
            Call ReportData.RetrieveData(eTblTy.CountAndSelect, cmd)
            dr = ReportData.Recordset
            Fields.Clear()
            ' Report fields are taken from the reader's column names; the printed values come from
            ' medNames and medCnts, not from this data.
            cols = dr.FieldCount - 1
            For i = 0 To cols
                Fields.Add(dr.GetName(i))
            Next i
        Catch ex As System.Exception
            Call Err_Hndler(ex, ReportData.UserCancelled, "RptMedCounts:DataInitialize")
        End Try
    End Sub

    Private medNames As System.Collections.Generic.List(Of String)
    ''' <summary>
    ''' Flat table of six counts per entry at index entry*6+column: day, week, two weeks, month, two
    ''' months, and the range from aryD(5).
    ''' </summary>
    Private medCnts() As Integer
    ''' <summary>
    ''' Index of the next entry for Detail_Format to print; it starts at 0 and is not reset in
    ''' DataInitialize.
    ''' </summary>
    Private EntryN As Integer

    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        Try
            ' If the section is formatted again after the last entry, nothing is written and
            ' reading stops.
            If (EntryN >= medNames.Count) Then
                StopReading = True
            Else
                CurrentRecord += 1
                txt_Med.Text = medNames(EntryN)
                ' The format string groups thousands and prints 0 for an empty count.
                txt_CurrentDay.Text = medCnts(EntryN * 6).ToString("#,###,##0")
                txt_CurrentWeek.Text = medCnts(EntryN * 6 + 1).ToString("#,###,##0")
                txt_2Weeks.Text = medCnts(EntryN * 6 + 2).ToString("#,###,##0")
                txt_CurrentMonth.Text = medCnts(EntryN * 6 + 3).ToString("#,###,##0")
                txt_2Months.Text = medCnts(EntryN * 6 + 4).ToString("#,###,##0")
                txt_CurrentYear.Text = medCnts(EntryN * 6 + 5).ToString("#,###,##0")
            End If
            EntryN += 1
            ' Stopping right after the last entry keeps the report from asking for another detail
            ' row.
            If (EntryN >= medNames.Count) Then
                StopReading = True
            End If
        Catch ex As Exception
            Call Err_Hndler(ex, ReportData.UserCancelled, "RptMedCounts:Detail")
        End Try
    End Sub

End Class
