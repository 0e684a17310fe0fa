' Gathers nurse-visit statistics over one or more date frames and prints one detail row per frame.
' DataInitialize works out each frame's start and end, stores them as a pair in dats, then calls
' Get_Data once per frame. Get_Data queries Visit_Log and adds six running totals per frame into
' mins. Detail_Format reads dats and mins through the row counter rowIdx, so both arrays must be
' filled before the first row is formatted. Sub-report 1 yields a single frame taken from the
' filter's date condition; any other sub-report yields six calendar frames ending at a reference
' date.
Option Compare Text

Imports System.Collections.ObjectModel
Imports NAV4_DBAcc

Public Class RptNurseStats : Inherits NABaseRpt

    ''' <summary>
    ''' Frame bounds in pairs: frame n starts at dats(2n) and ends at dats(2n+1), and both are used
    ''' as an inclusive Between range.
    ''' </summary>
    Private dats() As Date
    ''' <summary>
    ''' Six totals per frame starting at index 6n: student visit count, other visit count, student
    ''' minutes, other minutes, non-admin minutes with overlaps merged, and admin minutes.
    ''' </summary>
    Private mins() As Integer
    ''' <summary>
    ''' Number of frames, 1 or 6; also the number of Get_Data calls and of detail rows printed.
    ''' </summary>
    Private numRecs As Integer

    ''' <summary>
    ''' Adds one frame's totals into mins starting at indx*6. It adds rather than sets, so the slots
    ''' must start at zero, which the ReDim in DataInitialize gives. The parameter hides the field
    ''' of the same name, but the caller passes that field, so the same array is updated.
    ''' </summary>
    Public Sub Get_Data(SQL_stmt As String, indx As Integer, startdat As Date, endDat As Date, mins() As Integer)

        Dim dr As SqlClient.SqlDataReader = Nothing
        Dim stTm, endTm As Integer
        Dim el As Integer
        Dim lstDat As Date
        Dim lstEnd As Integer

        Try

            ' Visit_Log and the revision view come first, and each table the report filter uses is
            ' added once, so Bld_JoinClause joins every table the extra conditions refer to.
            Dim tbls As Collection(Of String) = New Collection(Of String)
            tbls.Add("Visit_Log")
            tbls.Add("vwHighest_Revno")
            Dim ky As String

            For lp As Integer = 0 To ReportData.TableList.Count - 1
                ky = ReportData.TableList.Item(lp)
                If Not tbls.Contains(ky) Then tbls.Add(ky)
            Next

            ky = Table_Abbr("Visit_Log")
            Dim sqlStr As String = "Select " & ky & ".Student_Key, " & ky & ".Visit_Type, " & ky & ".Visit_Date, "
            sqlStr &= ky & ".Time_In, " & ky & ".Time_Out"
            sqlStr &= " From " & Bld_JoinClause(tbls)
            ' A non-empty filter is taken to carry its own Where, so further conditions are joined
            ' to it with And.
            If SQL_stmt.Length > 0 Then
                sqlStr &= " " & SQL_stmt & " And "
            Else
                sqlStr &= " Where "
            End If
            ' Only visits with a Time_Out above zero are read, so visits without an end time add
            ' nothing.
            sqlStr &= ky & ".Time_Out > 0 And "

            sqlStr &= ky & ".Visit_Date Between "
            sqlStr &= GenDB.Prep_Fld(startdat)
            sqlStr &= " And " & GenDB.Prep_Fld(endDat)
            sqlStr &= " And " & ky & ".Revision_No = " & Table_Abbr("vwHighest_Revno") & ".Rev_No"
            ' The overlap merge below compares each visit only with the latest end seen so far
            ' that day, so rows must arrive sorted by date and then by start time.
            sqlStr &= " Order By " & ky & ".Visit_Date, " & ky & ".Time_In"

            Try
                Do_Events()
                ' If the query fails, the error is shown and the sub exits; Finally still closes
                ' the reader, and this frame's totals stay unchanged.
                dr = DB_Access.Run_SQL_Select(NA_Globals.DBType, sqlStr)
            Catch ex As Exception
                errhdlr.ErrorData(-1, "Error retrieving Visit data.", ex.Message, "", "RptNurseStats:Get_Data")
                errhdlr.Display()
                errhdlr.Clear()
                Exit Sub
            End Try

            ' Frame 0 uses slots 0 to 5 and frame 2 uses slots 12 to 17.
            el = indx * 6

            ' A date older than any visit makes the first row start a new day.
            lstDat = New Date(1980, 1, 1)
            lstEnd = 0
            If dr.HasRows Then
                While dr.Read
                    stTm = GenDB.drShrt(dr, "Time_In")
                    endTm = GenDB.drShrt(dr, "Time_Out")
                    Dim elap As Integer = Elapsed_Time(stTm, endTm)            ' Elapsed time in minutes.

                    ' Set minimum elapsed time to one minute.
                    If elap < 1 Then elap = 1
                    ' Admin time goes only to slot 5; it is not counted as a visit and not merged
                    ' into slot 4.
                    If GenDB.drStr(dr, "Visit_Type") = "Admin" Then
                        mins(el + 5) += elap
                    Else    ' Not admin, so it's nurse or service visit.

                        ' Student visits add one visit and their full minutes to slots 0 and 2,
                        ' and all other visits add to slots 1 and 3.
                        If isStudent(GenDB.drInt(dr, "Student_Key")) Then
                            mins(el) += 1
                            mins(el + 2) += elap
                        Else
                            mins(el + 1) += 1
                            mins(el + 3) += elap
                        End If

                        ' Slot 4 counts time when at least one non-admin visit was open, with
                        ' lstEnd holding the latest end so far that day. Example: 9:00-9:20 then
                        ' 9:10-9:30 add 20 then 10; a third visit 9:12-9:25 adds 0, so slot 4 gets
                        ' 30 while slots 2 and 3 together get 20+20+13.
                        If lstDat = GenDB.drDat(dr, "Visit_Date") Then
                            ' A visit starting after the latest end opens a new busy stretch and
                            ' keeps its full minutes.
                            If lstEnd < stTm Then
                                lstEnd = endTm
                            ElseIf lstEnd < endTm Then
                                elap = Elapsed_Time(lstEnd, endTm)      ' Elapsed time in minutes.
                                lstEnd = endTm
                            Else
                                elap = 0
                            End If
                        Else
                            ' A new day restarts the merge, and this visit's full minutes count.
                            lstDat = GenDB.drDat(dr, "Visit_Date")
                            lstEnd = endTm
                        End If

                        mins(el + 4) += elap
                    End If
                    Do_Events()
                End While
            End If

        Catch ex As Exception

            errhdlr.ErrorData(-1, "Error reading Visit data.", ex.Message, "", "RptNurseStats:Get_Data")
            errhdlr.Display()
            errhdlr.Clear()
        Finally
            ' Runs on every exit path, including the early Exit Sub after a failed query.
            DB_Access.CloseDataReader(dr)
        End Try

    End Sub

    ''' <summary>
    ''' Builds the frames, fills their totals, then fetches a small row set that drives the detail
    ''' band.
    ''' </summary>
    Public Overrides Sub NABaseRpt_DataInitialize(sender As Object, e As EventArgs) Handles MyBase.DataInitialize
        Dim posA As Integer
        Dim posB As Integer
        Dim sqlgen As String
        Dim SQL_Stmt As String
        Dim today As Date

        Try
            SQL_Stmt = SQL_Stmt_Get(ReportData)

            ' Sub-report 1 has one frame whose bounds come from the filter's Visit_Date condition;
            ' otherwise the bounds fall back to a recent start date through today.
            If ReportData.SubReportNo = 1 Then
                numRecs = 1
                ReDim dats(2)
                ReDim mins(5)

                If SQL_Stmt.Length = 0 Then
                    dats(0) = SharedFns.Get_RecentStartDate()
                    dats(1) = Date.Today
                Else
                    ' Matching is case-insensitive through ToLower; the dates themselves are read
                    ' from the statement as written.
                    posA = SQL_Stmt.ToLower.IndexOf("visit_date ")
                    If posA = -1 Then
                        dats(0) = SharedFns.Get_RecentStartDate()
                        dats(1) = Date.Today
                    ElseIf SQL_Stmt.ToLower.IndexOf("visit_date between") > -1 Then   ' Date is range
                        posB = SQL_Stmt.ToLower.IndexOf(" and ", posA)
                        If posB = -1 Then
                            dats(0) = SharedFns.Get_RecentStartDate()
                            dats(1) = Date.Today
                        Else
                            ' Skips the 18 characters of "visit_date between" and takes the text
                            ' up to " and ", with quotes removed, as the start. The end is the
                            ' next quoted value after " and ", so "Visit_Date Between 'A' And 'B'"
                            ' gives A to B.
                            dats(0) = CDate(SQL_Stmt.Substring(posA + 18, posB - posA - 18).Trim.Replace("'", ""))
                            posA = SQL_Stmt.IndexOf("'", posB)
                            If posA = -1 Then
                                dats(1) = Date.Today
                            Else
                                posB = SQL_Stmt.IndexOf("'", posA + 1)
                                If posB = -1 Then
                                    dats(1) = Date.Today
                                Else
                                    dats(1) = CDate(SQL_Stmt.Substring(posA + 1, posB - posA - 1))
                                End If
                            End If
                        End If
                    ElseIf SQL_Stmt.ToLower.IndexOf("visit_date <") > -1 Then   ' Date is less than.
                        ' For a less-than condition, the first quoted value is the end, and the
                        ' start is derived from it by Get_RecentStartDate.
                        posB = SQL_Stmt.IndexOf("'", posA)
                        If posB = -1 Then
                            dats(1) = Date.Today
                        Else
                            posA = SQL_Stmt.IndexOf("'", posB + 1)
                            If posA = 0 Then
                                dats(1) = Date.Today
                            Else
                                dats(1) = CDate(SQL_Stmt.Substring(posB + 1, posA - posB - 1))
                            End If
                        End If
                        dats(0) = SharedFns.Get_RecentStartDate(dats(1))
                    ElseIf SQL_Stmt.ToLower.IndexOf("visit_date >") > -1 Then    ' Date is greater than.
                        ' For a greater-than condition, the quoted value is the start, and the end
                        ' is always today.
                        posB = SQL_Stmt.IndexOf("'", posA)
                        If posB = -1 Then
                            dats(0) = Date.Today
                        Else
                            posA = SQL_Stmt.IndexOf("'", posB + 1)
                            If posA = 0 Then
                                dats(0) = Date.Today
                            Else
                                dats(0) = CDate(SQL_Stmt.Substring(posB + 1, posA - posB - 1))
                            End If
                        End If
                        dats(1) = Date.Today
                    End If  ' If posA...    
                End If  'if sql_stmt.length...
            Else
                ' Other sub-reports use six frames anchored to a reference date: the end of a
                ' Between range or a less-than date, otherwise today.
                numRecs = 6

                If SQL_Stmt.Length = 0 Then
                    today = Date.Today
                Else
                    posA = SQL_Stmt.ToLower.IndexOf("visit_date ")
                    If posA = -1 Then
                        today = Date.Today
                    ElseIf SQL_Stmt.ToLower.IndexOf("visit_date between") > -1 Then   ' Date is range
                        posB = SQL_Stmt.ToLower.IndexOf(" and ", posA)
                        If posB = -1 Then
                            today = Date.Today
                        Else
                            ' Only the range's end date is read here; its start plays no part in
                            ' the six frames.
                            posA = SQL_Stmt.IndexOf("'", posB)
                            If posA = -1 Then
                                today = Date.Today
                            Else
                                posB = SQL_Stmt.IndexOf("'", posA + 1)
                                If posB = -1 Then
                                    today = Date.Today
                                Else
                                    today = CDate(SQL_Stmt.Substring(posA + 1, posB - posA - 1))
                                End If
                            End If
                        End If
                    ElseIf SQL_Stmt.ToLower.IndexOf("visit_date <") > -1 Then   ' Date is less than.
                        posB = SQL_Stmt.IndexOf("'", posA)
                        If posB = -1 Then
                            today = Date.Today
                        Else
                            posA = SQL_Stmt.IndexOf("'", posB + 1)
                            If posA = 0 Then
                                today = Date.Today
                            Else
                                today = CDate(SQL_Stmt.Substring(posB + 1, posA - posB - 1))
                            End If
                        End If
                    ElseIf SQL_Stmt.ToLower.IndexOf("visit_date >") > -1 Then    ' Date is greater than.
                        today = Date.Today
                    Else
                        today = Date.Today
                    End If  ' If posA...    
                End If  'if sql_stmt.length...

                ReDim dats(11)
                ' Offset back to Monday. Weekday counts Sunday as 1, so Wednesday (4) gives 2-4 =
                ' -2, and Sunday gives -6, the Monday before it.
                posA = Weekday(today, FirstDayOfWeek.Sunday)
                If posA = 1 Then
                    posA = -6
                Else
                    posA = 2 - posA
                End If

                dats(0) = today
                dats(1) = today          ' totals for this day
                Dim dt As Date = today.AddDays(posA)
                dats(2) = dt             ' monday of this week
                dats(3) = today          ' totals for this week
                dats(4) = dt.AddDays(-7)  ' monday of last week
                dats(5) = dt.AddDays(-1)  ' sunday of last week
                dats(6) = DateSerial(Year(today), today.Month, 1)  ' first day of this month
                dats(7) = today          ' totals for this month
                ' Last month runs from the first of the previous month to the day before this
                ' month's first.
                dats(8) = dats(6).AddMonths(-1)  ' first day of last month
                dats(9) = dats(6).AddDays(-1)    ' last day of last month
                dats(10) = SharedFns.Get_RecentStartDate(today)  ' Get start of year.
                dats(11) = today          ' totals for this year
                ' 36 zeroed slots, six per frame, in the order Detail_Format labels them: day,
                ' this week, last week, this month, last month, this year.
                ReDim mins(35)
            End If
            ' Tells the calling form how many steps to expect, then reports progress as each frame
            ' is gathered.
            ReportData.callingForm.numRecs = numRecs
            For posA = 0 To numRecs - 1
                ReportData.callingForm.Progress = posA
                ' Each call gets the same filter and one frame's bounds.
                Get_Data(SQL_Stmt, posA, dats(posA * 2), dats(posA * 2 + 1), mins)
            Next
            ReportData.callingForm.Progress = posA

            ' The report needs numRecs detail rows. Detail_Format never reads their Student_Key
            ' values; it works from rowIdx.
            sqlgen = "Select top " & numRecs.ToString() & " Student_Key From Students"

            ReportData.RetrieveData(1, sqlgen)
            dr = ReportData.Recordset

            ' The report's fields mirror the columns of the retrieved record set.
            Fields.Clear()
            For lp As Integer = 0 To dr.FieldCount - 1
                Fields.Add(dr.GetName(lp))
            Next

        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptNurseStats:DataInitialize")
        End Try

    End Sub

    Private Sub RptNurseStats_ReportStart(sender As Object, e As EventArgs) Handles MyBase.ReportStart
        ' The rows only stand for frames, so their count is not shown.
        ShowRecordCount = False
    End Sub

    ''' <summary>
    ''' Index of the frame the next detail row prints; it goes up by one for each formatted row.
    ''' </summary>
    Private rowIdx As Integer

    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        Dim dtmsg As String = ""

        Try
            ' rowIdx counts rows formatted so far and picks the frame. Reading stops once every frame
            ' has printed.
            If rowIdx >= numRecs Then
                StopReading = True
            Else

                If ReportData.SubReportNo = 1 Then
                    ' The single frame shows as start - end.
                    dtmsg = dats(0).ToString("M/d/yy") & " - " & dats(1).ToString("M/d/yy")
                Else
                    Select Case rowIdx
                        Case 0
                            dtmsg = "This Day ("
                        Case 1
                            dtmsg = "This Week ("
                        Case 2
                            dtmsg = "Last Week ("
                        Case 3
                            dtmsg = "This Month ("
                        Case 4
                            dtmsg = "Last Month ("
                        Case 5
                            dtmsg = "This Year ("
                    End Select


                    Dim dtString As String = dats(rowIdx * 2).ToString("M/d/yy")
                    dtmsg &= dtString

                    ' The day frame shows one date because its start and end are both the
                    ' reference date.
                    If rowIdx > 0 Then
                        dtString = dats(rowIdx * 2 + 1).ToString("M/d/yy")
                        dtmsg &= " - " & dtString
                    End If
                    dtmsg &= ")"
                End If      ' If ...subreportNo = 1 Then

                txt_DateRange.Text = dtmsg
                ' Visit counts show as students / others with thousands separators, and a zero
                ' shows as 0; minute totals go through fmt_HrsMins.
                txt_NoStudents.Text = mins(rowIdx * 6).ToString("###,##0") & " / " & mins(rowIdx * 6 + 1).ToString("###,##0")
                txt_StudentMins.Text = fmt_HrsMins(mins(rowIdx * 6 + 2))
                txt_StaffMins.Text = fmt_HrsMins(mins(rowIdx * 6 + 3))
                txt_NurseMins.Text = fmt_HrsMins(mins(rowIdx * 6 + 4))
                txt_Admin.Text = fmt_HrsMins(mins(rowIdx * 6 + 5))
            End If

            rowIdx += 1
            ' Stops after the row that prints the last frame, so no further row is read.
            If rowIdx >= numRecs Then
                StopReading = True
            End If
        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptNurseStats:Detail")
        End Try

    End Sub

End Class
