' Builds a per-school summary of students who are missing required immunizations as of a chosen
' date. ReportStart loads the requirement rules and builds the per-student SQL filter, then
' CollectData counts students per school and walks the student reader, tallying each student
' against every tracked immunization into the Schls and Imms arrays. ActiveReports then pulls rows
' through Detail_Format, which steps curRecI across immunizations and curRecS across schools; the
' group header and footer read the same cursors to show school totals. numrecs tells ReportStart
' whether to cancel instead of printing. Option Compare Text makes the = comparisons on state
' codes case-insensitive.
Option Compare Text

Imports GrapeCity.ActiveReports.Document
Imports GrapeCity.ActiveReports.Document.Section
Imports NAV4_DBAcc

Public Class RptImmNonCompSumry

    ' The State_ImmReqs categories that leave a student compliant for one immunization.
    Private Enum ImmResult
        None_Req = ImmVaccine.Category.Not_Reqd
        Exempt = ImmVaccine.Category.Non_Med
        MedExmpt = ImmVaccine.Category.Perm_Med
        ''' <summary>
        ''' Not_Enrolled and N_A share one underlying value, so the Select Case in CollectData
        ''' treats them as the same category.
        ''' </summary>
        Not_Enrolled = ImmVaccine.Category.Not_Calculated
        N_A = ImmVaccine.Category.Not_Calculated
        InProcess = ImmVaccine.Category.Up_To_Date
    End Enum

    ''' <summary>
    ''' Loaded with every school numbered above zero and used only to look up school names in the
    ''' group header.
    ''' </summary>
    Private AllSchools As Schools
    Private StudImms As Immunizations

    'Report data
    Private ImmsNames() As String
    ''' <summary>
    ''' One row per school in School_No order: column 0 is the school number, column 1 the student
    ''' count from the grouping query, column 2 the number of students missing at least one tracked
    ''' immunization.
    ''' </summary>
    Private Schls(,) As Integer
    ''' <summary>
    ''' Imms(school row, immunization index) counts students missing that immunization; the column
    ''' index matches ImmsNames and immRequI.
    ''' </summary>
    Private Imms(,) As Integer
    ''' <summary>
    ''' Number of school rows, or -1 when nothing qualifies and -2 when the count query failed.
    ''' </summary>
    Private numrecs As Integer

    'Handling of the data loop running through AR
    Private curRecS As Integer
    Private curRecI As Integer
    Private numImms As Integer
    ''' <summary>
    ''' Running sum of the Imms counts printed for the current school, cleared by the group footer.
    ''' </summary>
    Private ttlImms As Integer

    Private studFrst As Boolean
    ''' <summary>
    ''' Defaults to the day the report object is created.
    ''' </summary>
    Private asofDate As Date = Today
    ''' <summary>
    ''' Filter prefix for Load_col that ends with "Student_Key = ", so CollectData appends only the
    ''' key.
    ''' </summary>
    Private sqlRestrict As String

    Public Property As_of_Date As Date
        Get
            Return asofDate
        End Get
        Set(value As Date)
            asofDate = value
        End Set
    End Property

    Private Sub RptImmNonCompSumry_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        Dim msg As String

        StudImms = New Immunizations

        ' A new ImmRex is created on each run, and rules are loaded from file only when a file
        ' name comes back for the local state.
        ImmReqs = New ImmRex
        msg = Share_Rpts.Get_ImmReqs_FN(Lcl_School.State)
        If msg.Length > 0 Then
            ImmReqs.FromFile(msg)
        End If

        ' Other states keep only shots given on or before the as-of date, plus undated ones.
        ' Oregon applies the as-of date through Det_OR_Imm_Category instead.
        If Not Lcl_School.State = "OR" Then
            sqlRestrict = "(Immunized_On <= " & GenDB.Prep_Fld(Me.As_of_Date)
            sqlRestrict &= " Or Immunized_On Is Null) And  "
        Else
            sqlRestrict = ""
        End If

        ' BodyText becomes an extra condition here, and CollectData parses the same text for
        ' immunization codes.
        If ReportData.BodyText.Length > 0 Then
            sqlRestrict &= ReportData.BodyText & " And "
        End If

        sqlRestrict &= "Student_Key = "

        AllSchools = New Schools
        With AllSchools
            Call .Load_col("School_No > 0")
        End With

        Me.studFrst = True
        Call CollectData()

        ' A failed query has already been reported by Err_Hndler, so the report is cancelled
        ' without a second message.
        If Me.numrecs = -2 Then
            Call CancelAR(Me)
            Exit Sub
        End If

        If Me.numrecs = -1 Then
            ' First issue a message box
            msg = "No records meet the report criteria."

            msg &= CRLF & CRLF & "You might try running the 'Non-Compliant Students' report."
            Call SharedFns.ShowMsg(msg, "No Report Generated")

            Call CancelAR(Me)
            Exit Sub
        End If

        ReportData.callingForm.Progress = Me.numrecs + 1

    End Sub

    ''' <summary>
    ''' Binds the group header to School_No and rewinds the cursors so printing starts at school 0,
    ''' immunization 0.
    ''' </summary>
    Private Sub RptImmNonCompSumry_DataInitialize(sender As Object, e As EventArgs) Handles Me.DataInitialize
        Me.grp_Hdr.DataField = "School_No"
        Me.curRecS = 0
        Me.curRecI = 0
        Me.ttlImms = 0
    End Sub

    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        Try

            ' Once every school row is used, NextRecord is left out of the layout action, so the
            ' record is not advanced.
            If Me.curRecS >= Me.numrecs Then
                Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.PrintSection
            Else
                Me.LayoutAction = GrapeCity.ActiveReports.LayoutAction.MoveLayout Or GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection

                CurrentRecord += 1

                Me.txt_Immunization.Text = Me.ImmsNames(Me.curRecI)

                Dim delta As Integer = Me.Imms(Me.curRecS, Me.curRecI)
                Me.ttlImms += delta
                Me.txt_Num_NonComp.Text = delta.ToString("##,##0")
                ' Share of enrolled students missing this immunization, e.g. 12 of 240 gives 5.0.
                Me.txt_Pct_NonComp.Text = ((delta / Me.Schls(Me.curRecS, 1)) * 100).ToString("##0.0")
            End If

            ' Wraps to the next school after the last immunization: with 9 tracked, curRecI 8 goes
            ' back to 0 and curRecS moves on.
            Me.curRecI += 1
            If Me.curRecI >= Me.numImms Then
                Me.curRecI = 0
                Me.curRecS += 1
            End If

        Catch ex As Exception
            Call Err_Hndler(ex, ReportData.UserCancelled, "RptImmNonCompSumry:Detail_Format")
        End Try

    End Sub

    Private Sub grp_Hdr_Format(sender As Object, e As EventArgs) Handles grp_Hdr.Format
        Dim ndx As Integer
        Dim schlNo As Integer

        ' The name stays blank if the school number is not among the loaded schools.
        Me.lbl_School.Text = ""

        ' curRecS still points at the school whose detail rows are about to print.
        schlNo = Me.Schls(Me.curRecS, 0)
        With Me.AllSchools
            For ndx = 0 To .Count - 1
                If .Item(ndx).School_No = schlNo Then
                    Me.lbl_School.Text = Me.AllSchools(ndx).School_Name
                    Exit For
                End If
            Next ndx
        End With

        Me.lbl_Enrollment_No.Text = Me.Schls(Me.curRecS, 1).ToString("##,##0")

        ReportData.callingForm.Progress = Me.curRecS + 1

    End Sub

    Private Sub grp_Ftr_Format(sender As Object, e As EventArgs) Handles grp_Ftr.Format
        Dim nme As String
        Dim rst As String

        ' By the time the footer formats, Detail_Format has already moved curRecS past this
        ' school, hence curRecS - 1. Zero enrollment shows 0/0 instead of dividing by zero.
        If Me.Schls(curRecS - 1, 1) = 0 Then
            nme = "0/0"
            rst = "0/0"

        Else
            ' Students missing anything, over enrollment: 30 of 240 shows "30 / 12.5%".
            nme = Me.Schls(curRecS - 1, 2).ToString("##,##0") & " / "
            nme &= (Me.Schls(curRecS - 1, 2) / Me.Schls(curRecS - 1, 1)).ToString("##0.0%")

            rst = Me.ttlImms.ToString("##,##0") & " / "
            ' Missing shots over all possible shots: 45 missing with 240 students and 9
            ' immunizations gives 45 / 2160, shown as 2.1%.
            rst &= (Me.ttlImms / (Me.Schls(curRecS - 1, 1) * Me.numImms)).ToString("##0.0%")

        End If

        Me.txt_TotalStudents.Text = nme
        Me.txt_TotalImms.Text = rst
        ' Cleared so the next school's detail rows start their sum from zero.
        Me.ttlImms = 0

    End Sub

    Private Sub CollectData()

        Dim rdr As SqlClient.SqlDataReader = Nothing

        Dim age As Integer
        Dim idx As Integer
        Dim flagged As Boolean
        Dim inclImm As Boolean
        Dim sch_nbr As Integer
        Dim gender As String
        Dim grade As Integer
        Dim Dob As Date
        Dim enrDate As Date
        Dim stud_key As Integer
        Dim holdstd As Integer

        Dim restrictImms As Boolean
        Dim reqstr As String
        Dim code As Integer
        Dim immun As St_Immun

        Dim schlNos As List(Of Short)
        Dim immRequI As List(Of Short)

        Dim recnbr As Integer
        Dim immCnt As Integer

        Try

            recnbr = 0
            Me.numImms = 0

            ' Spaces and parentheses become commas, so a code is matched as ",code," only when one
            ' of those characters or a comma sits on both sides of it.
            reqstr = ReportData.BodyText
            If reqstr.Length > 0 Then
                restrictImms = True
                reqstr = reqstr.Replace(" ", ",")
                reqstr = reqstr.Replace("(", ",")
                reqstr = reqstr.Replace(")", ",")
            Else
                restrictImms = False
            End If

            'Set up a table to hold which immunizations are to be tracked.
            immCnt = -1
            immRequI = New List(Of Short)
            ' Builds ImmsNames and immRequI in parallel, in Immunz_All order, keeping only
            ' immunizations ImmReqs requires and, when codes were given, only those listed.
            For idx = 0 To Immunz_All.Count - 1
                If ImmReqs.IsRequired(Immunz_All.Item(idx).Immuniz_Code) Then
                    If restrictImms Then
                        flagged = reqstr.Contains("," & Immunz_All.Item(idx).Immuniz_Code.ToString & ",")
                    Else
                        flagged = True
                    End If
                    If flagged Then
                        immCnt += 1
                        ReDim Preserve Me.ImmsNames(immCnt)
                        Me.ImmsNames(immCnt) = Immunz_All.Item(idx).Immuniz_Name
                        immRequI.Add(Immunz_All.Item(idx).Immuniz_Code)
                    End If
                End If
            Next idx
            ' With no tracked immunizations there is nothing to report, so ReportStart shows its
            ' no-records message.
            If immCnt = -1 Then
                Me.numrecs = -1
                Exit Sub
            End If
            Me.numImms = immCnt + 1

            '---------------------------------------------------------------
            '======= SET UP THE MAIN LOOP THROUGH STUDENT RECORDS =========== 
            restrictImms = True

            Dim wkstr As String

            ' The school clause comes from the report's SQL, and the fallback keeps the WHERE
            ' clause valid when none is given.
            reqstr = RptStuf.ParseSQLNumericClause("School_No", RptStuf.SQL_Stmt_Get(ReportData))
            If reqstr.Length = 0 Then
                reqstr = "School_No <> 999"
            End If

            ' Counts students per school in school-number order; these counts are the enrollment
            ' figures used as denominators.
            wkstr = "Select stud.School_No, Count(stud.School_No) as Cnt"
            wkstr &= " From Students as stud (Nolock)"
            wkstr &= " Left Join Schools (Nolock)"
            wkstr &= " On stud.School_No = Schools.School_No"
            wkstr &= " Where stud." & reqstr

            ' A kindergarten-start-year condition, if present, narrows the count to the same
            ' students.
            reqstr = RptStuf.ParseSQLNumericClause("Yr_Started_K", RptStuf.SQL_Stmt_Get(ReportData))
            If reqstr.Length > 0 Then
                wkstr &= " And stud." & reqstr
            End If

            wkstr &= " Group By stud.School_No"
            wkstr &= " Order By stud.School_No"

            Try
                rdr = RptStuf.DB_Access.Run_SQL_Select(RptStuf.NA_Globals.DBType, wkstr)

            Catch ex As Exception
                'If this fails, something is badly wrong. Better to exit 
                Call Err_Hndler(ex, ReportData.UserCancelled, "RptImmNonCompSumry:CollectData")
                Me.numrecs = -2
                ' A failed query is reported as an error and the report is cancelled.
                Exit Sub
            End Try

            ' No schools matched, so the report has no rows.
            If Not rdr.HasRows Then
                RptStuf.DB_Access.CloseDataReader(rdr)
                Me.numrecs = -1
                Exit Sub
            End If

            'Pre-allocate the arrays. 1000 should be more than enough.
            Me.numrecs = 0
            ' Room for 1000 schools; a further row would raise an index error, which the outer
            ' handler catches.
            ReDim Me.Schls(999, 2)
            ReDim Me.Imms(999, immCnt)

            schlNos = New List(Of Short)

            idx = 0
            Do While rdr.Read
                sch_nbr = GenDB.CatchNullS(rdr, 0)
                Me.Schls(idx, 0) = sch_nbr
                ' schlNos keeps the same order as the Schls rows, so IndexOf on a student's school
                ' gives its row.
                schlNos.Add(CShort(sch_nbr))
                Me.Schls(idx, 1) = GenDB.CatchNullI(rdr, 1)
                Me.Schls(idx, 2) = 0
                idx += 1
            Loop

            RptStuf.DB_Access.CloseDataReader(rdr)

            'Now trim the array so it's only as big as required.
            Me.numrecs = idx
            ' Array.Copy on 2-D arrays copies in row-major order, and because the column count is
            ' unchanged, the first numrecs rows land intact: 4 schools copy 12 elements of Schls.
            Dim trimS(Me.numrecs - 1, 2) As Integer
            Array.Copy(Me.Schls, trimS, trimS.Length)
            Me.Schls = trimS
            Dim trimI(Me.numrecs - 1, immCnt) As Integer
            Array.Copy(Me.Imms, trimI, trimI.Length)
            Me.Imms = trimI

            holdstd = 0
            ' Walks the student reader; holdstd ensures that back-to-back rows with the same
            ' Student_Key are counted once.
            Do While dr.Read

                '--------------------------------------------------------
                '-- Get the next fields

                Dim row As Integer = schlNos.IndexOf(GenDB.drShrt(dr, "School_No"))
                stud_key = GenDB.drInt(dr, "Student_Key")

                gender = GenDB.drStr(dr, "Gender")
                Dob = GenDB.drDat(dr, "Date_of_Birth")

                ' Students whose school is not in the count list are skipped, so numerators match
                ' the enrollment rows.
                If (row <> -1) AndAlso (holdstd <> stud_key) Then

                    ' A birth date before 3 January 1900 is treated as missing.
                    If Dob < #1/3/1900# Then
                        'Totally non-compliant if did not provide DOB.
                        'DOB is a required data element.
                        Me.Schls(row, 2) += 1
                        For idx = 0 To Me.numImms - 1
                            Me.Imms(row, idx) += 1
                        Next idx

                    Else
                        grade = GenDB.drShrt(dr, "Yr_Started_K")
                        ' Grade is derived from the kindergarten start year as of the report date.
                        grade = SharedFns.Calc_Grade(grade, Me.asofDate)
                        Me.StudImms.Clear()
                        ' Load_col returns the record count; when it finds none, Get_Immuns is
                        ' tried, and a negative result means the student has no records.
                        idx = Me.StudImms.Load_col(Me.sqlRestrict & stud_key.ToString)

                        If idx <= 0 Then
                            Do_Events()
                            idx = Me.StudImms.Get_Immuns(stud_key)
                        End If

                        'Has No Immunization records
                        If idx < 0 Then
                            Me.Schls(row, 2) += 1
                            For idx = 0 To Me.numImms - 1
                                Me.Imms(row, idx) += 1
                            Next idx

                        ElseIf (idx <> 0) OrElse restrictImms Then
                            ' Because restrictImms is True here, this branch also runs when the load
                            ' found zero records, so such students are still checked against every
                            ' tracked immunization.
                            flagged = False

                            For idx = 0 To Immunz_All.Count - 1

                                immun = Immunz_All.Item(idx)
                                ' restrictImms is set True before the student loop, so only tracked
                                ' codes get through and immRequI.IndexOf below never returns -1.
                                If restrictImms Then
                                    'Not all imms are currently required.
                                    inclImm = immRequI.Contains(immun.Immuniz_Code)
                                Else
                                    inclImm = True
                                End If

                                If inclImm Then

                                    ' Oregon decides compliance by category from the state rules,
                                    ' using enrollment date, grade and age.
                                    If Lcl_School.State = "OR" Then
                                        enrDate = GenDB.drDat(dr, "Enrolled")
                                        age = SharedFns.Calc_Age(Dob, Me.asofDate)
                                        'grade is from student rcd.

                                        Select Case State_ImmReqs.Det_OR_Imm_Category(Me.StudImms, immun.Immuniz_Code, Dob, enrDate, grade, age, Me.asofDate, wkstr)
                                            ' These categories count as compliant, so the
                                            ' immunization is skipped; any other category counts
                                            ' as missing.
                                            Case ImmResult.None_Req, ImmResult.Exempt, ImmResult.MedExmpt,
                                                 ImmResult.Not_Enrolled, ImmResult.N_A, ImmResult.InProcess
                                                Continue For
                                        End Select

                                        ' Maps the immunization code to its Imms column; the same
                                        ' index was used for ImmsNames.
                                        code = immRequI.IndexOf(immun.Immuniz_Code)
                                        Me.Imms(row, code) += 1
                                        If flagged = False Then
                                            flagged = True
                                            Me.Schls(row, 2) += 1
                                        End If

                                    Else
                                        ' Other states check the series against the loaded rules,
                                        ' and a negative result means the requirement is not met.
                                        code = ImmReqs.Get_Reqs(CInt(immun.Immuniz_Code)).Check_ImmSeries(Me.StudImms, gender, Dob, CShort(grade), Me.asofDate)
                                        If code < 0 Then
                                            code = immRequI.IndexOf(immun.Immuniz_Code)
                                            Me.Imms(row, code) += 1
                                            If flagged = False Then
                                                flagged = True
                                                Me.Schls(row, 2) += 1
                                            End If
                                        End If

                                    End If

                                End If

                            Next
                        End If
                    End If
                End If

                ' Progress advances once per student row read, including rows that were skipped.
                holdstd = stud_key
                recnbr += 1
                ReportData.callingForm.Progress = recnbr
                Do_Events()

            Loop

            RptStuf.DB_Access.CloseDataReader(dr)

        Catch ex As Exception
            Call Err_Hndler(ex, ReportData.UserCancelled, "RptImmNonCompSumry:CollectData")

        Finally
            ' Runs on every exit path, including the early exits after the count query.
            RptStuf.DB_Access.CloseDataReader(rdr)

        End Try

    End Sub

End Class
