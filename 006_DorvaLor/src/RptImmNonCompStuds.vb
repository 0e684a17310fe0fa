' Builds an immunization report that lists students whose records match a chosen report type, one
' section per student, with each finding shown in a subreport. ReportStart fixes the assessment
' date, loads the state requirement file and builds a SQL filter prefix. DataInitialize runs
' CollectData, which checks each student and fills seven parallel arrays with one row per finding,
' then optionally sorts them with SortArrs. Detail_Format walks those arrays and groups
' consecutive rows into sections, and for type 5 it also queues notice entries that AuxReport
' turns into ImmunNotice records and a follow-up report at ReportEnd. Option Compare Text makes
' the = and <> string tests here, such as group keys, gender and reason text, ignore case.
Option Compare Text
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.Document.Section
Imports NAV4_DBAcc

Public Class RptImmNonCompStuds

    ''' <summary>
    ''' Reused for every student: CollectData clears it and reloads it per student, and the type 6
    ''' check removes early doses from it in place.
    ''' </summary>
    Private StudImms As Immunizations
    ''' <summary>
    ''' Report variant taken from ReportData.SubReportNo. It chooses the header text, the SQL code
    ''' filter and which findings are kept. The code tests the values 0, 1, 2, 3, 5, 6, 7, 10 and
    ''' 15.
    ''' </summary>
    Private rptyp As Integer
    ''' <summary>
    ''' Set only for type 5 in DataInitialize. AuxReport copies its settings into the follow-up
    ''' notice report and then sets it back to Nothing.
    ''' </summary>
    Private rptDat As GenericReport
    ''' <summary>
    ''' Parallel arrays that share one index, one entry per finding row. GrdsLst holds a two-digit
    ''' grade or "-9" for pre-school, with a "school:" prefix when includeSchl is set. StudLst holds
    ''' the name, an optional CRLF plus student ID, a tab, then the DOB. KeyLst holds the student
    ''' key.
    ''' </summary>
    Private GrdsLst() As String, TchrLst() As String, StudLst() As String, KeyLst() As Integer
    ''' <summary>
    ''' The three parts of each finding: ImmsLst takes the first value of a NotifDat triplet
    ''' (immunization label), ImmDLst the second (reason or detail) and ImmNLst the third (a date
    ''' string).
    ''' </summary>
    Private ImmsLst() As String, ImmDLst() As String, ImmNLst() As String
    ''' <summary>
    ''' Created only for type 5. Detail_Format adds entries of the form "studentKey code date"
    ''' separated by single spaces, and AuxReport splits them on those spaces.
    ''' </summary>
    Private ImmNotDat As List(Of String)
    ''' <summary>
    ''' Created only for type 15, where it supplies the first "Immunization Note" document for
    ''' students with a positive TB result.
    ''' </summary>
    Private eDocs As ExtDocuments
    ''' <summary>
    ''' Starts as array capacity. After CollectData it is the upper bound of the filled arrays, or
    ''' -1 when no finding rows were stored.
    ''' </summary>
    Private numrecs As Integer
    ''' <summary>
    ''' DataInitialize sets it to True before CollectData, and SortArrs may clear it. When it is
    ''' False, Detail_Format prints every row as its own section.
    ''' </summary>
    Private studFrst As Boolean 'if true, order by immun for each stud...if false, data is ordered by grade as first sort
    Private asofDate As Date = New Date(1900, 1, 1)
    Private includeSchl As Boolean
    ''' <summary>
    ''' Built once in ReportStart and ends with "Student_Key = ", so CollectData only has to append
    ''' a student key to get the full load filter.
    ''' </summary>
    Private sqlRestrict As String

    ''' <summary>
    ''' Callers can set this before the report runs. CollectData reads the date through this
    ''' property, while the rest of the class reads the asofDate field; both use the same storage.
    ''' </summary>
    Public Property As_of_Date As Date
        Get
            Return asofDate
        End Get
        Set
            asofDate = Value
        End Set
    End Property

    ''' <summary>
    ''' Notice creation waits until ReportEnd so that Detail_Format has finished filling ImmNotDat.
    ''' </summary>
    Private Sub RptImmNonCompStuds_ReportEnd(sender As Object, e As EventArgs) Handles Me.ReportEnd
        AuxReport()
    End Sub
    Private Sub RptImmNonCompStuds_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        Try
            ' Read first because everything below, including the SQL filter, depends on the report
            ' type.
            rptyp = ReportData.SubReportNo
            ' Dates before 1980, including the 1900-01-01 default, count as not set and take the
            ' date in NameAddr when it holds one, else today.
            If asofDate < New Date(1980, 1, 1) Then asofDate = If(ReportData.NameAddr.Length > 0 AndAlso IsDate(ReportData.NameAddr), CDate(ReportData.NameAddr), Date.Today)
            ' Sets the header text for the last column and creates per-type helpers: eDocs for
            ' type 15, ImmNotDat for type 5. Other types leave both Nothing, so the code that uses
            ' them is guarded by the same type tests.
            If rptyp = 6 Then
                lbl_Hdr6.Text = "Schedule             Notes"
            ElseIf rptyp = 7 Then
                lbl_Hdr6.Text = "Last Dose"
            ElseIf rptyp = 10 Then
                lbl_Hdr6.Text = "Immunization        Last Dose"
            ElseIf rptyp = 15 Then
                lbl_Hdr6.Text = "   TB test results & Date"
                eDocs = New ExtDocuments
            ElseIf rptyp = 5 Then
                ImmNotDat = New List(Of String)
            End If
            ' Shown after the default-date replacement above, so the label never shows the 1900
            ' placeholder.
            lbl_AsOfDate.Text = "Assessment date: " & asofDate.ToString("M/d/yy")

            ' New collections on each run. ImmReqs is loaded from the state file only when
            ' Get_ImmReqs_FN returns a name; with an empty name it stays as newly constructed.
            StudImms = New Immunizations
            ImmReqs = New ImmRex
            If asofDate < New Date(1900, 1, 3) Then
                If ReportData.NameAddr.Length > 0 AndAlso IsDate(ReportData.NameAddr) Then
                    asofDate = CDate(ReportData.NameAddr)
                Else
                    asofDate = Date.Today
                End If
            End If
            Dim fn = Get_ImmReqs_FN(Lcl_School.State)
            If fn.Length > 0 Then ImmReqs.FromFile(fn)
            ' Oregon runs have no date limit. Other states keep only doses on or before the
            ' assessment date; type 15 also needs a real date, while the other types also accept
            ' rows with a null date. Example for non-OR type 7: "(Immunized_On <= d Or
            ' Immunized_On Is Null) And Immuniz_Code Between 1021 And 1023 And Student_Key = ".
            If Lcl_School.State = "OR" Then
                sqlRestrict = ""
            Else
                sqlRestrict = "(Immunized_On <= " & GenDB.Prep_Fld(As_of_Date)
                If rptyp = 15 Then
                    sqlRestrict &= " And Immunized_On > " & GenDB.Prep_Fld(New Date(1900, 1, 3)) & ") And "
                Else
                    sqlRestrict &= " Or Immunized_On Is Null) And "
                End If
            End If
            ' Types 6, 7 and 15 fix the immunization codes. Any other type uses
            ' ReportData.BodyText as a raw condition, where "|" separators become And inside
            ' parentheses, for example "A|B" becomes "(A And B) And ".
            If rptyp = 6 Then
                sqlRestrict &= "Immuniz_Code = 1020 And "
            ElseIf rptyp = 7 Then
                sqlRestrict &= "Immuniz_Code Between 1021 And 1023 And "
            ElseIf rptyp = 15 Then
                sqlRestrict &= "Immuniz_Code = 1004 And "
            ElseIf ReportData.BodyText.Length > 0 Then
                If ReportData.BodyText.Contains("|") Then
                    fn = "(" & ReportData.BodyText.Replace("|", " And ") & ")"
                    sqlRestrict &= fn & " And "
                Else
                    sqlRestrict &= ReportData.BodyText & " And "

                End If
            End If
            ' Each piece above ends with "And " so this suffix always joins cleanly, and
            ' CollectData appends the numeric key.
            sqlRestrict &= "Student_Key = "

        Catch ex As Exception
            ' Any failure while setting up cancels the run, so the later events do not run with a
            ' partly built filter.
            Err_Hndler(ex, ReportData.UserCancelled, "RptImmNonCompStuds:ReportStart")
            CancelAR(Me)
        End Try
    End Sub

    Private Sub RptImmNonCompStuds_DataInitialize(sender As Object, e As EventArgs) Handles Me.DataInitialize
        Try
            ' studFrst is reset before CollectData because SortArrs, called from inside it, may
            ' clear it.
            If dr.HasRows Then
                studFrst = True
                CollectData()
                ' numrecs is -1 when no finding rows were stored. CollectData reads the rows to
                ' the end and closes the reader, so the data is fetched again with RetrieveData(1)
                ' and dr is replaced to feed ActiveReports' record loop.
                If numrecs <> -1 Then
                    ReportData.Progress = numrecs + 1
                    ReportData.RetrieveData(1)
                    dr = ReportData.Recordset
                    ' Only type 5 keeps the report settings, because only AuxReport's notice run
                    ' needs them.
                    If rptyp = 5 Then rptDat = ReportData
                    Exit Sub
                End If
            End If
            ' Reached when there were no rows or no findings. It shows a message that, for types
            ' 1, 2, 3 and 5, points to a related report, and then cancels.
            Dim msg As String = "No records meet the report criteria."
            If rptyp = 1 Then
                msg &= CRLF & CRLF & "You might try running the 'Missing Doses' report."
            ElseIf rptyp = 2 Then
                msg &= CRLF & CRLF & "You might try running the 'Partial records' report."
            ElseIf rptyp = 3 OrElse rptyp = 5 Then
                msg &= CRLF & CRLF & "You might try running the 'Non-Compliant Students' report."
            End If
            ShowMsg(msg, "No Report Generated")
            CancelAR(Me)
        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptImmNonCompStuds:DataInitialize")
            CancelAR(Me)
        End Try
    End Sub

    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        ' Static locals keep their values between Format calls on this report instance. i1 is the
        ' next array row to read, and immCol/notCol collect the rows of the group being built.
        Static i1 As Integer = 0
        Dim s1, s2 As String, i2 As Integer, doAdd As Boolean
        Static grpStr As String
        Static immCol As List(Of String), notCol As List(Of String)
        Try
            ' On the first call, set up the lists and the first group key, so the first row does
            ' not look like a group change.
            If i1 = 0 Then
                immCol = New List(Of String)
                notCol = New List(Of String)
                grpStr = StudLst(i1) & TchrLst(i1) & GrdsLst(i1)
            End If
            doAdd = False
            ' Adds rows to the current group until the student/teacher/grade key changes. At that
            ' point the finished group is printed from row i1-1, and the current row still becomes
            ' the first row of the next group before the loop exits.
            Do
                ' Set once the last group has been printed. This call then prints without asking
                ' for another record, which ends the detail loop.
                If StopReading Then
                    LayoutAction = LayoutAction.PrintSection
                    Exit Do
                End If
                If i1 > 0 Then
                    ' A group ends when the rows run out, when the key changes, or on every row
                    ' when studFrst is False. MoveLayout Or NextRecord Or PrintSection tells
                    ' ActiveReports to print this section and call Format again for a further
                    ' record.
                    If i1 > GrdsLst.GetUpperBound(0) OrElse grpStr <> StudLst(i1) & TchrLst(i1) & GrdsLst(i1) OrElse Not studFrst Then
                        LayoutAction = LayoutAction.MoveLayout Or LayoutAction.NextRecord Or LayoutAction.PrintSection
                        CurrentRecord += 1
                        doAdd = True
                        ' Taken from row i1-1, the last row of the finished group. Every row in a
                        ' group shares these values because the group key is built from them.
                        s1 = GrdsLst(i1 - 1).Trim
                        ' With school numbers, splits "12:05" into the prefix "12:" in s2 and the
                        ' grade "05" in s1. A value with nothing after the colon leaves an empty
                        ' grade.
                        If includeSchl Then
                            i2 = s1.IndexOf(":"c)
                            If i2 > -1 Then
                                s2 = s1.Substring(0, i2 + 1)
                                If i2 < s1.Length - 1 Then
                                    s1 = s1.Substring(i2 + 1)
                                Else
                                    s1 = ""
                                End If
                            Else
                                s2 = ""
                            End If
                        Else
                            s2 = ""
                        End If
                        ' A numeric grade outside -3..20 is blanked, so pre-school "-9" prints as
                        ' empty. With school numbers, grades 1-12 print as plain numbers ("05"
                        ' becomes "5"); everything else goes through Convert_Grade.
                        If s1.Length Then
                            If IsNumeric(s1) Then
                                i2 = CInt(s1)
                                If i2 < -3 Or i2 > 20 Then
                                    s1 = ""
                                ElseIf includeSchl AndAlso i2 > 0 AndAlso i2 < 13 Then
                                    s1 = i2.ToString
                                Else
                                    s1 = Convert_Grade(i2)
                                End If
                            Else
                                s1 = ""
                            End If
                        End If
                        txt_Grade.Text = s2 & s1
                        s1 = TchrLst(i1 - 1)
                        txt_Teacher.Text = s1
                        s1 = StudLst(i1 - 1)
                        ' CollectData always adds a tab before the DOB, so the part before the tab
                        ' (name and optional ID) and the part after it (DOB, possibly empty) fill
                        ' separate fields.
                        i2 = s1.IndexOf(Convert.ToChar(9))
                        If i2 > -1 Then
                            txt_Student.Text = s1.Substring(0, i2)
                            txt_DOB.Text = s1.Substring(i2 + 1)
                        Else
                            txt_Student.Text = s1
                            txt_DOB.Text = ""
                        End If
                        ' immCol holds (name, detail) pairs and notCol holds one date per row, so
                        ' pair i2 matches notCol(i2 \ 2). The name is turned into a code, and "All
                        ' Imms." becomes "-2". The date string has no spaces, which keeps
                        ' AuxReport's three-part split valid.
                        If rptyp = 5 Then
                            For i2 = 0 To immCol.Count - 2 Step 2
                                s1 = immCol(i2)
                                If s1 = "All Imms." Then
                                    s1 = "-2"
                                Else
                                    s1 = ImmName2Num(s1).ToString
                                End If
                                ImmNotDat.Add(KeyLst(i1 - 1).ToString & " " & s1 & " " & notCol(i2 \ 2))
                            Next
                        End If
                        '**set up the subreport and pass the list
                        Dim subRpt As New RptImmNonCompStudsSub
                        ' A new subreport for each section gets this group's pair list. The list
                        ' is then replaced, not cleared, so the subreport keeps its own rows.
                        rptSubDescrip.Report = subRpt
                        subRpt.Immunz = immCol
                        immCol = New List(Of String)
                        notCol = New List(Of String)
                        ' The group just printed was the last one, so reading stops and the next
                        ' call only closes out the section.
                        If i1 > GrdsLst.GetUpperBound(0) Then
                            StopReading = True
                            Exit Do
                        End If
                    End If
                End If
                ' Start or extend the group with the current row. This also runs after a group was
                ' printed, so the row that caused the break becomes the first row of the next
                ' group.
                grpStr = StudLst(i1) & TchrLst(i1) & GrdsLst(i1)
                immCol.Add(ImmsLst(i1))
                immCol.Add(ImmDLst(i1))
                notCol.Add(ImmNLst(i1))

                Do_Events()
                i1 += 1
                ' Exit only after a section was laid out. Otherwise the loop keeps adding rows of
                ' the same group within this one Format call.
                If doAdd Then Exit Do
            Loop
        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptImmNonCompStuds:Format")
            CancelAR(Me)
        End Try
    End Sub
    Private Sub AuxReport()
        ' Runs only for type 5 and only when Detail_Format queued at least one entry.
        If rptyp = 5 Then
            If ImmNotDat.Count > 0 Then
                'create notices in ImmunNotice table and then create a new report for those people.
                Dim frms As New FormLetters, updTxt As String = ""
                ' Text of the "Imm Notice" form letter for this school. It is stored as
                ' Additional_Text on each notice, and an empty result means no notices are made.
                Dim sel As String = frms.Fetch(Lcl_School.School_No, "", "Imm Notice", NA_Globals.DBType, True)
                If sel.Length > 0 Then
                    ' "XXX" is only a placeholder, because stuN is replaced by the first entry's
                    ' key when j = 0.
                    Dim NotcDB As New ImmuNots, stuN As String = "XXX", frm() As String
                    ' Table prefix for the notice report's WHERE text, so the filter columns match
                    ' the alias used in the FROM clause.
                    Dim notcTab As String = Table_Abbr("ImmunNotice") & ".", sql As String = ""

                    Dim ImmLst As String = "", dt As String = "", maxNoSql, maxNoTxt As String
                    ' Keys that already have a notice this run, so a student gets at most one
                    ' notice even if their entries appear again.
                    Dim noNots As New List(Of String)
                    ' Sentinel entry with a key no student has. A notice is written only when the
                    ' key changes, so without this the last student's notice would never be
                    ' written. Each student's entries must be consecutive, so they are grouped by
                    ' the key they start with, keeping each student's entries in report order.
                    ImmNotDat = ImmNotDat.OrderBy(Function(s) s.Split(" "c)(0)).ToList()
                    ImmNotDat.Add("-999 -999 1/1/1900")
                    ' Entries with fewer than three space-separated parts are skipped. When the
                    ' key changes, the previous student's notice is written with the list built so
                    ' far, and then the current entry starts a new list. Example: "12 1007
                    ' 9/1/24", "12 -2 9/1/24", "15 1004 9/1/24", sentinel: student 12 gets "1007
                    ' 9/1/24;-2 9/1/24;" when key 15 appears, and 15 is written when the sentinel
                    ' appears.
                    For j = 0 To ImmNotDat.Count - 1
                        sql = ImmNotDat(j)
                        If sql.IndexOf(" "c) > -1 Then
                            frm = sql.Split(" "c)
                            If frm.GetUpperBound(0) > 1 Then
                                sql = frm(0)
                                dt = frm(1)
                                If j = 0 Then stuN = sql
                                If stuN <> sql Then
                                    If Not noNots.Contains(stuN) Then
                                        noNots.Add(stuN)
                                        Dim notic As New ImmuNotc()
                                        NotcDB.Clear()
                                        'Get the new notice number
                                        maxNoSql = "Select max(Notice_No) From ImmunNotice" 'to get cnt
                                        maxNoSql &= " Where Student_Key = " & Prep_Fld(CInt(stuN))
                                        maxNoSql &= "And Notice_Date = " & Prep_Fld(Date.Today)
                                        maxNoSql &= "And Immunizations Not Like '*%'"
                                        maxNoTxt = DB_Access.ScalarResult(NA_Globals.DBType, maxNoSql)
                                        ' No number found means a new record, numbered by
                                        ' Get_Next_Key after loading the student's notices.
                                        ' Otherwise the existing number is reused and the record
                                        ' is updated.
                                        Dim newRec As Boolean = maxNoTxt.Trim.Length = 0, cnt As Short
                                        If newRec Then 'generate a new notice and get number
                                            NotcDB.Get_Notices(CInt(stuN))
                                            cnt = NotcDB.Get_Next_Key
                                        Else
                                            cnt = CShort(maxNoTxt)
                                        End If
                                        NotcDB.Add(notic) 'add another notice and set the fields
                                        With notic
                                            .Student_Key = CInt(stuN)
                                            .Notice_No = cnt
                                            .Notice_Date = Date.Today
                                            .Immunizations = ImmLst
                                            .Additional_Text = sel
                                            .SentBy_Inits = NA_Globals.NursesInitials
                                        End With

                                        ' Cleared before the save so the current entry, appended
                                        ' below, starts the next student's list even if the save
                                        ' fails.
                                        ImmLst = ""
                                        Try
                                            If newRec Then
                                                NotcDB.DB_AddRec(notic)
                                            Else
                                                NotcDB.DB_UpdRec(notic)
                                            End If
                                            ' Each saved notice adds "(prefix.Student_Key = k And
                                            ' prefix.Notice_No = n)", joined with Or. A notice
                                            ' whose save throws is logged and left out of the
                                            ' follow-up report.
                                            If updTxt.Length > 0 Then updTxt &= " Or "
                                            updTxt &= "(" & notcTab & "Student_Key = " & stuN & " And " & notcTab & "Notice_No = " &
                                                    notic.Notice_No.ToString & ")"

                                        Catch exc As Exception
                                            Err_Hndler(exc, ReportData.UserCancelled, "RptImmNonCompStuds:ReportEnd")
                                        End Try
                                    End If


                                End If
                                ImmLst &= dt & " " & frm(2) & ";"
                                stuN = sql
                            End If
                        End If
                    Next
                    ' Builds the follow-up ImmunNotice report from its list entry, copies this
                    ' run's settings, filters it to the notices just saved and passes the
                    ' assessment date in NameAddr as MM/dd/yyyy.
                    If updTxt.Length > 0 Then
                        If naTrace Then Put2File("RptImmNonCompStuds.ReportEnd: SQL=" & updTxt)
                        Dim rpt = clsRptList.Get_RptByName("ImmNotice")
                        MergeRptData(rpt, rptDat)
                        ' A missing source report or the default "Immunization Notices" title
                        ' gives the singular title. Any custom title is carried over.
                        If rptDat Is Nothing OrElse String.Compare(rptDat.Title, "Immunization Notices", StringComparison.InvariantCultureIgnoreCase) = 0 Then
                            rpt.Title = "Immunization Notice"
                        Else
                            rpt.Title = rptDat.Title
                        End If

                        rpt.Destination = rptDat.Destination
                        rpt.ExportFmt = rptDat.ExportFmt
                        SQL_Stmt_Set(rpt, updTxt)
                        rpt.MainTable = "ImmunNotice"
                        ' The notice table must be in TableList before the FROM clause is rebuilt,
                        ' or the filter columns would have no table.
                        If Not rpt.TableList.Contains("ImmunNotice") Then rpt.TableList.Add("ImmunNotice")
                        Dim sqlitms As New sqlItems
                        rpt.sqlClause_From = sqlitms.SQL_From(rpt.TableList)
                        rpt.NameAddr = asofDate.ToString("MM/dd/yyyy")

                        RunReport(rpt, rptDat.callingForm, Cancelled, "")
                    End If
                End If
            End If
            rptDat = Nothing
        End If
    End Sub
    Private Sub CollectData()
        Try
            Dim s1, s2, s3, s4 As String, i1, i2, grd, lstid, i5, i6 As Integer
            Dim cnt As Integer = 0, i3, i4 As Integer, j As Integer = 0
            ' The starting size is the row count held in Progress, with a floor of 200. ReDim uses
            ' upper bounds, so each array gets numrecs + 1 slots.
            numrecs = ReportData.Progress
            Dim rpt As GenericReport
            ' Spaces and parentheses in BodyText become commas so codes can be matched as ",code,"
            ' tokens. Example: "(Immuniz_Code = 1007)" becomes ",Immuniz_Code,=,1007," which
            ' contains ",1007,".
            s3 = ReportData.BodyText 'get immunizations being report on
            Dim restictedImms As Boolean, doAdd As Boolean, under15 As Boolean
            If s3.Length Then
                restictedImms = True
                s3 = s3.Replace(" ", ",")
                s3 = s3.Replace("(", ",")
                s3 = s3.Replace(")", ",")
            Else
                restictedImms = False
            End If
            If numrecs < 200 Then numrecs = 200
            ReDim GrdsLst(numrecs), TchrLst(numrecs), StudLst(numrecs), KeyLst(numrecs)
            ReDim ImmsLst(numrecs), ImmDLst(numrecs), ImmNLst(numrecs)
            Dim Studs As New List(Of Integer), tchrData As Boolean, NotifDat As List(Of String)
            Dim flatStuds As New List(Of String), DOB As Date, gend As String, schyrs As Integer, checkDate As Date, startDate As Date
            Dim rsn As String = "", grade As Integer

            ' School numbers prefix the grade only for administrators, who may see several
            ' schools.
            includeSchl = NA_Globals.IsAdministrator
            ' In this loop tchrData first means "include this immunization". After the
            ' per-immunization checks it means "nothing to list", and only rows with Not tchrData
            ' are written to the arrays.
            Do While dr.Read
                lstid = drInt(dr, "Student_Key")
                gend = drStr(dr, "Gender")
                DOB = drDat(dr, "Date_of_Birth")
                ' Reset for each row. The requirement check below may replace it with a due date,
                ' which then becomes the third value of later triplets for the same student.
                checkDate = As_of_Date
                NotifDat = New List(Of String)
                schyrs = CInt(drShrt(dr, "Yr_Started_K"))
                grade = Calc_Grade(schyrs, asofDate)
                'Pull the student immunizations
                If Studs.Contains(lstid) Then '(needed in case immunizations report with namerange)
                    tchrData = True
                ElseIf DOB < New Date(1900, 1, 3) Then  'DOB not recorded! (can't resolve ages or immunizations)
                    Studs.Add(lstid)
                    tchrData = rptyp <> 0
                    If Not tchrData Then
                        s1 = "All Imms."
                        rsn = "No Date of Birth recorded"
                        NotifDat.Add(s1)
                        NotifDat.Add(rsn)
                        NotifDat.Add(checkDate.ToString("M/d/yy"))
                    End If
                Else
                    Studs.Add(lstid)
                    StudImms.Clear()
                    ' Loads this student's doses through the prefix built in ReportStart. If
                    ' nothing loads, every type except 6 and 7 falls back to Get_Immuns for the
                    ' student.
                    i1 = StudImms.Load_col(sqlRestrict & lstid.ToString)
                    If i1 <= 0 AndAlso rptyp <> 6 AndAlso rptyp <> 7 Then
                        'For ped & tchr imms reports, retrieve immunizations 
                        Do_Events()
                        i1 = StudImms.Get_Immuns(lstid)
                    End If
                    ' A negative count gives a single error row on every report type.
                    If i1 < 0 Then
                        tchrData = False
                        s1 = "All Imms."
                        rsn = "Error retrieving records"
                        NotifDat.Add(s1)
                        NotifDat.Add(rsn)
                        NotifDat.Add(checkDate.ToString("M/d/yy"))
                    ElseIf i1 = 0 AndAlso rptyp <> 6 AndAlso rptyp <> 7 AndAlso Not restictedImms Then
                        tchrData = rptyp <> 0 AndAlso rptyp <> 5
                        If Not tchrData Then
                            s1 = "All Imms."
                            rsn = "No Immunizations recorded"
                            NotifDat.Add(s1)
                            NotifDat.Add(rsn)
                            NotifDat.Add(checkDate.ToString("M/d/yy"))
                        End If
                    Else
                        ' listedCodes keeps type 10 from listing the same code twice.
                        Dim listedCodes As New List(Of Integer)
                        '***go throuth report tables and get appropriate notifications based on report type
                        For k = 0 To Immunz_All.Count - 1
                            Dim immun = Immunz_All.Item(k)
                            ' With a code restriction, only immunizations whose code appears as a
                            ' ",code," token count.
                            If restictedImms Then
                                tchrData = s3.Contains("," & immun.Immuniz_Code.ToString & ",")
                            Else
                                tchrData = True
                            End If
                            rsn = ""

                            ' Type 6 checks only code 1020. With no doses, males past 22 and
                            ' females past 27 (measured from today) are skipped, and everyone else
                            ' is told to start the series.
                            If rptyp = 6 Then 'skip all but the hepatitis 'A' series
                                If immun.Immuniz_Code <> 1020 Then Continue For
                                If StudImms.Count = 0 Then
                                    If (gend = "M" AndAlso DOB.AddYears(22) < Date.Today) OrElse
                                                (gend = "F" AndAlso DOB.AddYears(27) < Date.Today) Then
                                        Continue For
                                    Else
                                        NotifDat.Add("0 shots")
                                        NotifDat.Add("Start series")
                                        NotifDat.Add("")
                                    End If
                                Else
                                    ' An exemption on the first record removes the student from
                                    ' this report. Doses given before age 9 are then dropped and
                                    ' do not count.
                                    If StudImms(0).Exemption.Trim.Length > 0 Then Continue For
                                    startDate = DOB.AddYears(9)
                                    For i3 = StudImms.Count - 1 To 0 Step -1
                                        If StudImms(i3).Immunized_On < startDate Then StudImms.RemoveAt(i3)
                                    Next
                                    If StudImms.Count = 0 Then
                                        NotifDat.Add("0 shots")
                                        NotifDat.Add("Start series")
                                        NotifDat.Add("")
                                    Else
                                        'if first dose given before age 15
                                        under15 = StudImms(0).Immunized_On < DOB.AddYears(15)
                                        If StudImms.Count = 1 Then
                                            If under15 Then
                                                NotifDat.Add("2-dose")
                                            Else
                                                NotifDat.Add("3-dose")
                                            End If
                                            NotifDat.Add("Second recommended")
                                            NotifDat.Add("")
                                        ElseIf under15 Then
                                            If StudImms.Count = 2 Then
                                                '**check if second does is 6 months after first
                                                If StudImms(0).Immunized_On.AddMonths(5) <= StudImms(1).Immunized_On Then Continue For
                                                NotifDat.Add("2-dose")
                                                NotifDat.Add("Third recommended")
                                                NotifDat.Add("")
                                            Else
                                                '**check if last does is 6 months after first
                                                If StudImms(0).Immunized_On.AddMonths(5) <= StudImms(StudImms.Count - 1).Immunized_On Then Continue For
                                                NotifDat.Add("2-dose")
                                                NotifDat.Add("Fourth recommended")
                                                NotifDat.Add("")
                                            End If
                                        ElseIf StudImms.Count = 2 Then
                                            NotifDat.Add("3-dose")
                                            NotifDat.Add("Third recommended")
                                            NotifDat.Add("")
                                        Else
                                            '**check if second does is oneMo after first and third is 2.8mos after second
                                            If StudImms(0).Immunized_On.AddDays(28) <= StudImms(1).Immunized_On Then
                                                If StudImms(1).Immunized_On.AddDays(84) <= StudImms(2).Immunized_On Then
                                                    '**check if last does is 6 months after first
                                                    If StudImms(0).Immunized_On.AddMonths(5) <= StudImms(2).Immunized_On Then Continue For
                                                End If
                                            End If
                                            NotifDat.Add("3-dose")
                                            NotifDat.Add("Fourth recommended")
                                            NotifDat.Add("")
                                        End If
                                    End If
                                End If

                            ElseIf rptyp = 7 Then 'skip all but the Hep B vaccine series (series completed or not on schedule)
                                ' Type 7 checks only code 1022. An exemption, or a last dose later
                                ' than five years before the assessment date, hides the student.
                                ' Example: assessment 9/1/24, last dose 3/1/20 is hidden, last
                                ' dose 8/1/19 is listed.
                                If immun.Immuniz_Code <> 1022 Then Continue For
                                If StudImms.Count = 0 Then
                                    NotifDat.Add("[no dates]")
                                    NotifDat.Add("")
                                    NotifDat.Add("")
                                Else
                                    '** Set up so that it won't show if vaccine series is complete.
                                    If StudImms(0).Exemption.Trim.Length > 0 Then Continue For
                                    If StudImms(StudImms.Count - 1).Immunized_On > asofDate.AddYears(-5) Then Continue For
                                    NotifDat.Add(StudImms(StudImms.Count - 1).Immunized_On.ToString("MM/dd/yy"))
                                    NotifDat.Add("")
                                    NotifDat.Add("")
                                End If

                            ElseIf rptyp = 15 Then   'if TB notify dr.
                                ' Type 15 checks only code 1004 and lists a student only when at
                                ' least one result maps to "+" through Set_Imm_Result. It then
                                ' lists every TB record, with an empty result shown as "neg".
                                If immun.Immuniz_Code <> 1004 Then Continue For
                                doAdd = False
                                For i4 = 0 To StudImms.Count - 1
                                    If Set_Imm_Result(StudImms(i4).Imm_Result, False) = "+" Then
                                        doAdd = True
                                        Exit For
                                    End If
                                Next
                                If doAdd = False Then Continue For

                                For i4 = 0 To StudImms.Count - 1
                                    With StudImms(i4)
                                        If .Imm_Result.Length = 0 Then
                                            NotifDat.Add("neg")
                                        Else
                                            NotifDat.Add(.Imm_Result)
                                        End If
                                        NotifDat.Add(.Immunized_On.ToString("MM/dd/yy") &
                                                    Set_Imm_Result(.Imm_Result, False))
                                        NotifDat.Add(checkDate.ToString("M/d/yy"))
                                    End With
                                Next
                                ' Adds the first "Immunization Note" document for code 1004 as an
                                ' extra triplet when the student has one.
                                i4 = eDocs.Get_ExtDocs(lstid, "Immunization Note", 1004)
                                If i4 > 0 Then
                                    With eDocs.Item(0)
                                        NotifDat.Add("Notes:")
                                        NotifDat.Add(.LongDescription)
                                        NotifDat.Add(checkDate.ToString("M/d/yy"))
                                    End With
                                End If

                            ElseIf immun.Required OrElse rptyp = 10 Then 'all other immunizations
                                If tchrData Then
                                    ' Type 10 lists each code once. The status text comes from the
                                    ' last treatment on or before the assessment date: exemption
                                    ' with date, "Due (deferral date)", dose date, or "N/A", where
                                    ' "Dummy" means "No records" and "Provisiona" is expanded.
                                    If rptyp = 10 Then 'immunization report
                                        If listedCodes.Contains(CInt(immun.Immuniz_Code)) Then
                                            tchrData = False
                                        Else
                                            listedCodes.Add(CInt(immun.Immuniz_Code))
                                            i5 = StudImms.Find_Last_Treatment_Index(immun.Immuniz_Code, asofDate)
                                            If i5 > -1 Then
                                                '**it should handle both immun with & without maxMinValues
                                                With StudImms.Item(i5)
                                                    rsn = ImmVaccine.Get_Exemption(StudImms, .Immuniz_Code, asofDate)
                                                    If String.Compare(rsn, "Dummy", StringComparison.InvariantCultureIgnoreCase) = 0 Then
                                                        rsn = "No records"
                                                    ElseIf rsn.Length > 0 AndAlso .Exemption_Date > New Date(1900, 1, 3) Then
                                                        If rsn = "Provisiona" Then rsn = "Provisional"
                                                        rsn = rsn & " (" & .Exemption_Date.ToString("M/d/yy") & ")"
                                                    ElseIf .Deferral_Date > New Date(1900, 1, 3) Then
                                                        rsn = "Due (" & .Deferral_Date.ToString("M/d/yy") & ")"
                                                    ElseIf .Immunized_On > New Date(1900, 1, 3) Then
                                                        rsn = .Immunized_On.ToString("M/d/yy")
                                                    Else
                                                        rsn = "N/A"
                                                    End If
                                                End With
                                            Else
                                                ' With no dated treatment, the first record of this
                                                ' code supplies any exemption or deferral text.
                                                ' Otherwise the result is "No records".
                                                If StudImms.Count(immun.Immuniz_Code) = 0 Then
                                                    rsn = "No records"
                                                Else
                                                    '**loop thru list until immunization is found
                                                    For i3 = 0 To StudImms.Count - 1
                                                        If StudImms(i3).Immuniz_Code = immun.Immuniz_Code Then Exit For
                                                    Next
                                                    If i3 < StudImms.Count Then 'special code
                                                        rsn = ImmVaccine.Get_Exemption(StudImms, immun.Immuniz_Code, asofDate)
                                                        If String.Compare(rsn, "Dummy", StringComparison.InvariantCultureIgnoreCase) = 0 Then
                                                            rsn = "No records"
                                                        ElseIf rsn.Length > 0 AndAlso
                                                                StudImms(i3).Exemption_Date > New Date(1900, 1, 3) Then
                                                            If rsn = "Provisiona" Then rsn = "Provisional"
                                                            rsn = rsn & " (" & StudImms(i3).Exemption_Date.ToString("M/d/yy") & ")"
                                                        ElseIf StudImms(i3).Deferral_Date > New Date(1900, 1, 3) Then
                                                            rsn = "Due (" & StudImms(i3).Deferral_Date.ToString("M/d/yy") & ")"
                                                        Else
                                                            rsn = "No records"
                                                        End If
                                                    Else
                                                        rsn = "No records"
                                                    End If
                                                End If
                                            End If
                                            ' A "No records" row is dropped when the report's SQL
                                            ' already demands a treatment number, since such a
                                            ' report is meant to show only vaccinated students.
                                            ' ReportData is reassigned from rpt after the call.
                                            If rsn = "No records" Then
                                                rpt = ReportData
                                                Dim sqlTxt As String = SQL_Stmt_Get(rpt)
                                                ReportData = rpt
                                                '**this is for older vers - post hepa mandate...
                                                If sqlTxt.Contains(".Treatment_No IS NOT NULL And") Then 'no vacc. doses (may have exempt)
                                                    tchrData = False
                                                End If
                                            End If
                                        End If

                                    Else
                                        ' Oregon uses Det_OR_Imm_Category, which receives rsn.
                                        ' Categories 1, 2, 5, 6, 8, 9 appear only on type 3,
                                        ' categories 3, 4, 7 on types 0, 2 and 5, and any other
                                        ' category only on type 0.
                                        If Lcl_School.State = "OR" Then
                                            'Sort out all possible outcomes for this immun based on Grade's age at NOV2017
                                            Dim enoll As Date, age As Integer
                                            enoll = drDat(dr, "Enrolled")
                                            age = Calc_Age(DOB, asofDate)
                                            i5 = State_ImmReqs.Det_OR_Imm_Category(StudImms, immun.Immuniz_Code, DOB,
                                                                          enoll, grade, age, asofDate, rsn)
                                            Select Case i5
                                                Case 1, 2, 5, 6, 8, 9 'incomplete immun
                                                    tchrData = (rptyp = 3)
                                                Case 3, 4, 7 'won't attend yr. without shot
                                                    tchrData = (rptyp = 0 OrElse rptyp = 2 OrElse rptyp = 5)
                                                Case Else
                                                    tchrData = (rptyp = 0)
                                            End Select
                                        Else
                                            ' schyrs is reused to hold the status code from
                                            ' Check_ImmSeries, along with its due date and reason.
                                            ' A due date before 1900-01-03 counts as unset and
                                            ' becomes today. Any exception is treated as status
                                            ' -1, not met.
                                            Try
                                                'adv, enroll dates cause problems with check and reporting
                                                i6 = immun.Immuniz_Code
                                                With ImmReqs.Get_Reqs(i6)
                                                    schyrs = .Check_ImmSeries(StudImms, gend, DOB, CShort(grade), asofDate)
                                                    checkDate = .DueDate
                                                    rsn = .Reason
                                                    If checkDate < New Date(1900, 1, 3) Then checkDate = Date.Today
                                                End With
                                            Catch ex As Exception
                                                If naTrace Then Logit.LogMulti(
                                                             "RptImmNonCompStuds.CollectData: Error in checking immunizations: " & ex.Message)
                                                schyrs = -1
                                            End Try
                                            ' Status 0 and above (0 complete, 1 deferral, 2-8
                                            ' exemptions by kind, 9 not required) appears only on
                                            ' type 3. Status -3 to -1 appears on types 0, 2 and 5
                                            ' with Set_Msg text. Anything lower appears on types
                                            ' 0, 1 and 5 with GetImmFailedText. A reason supplied
                                            ' by the check is kept.
                                            Select Case schyrs
                                                Case Is >= 0 '0 to 10  '1 to 9 = exceptions
                                                    tchrData = (rptyp = 3)
                                                    If tchrData Then
                                                        If schyrs = 9 Then
                                                            If rsn.Length = 0 Then rsn = "Not required"
                                                        ElseIf schyrs >= 2 Then
                                                            If rsn.Length = 0 Then
                                                                rsn = "Exemption - "
                                                                Select Case schyrs
                                                                    Case 8
                                                                        rsn &= "Conscience"
                                                                    Case 7
                                                                        rsn &= "Medical"
                                                                    Case 6
                                                                        rsn &= "Immunity/Disease/Grandfathered"
                                                                    Case 5
                                                                        rsn &= "Philosophical"
                                                                    Case 4
                                                                        rsn &= "Deferred"
                                                                    Case 3
                                                                        rsn &= "Provisional"
                                                                    Case Else
                                                                        rsn &= "Other"
                                                                End Select
                                                            End If
                                                        Else
                                                            If schyrs = 1 Then
                                                                If rsn.Length = 0 Then rsn = "Deferral"
                                                            Else
                                                                If rsn.Length = 0 Then rsn = "Complete"
                                                            End If
                                                        End If
                                                    End If

                                                Case -3 To -1 'not met
                                                    tchrData = (rptyp = 0 OrElse rptyp = 2 OrElse rptyp = 5)
                                                    If tchrData AndAlso rsn.Length = 0 Then rsn = Set_Msg(schyrs)

                                                Case Else
                                                    tchrData = rptyp < 2 OrElse rptyp = 5
                                                    If tchrData AndAlso rsn.Length = 0 Then rsn = GetImmFailedText(schyrs, immun.Immuniz_Code)
                                            End Select
                                        End If
                                    End If
                                End If
                                If tchrData Then
                                    ' The label names the vaccine actually recorded when a
                                    ' substitute was given, not only the required one.
                                    s2 = GetImmNameUsed(immun.Immuniz_Code, StudImms, immun.Immuniz_Name)
                                    NotifDat.Add(s2)
                                    NotifDat.Add(rsn)
                                    NotifDat.Add(checkDate.ToString("M/d/yy"))
                                End If
                            End If
                        Next
                        ' From here on, True means the student has nothing to list.
                        tchrData = NotifDat.Count = 0
                    End If

                    ' Students with findings, or with a load error, are recorded in the review
                    ' table under the report's review type.
                    If Not tchrData Then Update_RevTbl(lstid, ReportData.ReviewType,
                                                drShrt(dr, "School_No"), ReportData)
                End If

                If Not tchrData Then
                    'add to grid.  this should catch report with no immun. issue.
                    If j + (NotifDat.Count \ 3) > numrecs Then
                        numrecs += 200
                        If numrecs > 32767 Then
                            j = 0 'return gridmax(the overall rec count) if grid is full
                            Exit Do
                        End If
                        ReDim Preserve GrdsLst(numrecs), TchrLst(numrecs), StudLst(numrecs), KeyLst(numrecs)
                        ReDim Preserve ImmsLst(numrecs), ImmDLst(numrecs), ImmNLst(numrecs) ' 3 fields for immunType
                    End If

                    ' Each triplet becomes one row, and the student, teacher and grade values are
                    ' repeated on every row so Detail_Format can group them.
                    For j1 = 0 To NotifDat.Count - 3 Step 3
                        If j < GrdsLst.Length Then
                            'check if school yrs = 0(pre-school)
                            i2 = CInt(drShrt(dr, "Yr_Started_K"))
                            ' Pre-school students (Yr_Started_K = 0) get "-9". Others get the
                            ' grade at the assessment date as two digits, such as "05", or "12:05"
                            ' with a school prefix.
                            If i2 = 0 Then
                                s1 = "-9"
                            Else
                                'Include the student's grade at the selected date
                                s1 = grade.ToString("00")
                            End If
                            If includeSchl Then
                                grd = CInt(drShrt(dr, "School_No"))
                                s1 = grd.ToString & ":" & s1
                            End If
                            GrdsLst(j) = s1
                            s2 = drStr(dr, "TLast_Name").Trim
                            s1 = drStr(dr, "TFirst_Name").Trim
                            s4 = drStr(dr, "TMiddle_Initial").Trim
                            s1 = Bld_Name(s2, s1, s4)
                            TchrLst(j) = s1

                            s2 = drStr(dr, "Last_Name").Trim
                            s1 = drStr(dr, "First_Name").Trim
                            s4 = drStr(dr, "Middle_Initial").Trim
                            s1 = Bld_Name(s2, s1, s4)
                            s2 = drStr(dr, "Student_ID").Trim
                            ' The tab is added even when there is no DOB, so Detail_Format can
                            ' always split at it.
                            If s2.Length Then s1 &= CRLF & s2
                            If drDat(dr, "Date_of_Birth") < New Date(1900, 1, 3) Then
                                s1 &= Convert.ToChar(9)
                            Else
                                s1 &= Convert.ToChar(9) & drDat(dr, "Date_of_Birth").ToString("MM/dd/yy")
                            End If
                            ' The flat file is written once per distinct student text, however
                            ' many findings the student has.
                            If ReportData.createFlatFile AndAlso Not flatStuds.Contains(s1) Then
                                flatStuds.Add(s1)
                                WriteFlatFile()
                            End If
                            StudLst(j) = s1
                            KeyLst(j) = lstid

                            Try
                                s1 = NotifDat(j1)
                                ImmsLst(j) = s1
                                s1 = NotifDat(j1 + 1)
                                ImmDLst(j) = s1
                                s1 = NotifDat(j1 + 2)
                                ImmNLst(j) = s1
                            Catch ex As Exception
                                If naTrace Then Logit.LogMulti(
                                        "RptImmNonCompStuds.CollectData: Error updating list: " & ex.Message)
                            End Try
                            j += 1
                        End If
                    Next
                End If
                cnt += 1
                ReportData.Progress = cnt
                Do_Events()
            Loop
            DB_Access.CloseDataReader(dr)
            ' Trims the arrays to the j rows actually filled, so numrecs becomes their upper
            ' bound. Sorting runs only when the order names an IMMUNIZ_ column; otherwise rows
            ' keep the order they were read in.
            If j > 0 Then
                Try
                    'Resize arr to pass back upper bound
                    numrecs = j - 1
                    ReDim Preserve GrdsLst(numrecs), TchrLst(numrecs), StudLst(numrecs), KeyLst(numrecs)
                    ReDim Preserve ImmsLst(numrecs), ImmDLst(numrecs), ImmNLst(numrecs)

                    If ReportData.OrderBy.ToUpper.Contains("IMMUNIZ_") Then
                        SortArrs(ReportData.OrderBy, numrecs)
                    End If
                Catch ex As Exception
                    If naTrace Then Logit.LogMulti("RptImmNonCompStuds.CollectData: Error sorting data: " & ex.Message)
                End Try
            Else
                numrecs = -1
            End If

        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptImmNonCompStuds:CollectData")
        End Try
    End Sub

    ''' <summary>
    ''' Returns fixed names for codes 1007, 1008 and 1009. For any other code, it returns the name
    ''' of the first student record whose code is this code or a substitute for its main vaccine;
    ''' with no such record it returns dfltName.
    ''' </summary>
    Private Function GetImmNameUsed(ByVal immCod As Short, ByVal Imms As Immunizations, dfltName As String) As String
        Dim s1 As String = dfltName, codLst As Collections.ObjectModel.Collection(Of Short)
        If immCod = 1007 Then
            Return "Measles"
        ElseIf immCod = 1008 Then
            Return "Mumps"
        ElseIf immCod = 1009 Then
            Return "Rubella"
        End If
        codLst = ImmReqs.Get_SubstituteCodes(ImmReqs.Get_MainVaccine(immCod))
        codLst.Add(immCod)
        For j = 0 To Imms.Count - 1
            With Imms(j)
                If codLst.Contains(.Immuniz_Code) Then
                    Return Immunz_All.Get_Name(.Immuniz_Code)
                End If
            End With
        Next
        Return s1
    End Function
    ''' <summary>
    ''' Turns the ORDER BY text into a list of sort keys: 4 school, 3 student last name, 2 teacher
    ''' last name, 1 grade, 0 immunization name. The rows are then reordered by one composite string
    ''' per row.
    ''' </summary>
    Private Sub SortArrs(ByVal ordr As String, ByVal upr As Integer)
        'Sequence order by parts & get sort order for grd, teach, stud, immuns
        Dim s1 As String, s2 As String, i1 As Integer, i2 As Integer, i3 As Integer
        Dim parts = ordr.Split(","c)
        Dim keyval() As String, iSrt() As Integer, sorder As New List(Of Integer)
        Dim pCnt As Integer = parts.GetUpperBound(0)
        For i1 = 0 To pCnt
            s1 = parts(i1).ToUpper
            If s1.Contains("SCHOOL") Then sorder.Add(4)
            If s1.Contains(".LAST_NAME") Then sorder.Add(3)
            If s1.Contains("TLAST_NAME") Then sorder.Add(2)
            If s1.Contains("YR_STARTED_K") Then sorder.Add(1)
            If s1.Contains("IMMUNIZ_NAME") Then
                ' When the student name is sorted before the immunization name, each student's
                ' rows are already consecutive, so studFrst stays True and no array sort is done.
                studFrst = sorder.Contains(3)
                sorder.Add(0)
            End If
        Next
        If studFrst Then Return
        i3 = sorder.Count
        ' With no recognised key, rows are sorted by student.
        If i3 = 0 Then
            sorder.Add(3)
            i3 = 1
        End If

        ReDim keyval(upr), iSrt(upr)
        For i1 = 0 To upr
            s1 = ""
            For i2 = 0 To i3 - 1
                Select Case sorder(i2)
                    Case 0 'Imms.
                        ' Fixed-width padding keeps later key parts lined up, so earlier parts
                        ' decide the string order.
                        s1 &= ImmsLst(i1).PadRight(11, " "c)
                    Case 1 'grade
                        If includeSchl Then
                            s2 = GrdsLst(i1).Substring(GrdsLst(i1).IndexOf(":"c) + 1)
                            s1 &= s2
                        Else
                            s1 &= GrdsLst(i1)
                        End If
                    Case 2 'tchr
                        s1 &= TchrLst(i1).PadRight(16, " "c)
                    Case 3 'stud
                        s1 &= StudLst(i1).PadRight(16, " "c)
                    Case 4
                        'if School then pad before grade
                        s2 = GrdsLst(i1)
                        ' Drops the ":" and two-digit grade, then left-pads the school with zeros
                        ' so numbers sort by value. Example: "7:05" becomes "7", then "007".
                        s2 = s2.Substring(0, s2.Length - 3).PadLeft(3, "0"c)
                        s1 &= s2
                End Select
            Next
            keyval(i1) = s1
        Next

        ' iSrt receives the row order for the sorted keys. Each array is then rebuilt through
        ' keyval in that order, so all arrays stay row-aligned.
        SharedFns.Sort_strs(keyval, iSrt)

        'use sort order array to put it back together
        For i1 = 0 To upr
            keyval(i1) = StudLst(iSrt(i1))
        Next
        For i1 = 0 To upr
            StudLst(i1) = keyval(i1)
        Next
        For i1 = 0 To upr
            keyval(i1) = TchrLst(iSrt(i1))
        Next
        For i1 = 0 To upr
            TchrLst(i1) = keyval(i1)
        Next
        For i1 = 0 To upr
            keyval(i1) = GrdsLst(iSrt(i1))
        Next
        For i1 = 0 To upr
            GrdsLst(i1) = keyval(i1)
        Next
        For i1 = 0 To upr
            keyval(i1) = ImmsLst(iSrt(i1))
        Next
        For i1 = 0 To upr
            ImmsLst(i1) = keyval(i1)
        Next
        For i1 = 0 To upr
            keyval(i1) = ImmDLst(iSrt(i1))
        Next
        For i1 = 0 To upr
            ImmDLst(i1) = keyval(i1)
        Next
        For i1 = 0 To upr
            keyval(i1) = ImmNLst(iSrt(i1))
        Next
        For i1 = 0 To upr
            ImmNLst(i1) = keyval(i1)
        Next

    End Sub
End Class
