' Builds a per-grade immunization compliance report. DataInitialize loads the TX requirement rules
' and derives the school filter from the report's SQL. It then calls CollectData, which reads each
' student row from dr and tallies nine vaccines into RptData by grade slot and outcome.
' UpdateHeaderInfo fills report-wide exemption and enrolment totals with direct SQL counts, and
' the grades that have any tally are listed in grds. Detail_Format then prints one page per entry
' of grds: it hands that grade's 63-cell block of RptData to a RptTexasComplSub1 subreport and
' calls UpdateGradeInfo for the per-grade SQL counts. schlClause is assigned before
' UpdateHeaderInfo runs, and every later query splices it in.
Imports GrapeCity.ActiveReports
Imports GrapeCity.ActiveReports.SectionReportModel
Imports NAV4_DBAcc
Imports System.Collections.Generic

Public Class RptTexasCompl
    ''' <summary>
    ''' Reference date for ages and grades. A value before 1/3/1900 counts as unset and is replaced
    ''' in ReportStart.
    ''' </summary>
    Private asofDate As DateTime
    ''' <summary>
    ''' Flat tally of 17 grade slots × 9 vaccines × 7 outcome counters (1071 cells). The cell for
    ''' grade g, vaccine index v and counter n is (g+3)*63 + v*7 + n, with grade -9 stored in slot
    ''' 16.
    ''' </summary>
    Private RptData() As Integer
    ''' <summary>
    ''' Grades that have at least one nonzero tally, in ascending order from -3 upward, with slot 16
    ''' stored as -9. Detail_Format prints one page per entry.
    ''' </summary>
    Private grds As List(Of Short)
    ''' <summary>
    ''' Student count per grade slot (grade+3, or 16 for grade -9), filled by CollectData.
    ''' </summary>
    Private totStuds() As Integer
    ''' <summary>
    ''' Per grade slot, the number of students with a conscientious/religious outcome on at least
    ''' one vaccine. Grade -9 is not counted.
    ''' </summary>
    Private ConsNum() As Integer
    ''' <summary>
    ''' Per grade slot, the number of students provisional on at least one vaccine. Grade -9 is not
    ''' counted. UpdateGradeInfo prints this as line (h).
    ''' </summary>
    Private ProvNum() As Integer
    ''' <summary>
    ''' SQL condition on School_No that is spliced into every count query.
    ''' </summary>
    Private schlClause As String
    Private vacLst As String
    ''' <summary>
    ''' Grade label used for grade -2. It falls back to "EC" when the global setting is empty.
    ''' </summary>
    Private kless2 As String
    ''' <summary>
    ''' Subreport for the grade currently being formatted. It is replaced on every Detail_Format
    ''' call.
    ''' </summary>
    Private rpt1 As RptTexasComplSub1

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub

    Public Property As_of_Date() As DateTime
        Get
            As_of_Date = asofDate
        End Get
        Set(ByVal value As DateTime)
            asofDate = value
        End Set
    End Property

    ''' <summary>
    ''' Looks a student up by key in the shared studlst_All list, clearing it first. Returns the
    ''' first match's name, or "" when nothing loads or the load throws. It is only called for trace
    ''' logging.
    ''' </summary>
    Private Function GetStudName(ky As Integer) As String
        Dim retval As String = ""

        Try
            studlst_All.Clear()
            If studlst_All.Load_col("Student_Key = " & ky.ToString) > 0 Then
                retval = studlst_All(0).Student_Name
            End If
        Catch ex As Exception

        End Try

        Return retval

    End Function

    Private Sub RptTexasCompl_DataInitialize(sender As Object, e As EventArgs) Handles Me.DataInitialize
        Try
            ' The requirement rules must be loaded before CollectData, which calls
            ' ImmReqs.Get_Reqs for every vaccine.
            ImmReqs = New ImmRex

            Dim immfile = Get_ImmReqs_FN("TX")
            ' Without the requirement file there is nothing to check against, so the report is
            ' cancelled before any data is read.
            If Not System.IO.File.Exists(immfile) Then
                immfile = "Could not locate file:" & CRLF & CRLF & immfile
                immfile += CRLF & CRLF & "which is required to run this report."

                immfile += "This file may be downloaded from the immunization-tools.example website."

                ShowMsg(immfile, "File Missing")
                CancelAR(Me)
                Exit Sub
            End If
            Dim dataLoaded = ImmReqs.FromFile(immfile)

            kless2 = NA_Globals.K_Less_2
            ' An empty setting would leave the grade -2 label reading just "grade ".
            If kless2.Length = 0 Then kless2 = "EC"

            ' Reuses the School_No condition from the report's own SQL so the direct counts cover
            ' the same schools. With no such condition, every school except 999 is included.
            immfile = ParseSQLNumericClause("School_No", SQL_Stmt_Get(Me.ReportData))
            If immfile.Length = 0 Then
                schlClause = "School_No <> 999"
            Else : schlClause = immfile
            End If

            ' Order matters here: CollectData fills RptData, which the grade scan below inspects,
            ' and UpdateHeaderInfo needs schlClause, which is set above.
            CollectData()

            UpdateHeaderInfo()

            grds = New List(Of Short)
            ' Keeps a grade only if any of its 63 cells is nonzero. For example, gr = -3 scans
            ' cells 0–62 and gr = 13 scans 1008–1070, the last cells of RptData.
            For gr As Integer = -3 To 13
                Dim OK As Boolean = False
                For shn As Integer = 0 To 8
                    For i As Integer = 0 To 6
                        If RptData((gr + 3) * 63 + shn * 7 + i) > 0 Then OK = True : Exit For
                    Next
                    If OK Then Exit For
                Next
                If OK Then
                    ' Slot 13 holds students whose computed grade was 13 or more. It is listed as
                    ' -9, which Detail_Format treats as out of range.
                    If gr = 13 Then
                        grds.Add(-9)
                    Else
                        grds.Add(gr)
                    End If
                End If
            Next

            ' CollectData passes dr to DB_Access.CloseDataReader in its Finally, so the data is
            ' retrieved again and dr reassigned for the detail pass.
            Me.ReportData.RetrieveData(1)
            dr = Me.ReportData.Recordset
        Catch ex As Exception
            Err_Hndler(ex, Me.ReportData.UserCancelled, "RptTexasCompl:UpdateHeaderInfo")
        End Try
    End Sub


    Private Sub RptTexasCompl_ReportStart(sender As Object, e As EventArgs) Handles Me.ReportStart
        ShowRecordCount = False

        ' An unset DateTime (Date.MinValue) falls below the sentinel. NameAddr is used when it
        ' parses as a date; otherwise today is used.
        If asofDate < #1/3/1900# Then
            If Me.ReportData.NameAddr.Length > 0 AndAlso IsDate(Me.ReportData.NameAddr) Then
                asofDate = CDate(Me.ReportData.NameAddr)
            Else
                asofDate = Date.Today
            End If
        End If
    End Sub
    Private Sub Detail_Format(sender As Object, e As EventArgs) Handles Detail.Format
        ' Static, so grdsIdx keeps counting across Format calls for the life of this instance and is
        ' never reset. A second run of the same instance starts past the end of grds.
        Static grdsIdx As Integer = 0

        Dim k As Integer

        Try
            txt_GrpTots_G.Text = ""
            lbl_GrpTots_G.Text = ""

            SubRptTXImm1.Report = Nothing
            ' An exhausted list, or an entry outside -3..12 such as -9, ends the report instead of
            ' printing another page.
            If grdsIdx >= grds.Count OrElse grds(grdsIdx) > 12 OrElse grds(grdsIdx) < -3 Then
                LayoutAction = GrapeCity.ActiveReports.LayoutAction.NextRecord Or GrapeCity.ActiveReports.LayoutAction.PrintSection
                Detail.NewPage = NewPage.None
                StopReading = True
            Else
                ' Every grade after the first starts on a new page.
                Detail.NewPage = If(grdsIdx = 0, NewPage.None, NewPage.Before)

                UpdateGradeInfo(grds(grdsIdx))

                ' Start of this grade's 63-cell block. For example, grade 2 gives (2+3)*63 = 315,
                ' which the subreport receives as Start_Rec together with the whole array.
                k = (grds(grdsIdx) + 3) * 63
                rpt1 = New RptTexasComplSub1

                SubRptTXImm1.Report = rpt1
                rpt1.Start_Rec = k
                rpt1.GradeNo = grds(grdsIdx)
                rpt1.Rpt_Data = RptData

                Do_Events()
            End If

        Catch ex As Exception
            Err_Hndler(ex, Me.ReportData.UserCancelled, "RptTexasCompl:UpdateHeaderInfo")
        Finally
            ' In Finally, so the index advances even when formatting a grade throws, and reading
            ' stops after the last grade.
            grdsIdx += 1
            If grdsIdx >= grds.Count Then StopReading = True

        End Try

    End Sub
    Private Sub CollectData()
        Dim cntr As Integer
        Dim i As Integer
        Dim j As Integer
        Dim k As Integer

        Dim grdNo As Short
        Dim studName As String

        Dim immNo As Short

        Dim immns As New Immunizations

        Dim c As Integer = -1
        Dim p As Integer = -1
        Dim stKy As Integer
        Try
            ' Init report array
            ReDim RptData(3 * 357 - 1)

            ReDim totStuds(17)
            ReDim ConsNum(17)
            ReDim ProvNum(17)

            ' With no rows, the arrays stay all zero and grds will end up empty.
            If Not dr.HasRows Then Exit Sub

            ' Polio uses the first required code among 1002, 1013 and 1014 found in Immunz_All,
            ' defaulting to 1014 when none is required.
            Dim immPolio As Short = 1014
            For i = 0 To Immunz_All.Count - 1
                If Immunz_All(i).Required Then
                    Select Case Immunz_All(i).Immuniz_Code
                        Case 1002, 1013, 1014
                            immPolio = Immunz_All(i).Immuniz_Code
                            Exit For
                    End Select
                End If
            Next

            cntr = 0
            Do While dr.Read
                cntr += 1
                ReportData.Progress = cntr

                ' studName is filled from the Gender column, and that value is what
                ' Check_ImmSeries receives.
                studName = drStr(dr, "Gender")
                Dim dob = drDat(dr, "Date_of_Birth")
                ' Calc_Age's result is integer-divided by 12. For example, 71 gives 5, which is
                ' enough to mark vaccines 1015 and 1003 as up to date below.
                Dim age12 As Integer = (Calc_Age(dob, asofDate)) \ 12

                grdNo = Calc_Grade(CInt(drShrt(dr, "Yr_Started_K")), asofDate)
                ' Grades 13 and above collapse into -9 and are tallied in slot 16.
                If grdNo >= 13 Then grdNo = -9

                If grdNo = -9 Then
                    totStuds(16) += 1
                Else
                    totStuds(grdNo + 3) += 1
                End If

                stKy = drInt(dr, "Student_Key")
                i = immns.Get_Immuns(stKy)

                ' Walks backwards so RemoveAt does not shift unvisited items. Doses dated before
                ' birth are dropped, except sentinel dates not after 1/3/1900. Each kept record's
                ' Deferral_Date is reset to 1/1/1900.
                For i = immns.Count - 1 To 0 Step -1
                    If dob > immns(i).Immunized_On AndAlso
                      immns(i).Immunized_On > #1/3/1900# Then
                        immns.RemoveAt(i)
                    Else
                        immns(i).Deferral_Date = #1/1/1900#
                    End If
                Next

                ' Vaccine index v maps to a fixed code. Index 3 switches code in grades 11 and 12,
                ' and index 4 uses the polio code chosen above.
                For i = 0 To 8
                    Select Case i
                        Case 0
                            immNo = 1001
                        Case 1
                            immNo = 1011
                        Case 2
                            immNo = 1005
                        Case 3
                            immNo = 1006
                        Case 4
                            immNo = immPolio
                        Case 5
                            immNo = 1010
                        Case 6
                            immNo = 1015
                        Case 7
                            immNo = 1021
                        Case 8
                            immNo = 1003
                    End Select

                    If grdNo = -9 Then
                        j = 16
                    Else
                        j = grdNo + 3
                    End If
                    ' For example, grade 2 and index 4 give j = 5*63 + 4*7 = 343. Counters n are
                    ' then written at j + n.
                    j = j * 63 + i * 7

                    k = 0

                    ' Above grade 10, index 3 is checked against 1008, and then through the
                    ' 1009/1007 chain below.
                    If immNo = 1006 AndAlso grdNo > 10 Then immNo = 1008

                    ' k is reset to 0 before each check and passed along to Check_ImmSeries. Only
                    ' the 1011 check gets True as its last argument.
                    Dim iFlg = ImmReqs.Get_Reqs(immNo).Check_ImmSeries(immns, studName, dob, grdNo, asofDate, k, immNo = 1011)

                    If immNo = 1015 OrElse immNo = 1003 Then
                        If age12 >= 5 Then iFlg = 9    'Measles does not matter after the age of 5.
                    ElseIf immNo = 1001 Then
                        ' A pass (0) or not-required (9) on 1001 is overridden by the 1019 result.
                        ' A 9 there is then treated as a pass.
                        If iFlg = 0 OrElse iFlg = 9 Then
                            k = 0 : immNo = 1019
                            iFlg = ImmReqs.Get_Reqs(immNo).Check_ImmSeries(immns, studName, dob, grdNo, asofDate, k, False)
                            If iFlg = 9 Then iFlg = 0
                        End If
                    ElseIf immNo = 1008 Then
                        ' A pass on 1008 moves on to 1009, and a pass there moves on to 1007. The
                        ' last check made decides the flag, and its code is the one logged.
                        If iFlg = 0 OrElse iFlg = 9 Then
                            k = 0 : immNo = 1009
                            iFlg = ImmReqs.Get_Reqs(immNo).Check_ImmSeries(immns, studName, dob, grdNo, asofDate, k, False)
                            If iFlg = 0 OrElse iFlg = 9 Then
                                k = 0 : immNo = 1007
                                iFlg = ImmReqs.Get_Reqs(immNo).Check_ImmSeries(immns, studName, dob, grdNo, asofDate, k, False)
                            End If
                        End If

                    End If

                    ' Outcome counters: 0 passed, 1 provisional, 2 conscientious/religious, 3
                    ' medical, 4 delinquent, 6 immunity for index 5. Immunity on any other vaccine
                    ' counts as passed, and counter 5 is never written here.
                    Select Case iFlg
                        Case 9
                            If immNo = 1015 OrElse immNo = 1003 Then
                                RptData(j) += 1
                                If naTrace Then Logit.LogNext("Marked as up-to-date, " & Immunz_All.Get_Name(immNo) & ", " & GetStudName(stKy))
                            Else
                                If naTrace Then Logit.LogNext("Not required, " & Immunz_All.Get_Name(immNo) & ", " & GetStudName(stKy))
                            End If

                        Case 0
                            RptData(j) += 1
                            If naTrace Then Logit.LogNext("Passed, " & Immunz_All.Get_Name(immNo) & ", " & GetStudName(stKy))
                        Case 3, 4
                            RptData(j + 1) += 1
                            If naTrace Then Logit.LogNext("Provisional, " & Immunz_All.Get_Name(immNo) & ", " & GetStudName(stKy))
                            ' p and c hold the last student counted. All nine vaccines of one
                            ' student are processed back to back, so a student with several
                            ' provisional or conscientious outcomes is added to ProvNum or ConsNum
                            ' once.
                            If p = stKy Then Exit Select
                            If grdNo <> -9 Then ProvNum(grdNo + 3) += 1
                            p = stKy
                        Case 5, 8
                            RptData(j + 2) += 1
                            If naTrace Then Logit.LogNext("Consc/Rel, " & Immunz_All.Get_Name(immNo) & ", " & GetStudName(stKy))
                            If c = stKy Then Exit Select
                            If grdNo <> -9 Then ConsNum(grdNo + 3) += 1
                            c = stKy

                        Case 7
                            RptData(j + 3) += 1
                            If naTrace Then Logit.LogNext("Medical, " & Immunz_All.Get_Name(immNo) & ", " & GetStudName(stKy))

                        Case 6
                            If i = 5 Then
                                RptData(j + 6) += 1
                            Else
                                RptData(j) += 1
                            End If
                            If naTrace Then Logit.LogNext("Immunity, " & Immunz_All.Get_Name(immNo) & ", " & GetStudName(stKy))

                        ' A flag of -1 leaves every counter unchanged.
                        Case -1

                        Case Else
                            RptData(j + 4) += 1
                            If naTrace Then Logit.LogNext("Delinquent, " & Immunz_All.Get_Name(immNo) & ", " & GetStudName(stKy))

                    End Select

                    Do_Events()
                Next
            Loop

        Catch ex As Exception
            Err_Hndler(ex, Me.ReportData.UserCancelled, "RptTexasCompl:CollectData")
        Finally
            DB_Access.CloseDataReader(dr)
        End Try


    End Sub
    ''' <summary>
    ''' Fills the labels and SQL-based lines (a)–(h) for one grade. Each count is restricted to that
    ''' grade's Yr_Started_K and to schlClause.
    ''' </summary>
    Private Sub UpdateGradeInfo(grd As Integer)
        Try
            Dim cnt As Integer
            Dim k As Integer
            Dim c As Integer

            Dim grdTxt As String
            Select Case grd
                Case -3
                    grdTxt = "grade SP"
                Case -2
                    grdTxt = "grade " & kless2
                Case -1
                    grdTxt = "grade Pre-K"
                Case 0
                    grdTxt = "grade Kindergarten"
                ' Grades outside -3..12 (including -9) show "Invalid" and stop the report before
                ' any query runs.
                Case 1 To 12
                    grdTxt = Convert_Grade(grd) & " grade"
                Case Else
                    grdTxt = "Invalid"
                    StopReading = True
                    Exit Sub
            End Select
            txt_Grade_1.Text = grdTxt
            txt_Grade_2.Text = grdTxt
            txt_Grade_3.Text = "Total # of " & grdTxt & " students with a conscientious exemption for at least one vaccine"
            txt_Grade_4.Text = "Of the students in the line above, the # that have a conscientious exemption for all required vaccines"
            txt_Grade_5.Text = "Total # of " & grdTxt & " students with a medical exemption for at least one vaccine"
            txt_Grade_5a.Text = "Of the students in the line above, the # that have a medical exemption for all required vaccines"

            txt_Grade_6.Text = "Total # of " & grdTxt & " students without an immunization record"
            txt_Grade_7.Text = "Total # of " & grdTxt & " students who are provisionally enrolled for at least one vaccine"

            lbl_GrpTots_Letter1.Text = "(a)"
            lbl_GrpTots_Letter2.Text = "(b)"
            lbl_GrpTots_Letter3.Text = "(c)"
            lbl_GrpTots_Letter4.Text = "(d)"
            lbl_GrpTots_Letter5.Text = "(e)"
            lbl_GrpTots_Letter5a.Text = "(f)"
            lbl_GrpTots_Letter6.Text = "(g)"
            lbl_GrpTots_Letter7.Text = "(h)"

            Dim vacLst As String
            ' The vaccine codes counted depend on the band: below kindergarten, grades 0–6, or
            ' grade 7 and up.
            If grd < 0 Then
                vacLst = "Immuniz_Code IN (1001, 1011, 1005, 1024, 1006, 1025, 1002, 1013, 1014, 1010, 1025,"
                vacLst = vacLst & " 1015, 1016, 1017, 1018, 1027, 1028, 1029, 1003)"
            ElseIf grd < 7 Then
                vacLst = "Immuniz_Code IN (1001, 1011, 1005, 1024, 1006, 1025, 1002, 1013, 1014, 1010, 1025)"
            Else
                vacLst = "Immuniz_Code IN (1001, 1012, 1019, 1005, 1024, 1006, 1025, 1002, 1013, 1014, 1010, 1025,"
                vacLst = vacLst & " 1021, 1022, 1023, 1003)"
            End If
            '----------------------------------------------------------------------------------
            Dim Stmt As String
            Stmt = "Select Count(Distinct School_No) From Students"
            Stmt = Stmt & " Where " & schlClause
            Stmt = Stmt & " And Yr_Started_K = " & Prep_Fld(Get_Yr_Started_K(CShort(grd)))
            ' Prefixing "0" turns an empty scalar result into 0. For example, "" becomes "0" and
            ' "17" becomes "017", which ParseInt reads as 17.
            cnt = NAV4_DBAcc.SharedFns.ParseInt("0" & DB_Access.ScalarResult(NA_Globals.DBType, Stmt), 0)
            txt_GrpTots_Line1.Text = "   " & cnt.ToString("##0")
            '----------------------------------------------------------------------------------

            Stmt = "Select Count(Distinct Student_Key) From Students"
            Stmt = Stmt & " Where " & schlClause
            Stmt = Stmt & " And Yr_Started_K = " & Prep_Fld(Get_Yr_Started_K(CShort(grd)))
            cnt = NAV4_DBAcc.SharedFns.ParseInt("0" & DB_Access.ScalarResult(NA_Globals.DBType, Stmt), 0)
            txt_GrpTots_Line2.Text = "   " & cnt.ToString("###,##0")
            '----------------------------------------------------------------------------------

            Stmt = "Select Count(Distinct i.Student_Key) From Immunizations as i"
            Stmt = Stmt & " Left Join Students as s On i.Student_Key = s.Student_Key"
            ' Only exemptions with a real date (after 1/3/1900 and not null) are counted.
            Stmt = Stmt & " Where (Exemption Like 'conscien%' OR Exemption Like 'religio%')"
            Stmt = Stmt & " And Exemption_Date > '1/3/1900' And Exemption_Date Is Not Null"
            Stmt = Stmt & " And Yr_Started_K = " & Prep_Fld(Get_Yr_Started_K(CShort(grd)))
            Stmt = Stmt & " And " & vacLst & " And " & schlClause
            k = NAV4_DBAcc.SharedFns.ParseInt("0" & DB_Access.ScalarResult(NA_Globals.DBType, Stmt), 0)
            txt_GrpTots_Line3.Text = "   " & k.ToString("###,##0")
            '----------------------------------------------------------------------------------

            Stmt = "Select Count(Student_Key) From Students"
            Stmt = Stmt & " Where " & schlClause
            Stmt = Stmt & " And Yr_Started_K = " & Prep_Fld(Get_Yr_Started_K(CShort(grd)))
            ' Counts students in the grade who have no vacLst record with a non-conscientious
            ' exemption. This includes students with no vacLst record at all, who are removed
            ' later by subtracting the line (g) count.
            Stmt = Stmt & " And Student_Key Not IN("
            Stmt = Stmt & "Select Distinct i.Student_Key From Immunizations as i"
            Stmt = Stmt & " Left Join Students as s On i.Student_Key = s.Student_Key"
            Stmt = Stmt & " Where Yr_Started_K = " & Prep_Fld(Get_Yr_Started_K(CShort(grd)))
            Stmt = Stmt & " And " & vacLst & " And " & schlClause
            Stmt = Stmt & " And (Not (Exemption Like 'conscien%' OR Exemption Like 'religio%')))"
            k = NAV4_DBAcc.SharedFns.ParseInt("0" & DB_Access.ScalarResult(NA_Globals.DBType, Stmt), 0)

            Stmt = "Select Count(Distinct i.Student_Key) From Immunizations as i"
            Stmt = Stmt & " Left Join Students as s On i.Student_Key = s.Student_Key"
            Stmt = Stmt & " Where Exemption Like 'medical%'"
            Stmt = Stmt & " And Exemption_Date > '1/3/1900' And Exemption_Date Is Not Null"
            Stmt = Stmt & " And Yr_Started_K = " & Prep_Fld(Get_Yr_Started_K(CShort(grd)))
            Stmt = Stmt & " And " & vacLst & " And " & schlClause
            cnt = NAV4_DBAcc.SharedFns.ParseInt("0" & DB_Access.ScalarResult(NA_Globals.DBType, Stmt), 0)
            txt_GrpTots_Line5.Text = "   " & cnt.ToString("###,##0")
            '----------------------------------------------------------------------------------

            Stmt = "Select Count(Student_Key) From Students"
            Stmt = Stmt & " Where " & schlClause
            Stmt = Stmt & " And Yr_Started_K = " & Prep_Fld(Get_Yr_Started_K(CShort(grd)))
            ' Same shape as the conscientious query above, but with medical exemptions. The result
            ' c is reduced by line (g) before it is shown as (f).
            Stmt = Stmt & " And Student_Key Not IN("
            Stmt = Stmt & "Select Distinct i.Student_Key From Immunizations as i"
            Stmt = Stmt & " Left Join Students as s On i.Student_Key = s.Student_Key"
            Stmt = Stmt & " Where Yr_Started_K = " & Prep_Fld(Get_Yr_Started_K(CShort(grd)))
            Stmt = Stmt & " And " & vacLst & " And " & schlClause
            Stmt = Stmt & " And (Not Exemption Like 'medical%'))"
            c = NAV4_DBAcc.SharedFns.ParseInt("0" & DB_Access.ScalarResult(NA_Globals.DBType, Stmt), 0)
            '----------------------------------------------------------------------------------

            Stmt = "Select Count(Student_Key) From Students"
            Stmt = Stmt & " Where " & schlClause
            Stmt = Stmt & " And Yr_Started_K = " & Prep_Fld(Get_Yr_Started_K(CShort(grd)))
            Stmt = Stmt & " And Student_Key Not IN("
            Stmt = Stmt & "Select Distinct i.Student_Key From Immunizations as i"
            Stmt = Stmt & " Left Join Students as s On i.Student_Key = s.Student_Key"
            Stmt = Stmt & " Where Yr_Started_K = " & Prep_Fld(Get_Yr_Started_K(CShort(grd)))
            ' Students in the grade with no immunization record for any vaccine in vacLst. This
            ' count also feeds the adjustments to lines (d) and (f).
            Stmt = Stmt & " And " & vacLst & " And " & schlClause & ")"
            cnt = NAV4_DBAcc.SharedFns.ParseInt("0" & DB_Access.ScalarResult(NA_Globals.DBType, Stmt), 0)
            txt_GrpTots_Line6.Text = "   " & cnt.ToString("###,##0")
            '----------------------------------------------------------------------------------

            txt_GrpTots_Line7.Text = "   " & ProvNum(grd + 3).ToString("###,##0")

            '----------------------------------------------------------------------------------
            k -= cnt : If k < 0 Then k = 0
            txt_GrpTots_Line4.Text = "   " & k.ToString("###,##0")

            c -= cnt : If c < 0 Then c = 0
            txt_GrpTots_Line5a.Text = "   " & c.ToString("###,##0")
            '----------------------------------------------------------------------------------

        Catch ex As Exception
            Err_Hndler(ex, Me.ReportData.UserCancelled, "RptTexasCompl:UpdateSQLInfo")

        End Try
    End Sub
    ''' <summary>
    ''' Report-wide totals, limited to Yr_Started_K at or before grade 0's value. Line G counts
    ''' students with a dated conscientious/religious exemption on any listed vaccine; line H counts
    ''' all students.
    ''' </summary>
    Private Sub UpdateHeaderInfo()
        Try
            Dim cnt As Integer

            ' Union of the three per-grade vaccine lists, so the header counts cover every grade
            ' band.
            Dim vacLst As String = "Immuniz_Code IN (1001, 1012, 1019, 1011, 1005, 1024, 1006, 1025, 1002, 1013, 1014, 1010, 1025,"
            vacLst += " 1015, 1016, 1017, 1018, 1027, 1028, 1029, 1003, 1021, 1022, 1023)"

            Dim Stmt As String = "Select Count(Distinct i.Student_Key) From Immunizations as i"
            Stmt += " Left Join Students as s On i.Student_Key = s.Student_Key"
            Stmt += " Where (Exemption Like 'conscien%' OR Exemption Like 'religio%')"
            Stmt += " And Exemption_Date > '1/3/1900' And Exemption_Date Is Not Null"
            Stmt += " And Yr_Started_K <= " & Prep_Fld(Get_Yr_Started_K(CShort(0)))
            Stmt += " And " & vacLst & " And " & schlClause

            cnt = NAV4_DBAcc.SharedFns.ParseInt("0" & DB_Access.ScalarResult(NA_Globals.DBType, Stmt), 0)
            txt_GrpTots_G.Text = "   " & cnt.ToString("###,##0")

            '----------------------------------------------------------------------------------

            Stmt = "Select Count(Student_Key) From Students"
            Stmt = Stmt & " Where " & schlClause
            Stmt = Stmt & " And Yr_Started_K <= " & Prep_Fld(Get_Yr_Started_K(CShort(0)))
            cnt = NAV4_DBAcc.SharedFns.ParseInt("0" & DB_Access.ScalarResult(NA_Globals.DBType, Stmt), 0)
            txt_GrpTots_H.Text = "   " & cnt.ToString("###,##0")

            '----------------------------------------------------------------------------------

        Catch ex As Exception
            Err_Hndler(ex, Me.ReportData.UserCancelled, "RptTexasCompl:UpdateHeaderInfo")

        End Try
    End Sub
End Class
