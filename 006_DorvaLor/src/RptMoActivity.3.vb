' Current month activity
Partial Public Class RptMoActivity
    Inherits NABaseRpt

    ' ReportStart sets up report environment
    Private Sub RptMoActivity_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.ReportStart

        ' choose starting date
        Dim eff_date As String = ReportData.NameAddr.Trim()
        ' An empty name/address field falls back to today's date in M/d/yy form, so the report
        ' defaults to the current month; any other text must parse as a date.
        If eff_date.Length = 0 Then
            eff_date = Date.Today.ToString("M/d/yy")
        End If
        ' Text that is not a date stops the report here, before any layout or query state is set
        ' up.
        If Not IsDate(eff_date) Then
            Cancel()    ' cancel if the Name/Addr field doesn't contain a valid date
            Exit Sub
        End If

        ' Only the month and year of this date are used later; the day is replaced by the 1st
        ' further down.
        Dim start_date As DateTime = CDate(eff_date)

        ShowRecordCount = False ' don't show record count

        ' Set page margins
        PageSettings.Margins.Left = 0.25
        PageSettings.Margins.Right = 0.25
        PrintWidth = 10.5 ' to prevent box borders from being cut off

        ' The regular font comes from the row header's design-time font, and the bold font is
        ' derived from it; Detail_Format switches the header between these two per row.
        fontReg = txt_RowHdr.Font
        fontBold = New GrapeCity.ActiveReports.Document.Drawing.Font(fontReg, GrapeCity.ActiveReports.Document.Drawing.FontStyle.Bold)

        tblListOrig = ReportData.TableList

        ' SqlStmt will contain the SQL-WHERE portion of the SQL-SELECT statement.
        sqlStmt = RptStuf.SQL_Stmt_Get(ReportData)

        ' delete "Where" from beginning of SqlStmt
        If sqlStmt.StartsWith("Where ") Then
            ' Substring(5) drops the five letters of "Where" and leaves a leading space, which
            ' Trim removes; "Where X = 1" becomes "X = 1".
            sqlStmt = sqlStmt.Substring(5).Trim
        End If

        ' if SQL statement contains reference to teacher info, inform Get_Data
        Dim StuWTchrsTblAbbr As String = Share_Rpts.Table_Abbr("StudentsWithTeachers") + "."
        ' Only the copy sqlStmtNoTchrs is rewritten here, so sqlStmt itself still names the
        ' teacher table's School_No after this block.
        Dim VLogTblAbbr As String = Share_Rpts.Table_Abbr("Visit_Log") + "."
        ' School_No references on the teacher table are first mapped onto Visit_Log. Only other
        ' teacher-table columns in the filter then clear includeTchrs, as the teacher queries drop that table.
        Dim sqlStmtNoTchrs As String = sqlStmt.Replace(StuWTchrsTblAbbr + "School_No", VLogTblAbbr + "School_No")   ' Note: "Schools.School_No = StudentsWithTeachers.School_No" won't remain if temp tbl gets excluded
        ' If the filter is just "<StudentsWithTeachers abbr>.School_No = 5", the copy names only
        ' the Visit_Log abbreviation, so includeTchrs becomes True; adding any other teacher
        ' column makes it False.
        includeTchrs = Not sqlStmtNoTchrs.Contains(StuWTchrsTblAbbr)

        ' This rewrite runs after includeTchrs has been decided, so it changes only the WHERE text
        ' and never the teacher flag. It applies only to start dates after the literal cutoff.
        If start_date > #8/1/2008# Then
            Dim StuTblAbbr As String = Share_Rpts.Table_Abbr("Students") + "."
            sqlStmt = sqlStmt.Replace(StuTblAbbr + "School_No", VLogTblAbbr + "School_No")
        End If

        Mo_No = start_date.Month
        Yr_No = start_date.Year

        ' The string is rebuilt in month/day/year order and parsed back with CDate, so start_date
        ' becomes the first of the chosen month.
        firstDOM = Mo_No.ToString & "/1/" & Yr_No.ToString
        start_date = CDate(firstDOM)
        ' Adding one month gives the 1st of the next month, and stepping back a day gives the
        ' month's last date; for a 30-day month this yields the 30th. lastDOM limits the fifth
        ' calendar row.
        lastDOM = start_date.AddMonths(1).AddDays(-1)
        Dim dayOfMo As Integer
        Dim dayOffset As Integer
        ' The grid has five columns, Monday to Friday. dayOffset is the column of the 1st, with 0
        ' meaning Monday. For a weekend 1st, dayOfMo is the date of the first Monday: 3 for a
        ' Saturday 1st, 2 for a Sunday 1st.
        Select Case start_date.DayOfWeek
            Case DayOfWeek.Monday
                dayOffset = 0
                dayOfMo = 1
            Case DayOfWeek.Tuesday
                dayOffset = 1
                dayOfMo = 1
            Case DayOfWeek.Wednesday
                dayOffset = 2
                dayOfMo = 1
            Case DayOfWeek.Thursday
                dayOffset = 3
                dayOfMo = 1
            Case DayOfWeek.Friday
                dayOffset = 4
                dayOfMo = 1
            Case DayOfWeek.Saturday
                dayOffset = -2
                dayOfMo = 3
            Case Else  ' Sunday
                dayOffset = -1
                dayOfMo = 2
        End Select

        ' The first row shows either a full week starting at dayOfMo or, for a Tuesday-to-Friday
        ' 1st, leading blanks. dayOfMo then becomes the next Monday's date: a Wednesday 1st puts 1
        ' to 3 in the last three columns and sets dayOfMo to 6.
        Select Case dayOffset
            Case -2, -1, 0  ' saturday thru monday
                lbl_Date_1.Text = dayOfMo.ToString
                lbl_Date_2.Text = (dayOfMo + 1).ToString
                lbl_Date_3.Text = (dayOfMo + 2).ToString
                lbl_Date_4.Text = (dayOfMo + 3).ToString
                lbl_Date_5.Text = (dayOfMo + 4).ToString
                dayOfMo += 7
            Case 1  ' tuesday
                lbl_Date_1.Text = ""
                lbl_Date_2.Text = "1"
                lbl_Date_3.Text = "2"
                lbl_Date_4.Text = "3"
                lbl_Date_5.Text = "4"
                dayOfMo = 7
            Case 2  ' wednesday
                lbl_Date_1.Text = ""
                lbl_Date_2.Text = ""
                lbl_Date_3.Text = "1"
                lbl_Date_4.Text = "2"
                lbl_Date_5.Text = "3"
                dayOfMo = 6
            Case 3  ' thursday
                lbl_Date_1.Text = ""
                lbl_Date_2.Text = ""
                lbl_Date_3.Text = ""
                lbl_Date_4.Text = "1"
                lbl_Date_5.Text = "2"
                dayOfMo = 5
            Case 4  ' friday
                lbl_Date_1.Text = ""
                lbl_Date_2.Text = ""
                lbl_Date_3.Text = ""
                lbl_Date_4.Text = ""
                lbl_Date_5.Text = "1"
                dayOfMo = 4
        End Select

        ' The next three rows are always full. The latest possible first Monday is the 10th, after
        ' a Saturday 1st, so these rows end no later than the 28th and need no month-end check.
        lbl_Date_11.Text = dayOfMo.ToString
        lbl_Date_12.Text = (dayOfMo + 1).ToString
        lbl_Date_13.Text = (dayOfMo + 2).ToString
        lbl_Date_14.Text = (dayOfMo + 3).ToString
        lbl_Date_15.Text = (dayOfMo + 4).ToString
        dayOfMo += 7

        lbl_Date_21.Text = dayOfMo.ToString
        lbl_Date_22.Text = (dayOfMo + 1).ToString
        lbl_Date_23.Text = (dayOfMo + 2).ToString
        lbl_Date_24.Text = (dayOfMo + 3).ToString
        lbl_Date_25.Text = (dayOfMo + 4).ToString
        dayOfMo += 7

        lbl_Date_31.Text = dayOfMo.ToString
        lbl_Date_32.Text = (dayOfMo + 1).ToString
        lbl_Date_33.Text = (dayOfMo + 2).ToString
        lbl_Date_34.Text = (dayOfMo + 3).ToString
        lbl_Date_35.Text = (dayOfMo + 4).ToString
        ' Adding 6 rather than 7 turns dayOfMo into a zero-based offset from the 1st, so
        ' AddDays(dayOfMo) is the fifth row's Monday and the label shows dayOfMo + 1. For a Monday
        ' 1st the offset is 28, so the cell shows 29.
        dayOfMo += 6

        ' Each fifth-row cell is filled only while its date stays within the month. For a Saturday
        ' 1st in a 30-day month, Monday's offset is 30, which lands on the 31st; that is past
        ' lastDOM, so the cell is left blank.
        If lastDOM >= (start_date.AddDays(dayOfMo)) Then
            lbl_Date_41.Text = (dayOfMo + 1).ToString
        Else
            lbl_Date_41.Text = ""
        End If

        dayOfMo += 1
        If lastDOM >= (start_date.AddDays(dayOfMo)) Then
            lbl_Date_42.Text = (dayOfMo + 1).ToString
        Else
            lbl_Date_42.Text = ""
        End If

        dayOfMo += 1
        If lastDOM >= (start_date.AddDays(dayOfMo)) Then
            lbl_Date_43.Text = (dayOfMo + 1).ToString
        Else
            lbl_Date_43.Text = ""
        End If

        dayOfMo += 1
        If lastDOM >= (start_date.AddDays(dayOfMo)) Then
            lbl_Date_44.Text = (dayOfMo + 1).ToString
        Else
            lbl_Date_44.Text = ""
        End If

        dayOfMo += 1
        If lastDOM >= (start_date.AddDays(dayOfMo)) Then
            lbl_Date_45.Text = (dayOfMo + 1).ToString
        Else
            lbl_Date_45.Text = ""
        End If

    End Sub

    ' Detail Format gathers data for one row of the report
    '   and then puts it in the textboxes.
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail1.Format
        ' Static keeps RowNo between Format calls, so each call draws the next report row starting
        ' from 0. The Finally block advances it once per call.
        Static RowNo As Integer
        Dim boldLine As Integer
        Dim location As Integer = 0

        Try

            ' Even on this early exit, Finally still advances RowNo.
            If StopReading Then Exit Sub    ' don't read row if error occurred
            ' location records how far the row got, and the error message reports it.
            location = 1

            ' Mo_Data(30) holds 31 zeroed elements, indices 0 to 30, and a fresh array is made for
            ' every row. Heading rows never call Get_Data and are left at zero.
            ReDim Mo_Data(30)  ' clinic data for one row
            If RowNo = 0 Then
                ReportData.callingForm.Progress = 31
            ElseIf RowNo = 15 Then
                RowNo = 16  ' skip "Other" row
            End If

            ' boldLine tags the row kind. 0 is a section heading, shown in bold with empty cells.
            ' 1 is a data row whose counts Get_Data fills, given the row index and the array. Any
            ' other value gets the regular font and empty cells.
            Select Case RowNo
                Case 0
                    txt_RowHdr.Text = "Clinic Visits"
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
                Case 1
                    txt_RowHdr.Text = "Medications"
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
                Case 2
                    txt_RowHdr.Text = "Incident Report"
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
                Case 3
                    txt_RowHdr.Text = "Head Injury"
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
                Case 4
                    txt_RowHdr.Text = "Sent Home"
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
                Case 5
                    txt_RowHdr.Text = "Conferences"
                    boldLine = 0
                Case 6
                    txt_RowHdr.Text = "Stud/Tchr/Oth"
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
                Case 7
                    txt_RowHdr.Text = "Telephone"
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
                Case 8
                    txt_RowHdr.Text = "Nursing Services"
                    boldLine = 0
                Case 9
                    txt_RowHdr.Text = "Vital Signs"
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
                Case 10
                    txt_RowHdr.Text = "Pregnancy"
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
                Case 11
                    txt_RowHdr.Text = "Referrals"
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
                Case 12
                    txt_RowHdr.Text = "Medical Proc."
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
                Case 13
                    txt_RowHdr.Text = "Classroom Ins."
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
                Case 14
                    txt_RowHdr.Text = "Spcl Ed Ref"
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
                Case 15
                    txt_RowHdr.Text = "Other"
                    boldLine = -1
                Case 16
                    txt_RowHdr.Text = "Diseases"
                    boldLine = 0
                Case 17
                    txt_RowHdr.Text = "Chicken Pox"
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
                Case 18
                    txt_RowHdr.Text = "Conjunctivitis"
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
                Case 19
                    txt_RowHdr.Text = "Impetigo"
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
                Case 20
                    txt_RowHdr.Text = "Lice"
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
                Case 21
                    txt_RowHdr.Text = "Scabies"
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
                Case 22
                    txt_RowHdr.Text = "Flu Like Symp"
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
                Case 23
                    txt_RowHdr.Text = "Screenings"
                    boldLine = 0
                Case 24
                    txt_RowHdr.Text = "Vision"
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
                Case 25
                    txt_RowHdr.Text = "Hearing"
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
                Case 26
                    txt_RowHdr.Text = "Scoliosis"
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
                Case 27
                    txt_RowHdr.Text = "AN"
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
                Case 28
                    txt_RowHdr.Text = "Dental"
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
                Case 29
                    txt_RowHdr.Text = "Communicat'n"
                    boldLine = 0
                Case 30
                    txt_RowHdr.Text = "Ltrs: Parents"
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
                Case 31
                    txt_RowHdr.Text = "Imm. Notices"
                    boldLine = 1
                    Get_Data(RowNo, Mo_Data)
            End Select

            ' Only headings (boldLine = 0) get the bold font. The font is set again on every row
            ' because the same textbox is reused for each detail row.
            If boldLine = 0 Then
                txt_RowHdr.Font = fontBold
            Else
                txt_RowHdr.Font = fontReg
            End If

            ' Mo_Data is laid out six per week: five weekday counts and then that week's total (T0
            ' to T4). Index 30 is the grand total. For example, the Wednesday of the second week
            ' is index 6 + 2 = 8, shown in txt_13. The "###" format turns a zero into an empty
            ' string, so days with no activity print blank.
            If boldLine = 1 Then
                txt_01.Text = Mo_Data(0).ToString("###")
                txt_02.Text = Mo_Data(1).ToString("###")
                txt_03.Text = Mo_Data(2).ToString("###")
                txt_04.Text = Mo_Data(3).ToString("###")
                txt_05.Text = Mo_Data(4).ToString("###")
                txt_T0.Text = Mo_Data(5).ToString("###")
                txt_11.Text = Mo_Data(6).ToString("###")
                txt_12.Text = Mo_Data(7).ToString("###")
                txt_13.Text = Mo_Data(8).ToString("###")
                txt_14.Text = Mo_Data(9).ToString("###")
                txt_15.Text = Mo_Data(10).ToString("###")
                txt_T1.Text = Mo_Data(11).ToString("###")
                txt_21.Text = Mo_Data(12).ToString("###")
                txt_22.Text = Mo_Data(13).ToString("###")
                txt_23.Text = Mo_Data(14).ToString("###")
                txt_24.Text = Mo_Data(15).ToString("###")
                txt_25.Text = Mo_Data(16).ToString("###")
                txt_T2.Text = Mo_Data(17).ToString("###")
                txt_31.Text = Mo_Data(18).ToString("###")
                txt_32.Text = Mo_Data(19).ToString("###")
                txt_33.Text = Mo_Data(20).ToString("###")
                txt_34.Text = Mo_Data(21).ToString("###")
                txt_35.Text = Mo_Data(22).ToString("###")
                txt_T3.Text = Mo_Data(23).ToString("###")
                txt_41.Text = Mo_Data(24).ToString("###")
                txt_42.Text = Mo_Data(25).ToString("###")
                txt_43.Text = Mo_Data(26).ToString("###")
                txt_44.Text = Mo_Data(27).ToString("###")
                txt_45.Text = Mo_Data(28).ToString("###")
                txt_T4.Text = Mo_Data(29).ToString("###")
                txt_TT.Text = Mo_Data(30).ToString("###")
            Else
                txt_01.Text = ""
                txt_02.Text = ""
                txt_03.Text = ""
                txt_04.Text = ""
                txt_05.Text = ""
                txt_T0.Text = ""
                txt_11.Text = ""
                txt_12.Text = ""
                txt_13.Text = ""
                txt_14.Text = ""
                txt_15.Text = ""
                txt_T1.Text = ""
                txt_21.Text = ""
                txt_22.Text = ""
                txt_23.Text = ""
                txt_24.Text = ""
                txt_25.Text = ""
                txt_T2.Text = ""
                txt_31.Text = ""
                txt_32.Text = ""
                txt_33.Text = ""
                txt_34.Text = ""
                txt_35.Text = ""
                txt_T3.Text = ""
                txt_41.Text = ""
                txt_42.Text = ""
                txt_43.Text = ""
                txt_44.Text = ""
                txt_45.Text = ""
                txt_T4.Text = ""
                txt_TT.Text = ""
            End If

            Do_Events()
            location = 38

            Exit Sub

        Catch ex As Exception
            ' The message includes RowNo before the Finally increment, so it names the row that
            ' failed along with the last location reached.
            RptStuf.Err_Hndler(ex, ReportData.UserCancelled, "RptMoActivity:Format " & _
                        "(index=" & RowNo.ToString & "; location=" & location.ToString & ")")
        Finally
            ' Finally runs after a normal exit, an early Exit Sub and a caught error alike. Every
            ' Format call therefore advances exactly one row, and a failing row is not retried.
            RowNo += 1
        End Try

    End Sub

End Class    ' RptMoActivity
