' Produces an Oregon immunization compliance summary by grade. DataInitialize loads a state
' requirement set and a CDC-series variant from two files. CollectData then reads every student
' row once, gives each student a grade bucket, a state category per vaccine and a CDC check
' result, and tallies them into the flat arrays RptData, RptDataCDC and RptDataByStud and the
' problem list ProbStuds. Grades with any tallies become grds, and Detail_Format runs once per
' entry, handing the arrays to two subreports. ReportEnd runs follow-up reports when ProbStuds is
' non-empty, so CollectData must finish before the first Format event.
Option Compare Text
Imports System.IO
Imports GrapeCity.ActiveReports
Imports NAV4_DBAcc
Imports NAV4_DBAcc.SharedFns

Partial Public Class RptOregonCompl
    Inherits NABaseRpt

#Region "User defined variables"
    Dim pmed As Integer = 0 'number of Permanent Medical Exemptions
    ''' <summary>
    ''' Defaults to today; the As_of_Date property or a date string in ReportData.NameAddr replaces
    ''' it before CollectData reads it.
    ''' </summary>
    Dim asofDate As Date = Date.Today
    ''' <summary>
    ''' Flat tally table of 17 grade blocks of 110 entries (1870 in all). The block index is
    ''' grade+3, with 16 for ungraded. Rows 0 to 9 hold per-vaccine state statuses at ten offsets
    ''' each, and row 10 (offset 100) holds per-student primary-category counts. Example: grade 2,
    ''' vaccine slot 3, status 3 lands at 5*110+30+2 = 582.
    ''' </summary>
    Dim RptData() As Integer
    ''' <summary>
    ''' 17 blocks of 11: offsets 0 to 9 count students whose vaccine slot passes the CDC-series
    ''' check, and offset 10 counts students passing all ten; the block index is grade+3, with 16
    ''' for ungraded.
    ''' </summary>
    Dim RptDataCDC() As Integer
    ''' <summary>
    ''' 17 blocks of 7 per grade: offset 0 counts all counted students, 1 those under 19 months, and
    ''' 2 to 6 primary-category counts for students over 18 months.
    ''' </summary>
    Dim RptDataByStud() As Integer
    ''' <summary>
    ''' Per-grade student counts indexed by grade+3 (16 for ungraded), counted only for primary
    ''' categories below 8 or equal to 9; Detail_Format sums them for the summary subreport's total.
    ''' </summary>
    Dim totStuds() As Integer
    Dim youngStuds() As Integer
    ''' <summary>
    ''' Grades with any nonzero tally in RptData, ascending from -3, with ungraded stored as -9;
    ''' Detail_Format walks it through grdsIdx.
    ''' </summary>
    Dim grds As List(Of Short)
    ''' <summary>
    ''' Loaded from the CDC variant of the requirements file and consulted only for the per-vaccine
    ''' CDC series checks.
    ''' </summary>
    Dim ImmReqsCDC As ImmRex
    ''' <summary>
    ''' Four consecutive strings per problem student: key, display name, grade with birth date on a
    ''' second line, and status code; ReportEnd reads the keys at every fourth index.
    ''' </summary>
    Dim ProbStuds As List(Of String)
    ''' <summary>
    ''' Created in ReportStart, bound and filled on the first Detail_Format call, and reused for
    ''' every later grade.
    ''' </summary>
    Dim rpt1 As RptOregonComplSub1
    Dim rpt2 As RptOregonComplSub2
#End Region

#Region "Report Properties"
    ''' <summary>
    ''' The date against which enrollment, age and grade are measured; CollectData reads the backing
    ''' field directly, so it must be set before DataInitialize runs.
    ''' </summary>
    Public Property As_of_Date As Date
        Get
            Return asofDate
        End Get
        Set(ByVal value As Date)
            asofDate = value
        End Set
    End Property

#End Region

#Region "Report Events"

    '**********************************************************************
    '   Report Starting
    '**********************************************************************
    Private Sub RptOregonCompl_ReportStart(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportStart
        '- - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 
        ShowRecordCount = False
        '- - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 
        rpt1 = New RptOregonComplSub1
        rpt2 = New RptOregonComplSub2

    End Sub
    '**********************************************************************
    '   Retrieve data
    '**********************************************************************
    Private Sub RptOregonCompl_DataInitialize(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.DataInitialize
        Try

            ' Both requirement sets are rebuilt on each data pass: ImmReqs receives the state
            ' requirements and ImmReqsCDC the CDC variant.
            ImmReqs = New ImmRex
            ImmReqsCDC = New ImmRex
            Dim fn As String = Share_Rpts.Get_ImmReqs_FN("OR")
            Dim ct As Integer
            ' A missing file cancels the report through CancelAR before CollectData runs, so no
            ' tallies are built.
            If Not File.Exists(fn) Then
                fn = "Could not locate file:" & CRLF & CRLF & fn
                fn &= CRLF & CRLF & "which is required to run this report."
                fn &= "This file may be downloaded from the vendor-support.example website."
                ShowMsg(fn, "File Missing")
                CancelAR(Me)
                Exit Sub
            End If
            ct = ImmReqs.FromFile(fn)
            ' The CDC file path is derived from the state path by replacing Imms4OR with
            ' Imms4ORCDC, so the two files must sit together with matching names.
            fn = fn.Replace("Imms4OR", "Imms4ORCDC")
            If Not File.Exists(fn) Then
                fn = "Could not locate file:" & CRLF & CRLF & fn
                fn &= CRLF & CRLF & "which is required to run this report."
                fn &= "This file may be downloaded from the vendor-support.example website."
                ShowMsg(fn, "File Missing")
                CancelAR(Me)
                Exit Sub
            End If
            ct = ImmReqsCDC.FromFile(fn)
            ' ReportData.NameAddr can carry an as-of date as text; an empty or non-date value
            ' leaves the current as-of date in place.
            If ReportData.NameAddr.Length > 0 AndAlso IsDate(ReportData.NameAddr) Then
                Me.As_of_Date = ReportData.NameAddr
            End If

            ' Must run before the grade scan below, because it sizes and fills RptData.
            CollectData()

            Dim grades As Integer, stds As Boolean, j As Integer, i As Integer
            grds = New List(Of Short)
            ' Keeps a grade only if some entry in its 110-entry block is nonzero; for example,
            ' grade 0 scans RptData(330) through RptData(439).
            For grades = -3 To 13
                stds = False
                For i = 0 To 10
                    For j = 0 To 9
                        If RptData((grades + 3) * 110 + i * 10 + j) > 0 Then
                            stds = True
                            Exit For
                        End If
                    Next
                    If stds Then Exit For
                Next
                If stds Then
                    ' Loop value 13 is block 16, the ungraded bucket, and is stored as -9, the
                    ' grade value CollectData uses for it.
                    If grades = 13 Then
                        grds.Add(-9)
                    Else
                        grds.Add(grades)
                    End If
                End If
            Next

            '- - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 
            ReportData.callingForm.Progress = 0
            ReportData.callingForm.Progress = grds.Count
            ' CollectData closes dr in its Finally block; RetrieveData(1) then refreshes
            ' ReportData.Recordset, which becomes dr for the detail pass.
            ReportData.RetrieveData(1)

            dr = ReportData.Recordset

            '**** END of standard processing ****
        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptOregonCompl:DataInitialize")
        End Try

    End Sub
    '**********************************************************************
    '   Format
    '**********************************************************************
    Dim grdsIdx As Integer
    ''' <summary>
    ''' Runs once per entry in grds, with grdsIdx selecting the grade. The first call also binds both
    ''' subreports and fills the summary subreport.
    ''' </summary>
    Private Sub Detail_Format(ByVal sender As Object, ByVal e As System.EventArgs) Handles Detail.Format
        ' EC persists across calls and doubles as the first-call flag. Once assigned it is never
        ' empty again, because the fallback supplies "EC" when K_Less_2 is blank.
        Static EC As String = ""
        Dim start As Integer
        Dim grds2 As Integer

        Try
            If EC.Length = 0 Then
                EC = NA_Globals.K_Less_2
                If EC.Length = 0 Then EC = "EC"

                SubRptORImm1.Report = rpt1
                ' Turns off forced page breaks, so successive grade passes of the detail section
                ' run on.
                Me.Detail.NewPage = NewPage.None

                rpt1.Start_Rec = 0
                rpt1.As_of_Date = Me.As_of_Date
                Dim grades As Integer, stds As Integer
                stds = 0
                ' The total includes the ungraded slot 16 along with every graded slot.
                For grades = 0 To totStuds.GetUpperBound(0)
                    stds += totStuds(grades)
                Next
                rpt1.NumberStudents = stds
                rpt1.PermMedExempts = pmed
                rpt1.Rpt_Data = RptData
                rpt1.Rpt_DataByStudent = RptDataByStud

                SubRptORImm2.Report = rpt2
            Else
                rpt1.Start_Rec = -1
            End If

            ' An empty grds stops reading on the first call, after both subreports are bound but
            ' before rpt2 receives any grade data.
            If grdsIdx >= grds.Count Then
                Me.StopReading = True
            Else
                grds2 = grds(grdsIdx)
                ' The ungraded entry -9 maps back to 13, so start = 16*110 = 1760 and the heading
                ' falls to Case Else, leaving just "Grade: ".
                If grds2 < -3 OrElse 12 < grds2 Then
                    grds2 = 13
                End If
                ' First RptData index of this grade's block; for example, kindergarten (0) gives
                ' 330.
                start = (grds2 + 3) * 110

                Dim headr As String
                Select Case grds2
                    Case -3 : headr = "SP"
                    Case -2 : headr = EC
                    Case -1 : headr = "Pre-Kindergarten"
                    Case 0 : headr = "Kindergarten"
                    Case 1 To 12 : headr = Convert_Grade(grds2) & " Grade"
                    Case Else : headr = ""
                End Select
                headr = "Grade: " & headr

                rpt2.Start_Rec = start
                rpt2.GradeHeader = headr
                ' rpt2 receives the whole arrays each time along with Start_Rec for this grade.
                rpt2.Rpt_Data = RptData
                rpt2.Rpt_DataCDC = RptDataCDC
                rpt2.Rpt_DataByStudent = RptDataByStud
            End If

            '=====================
            Do_Events()
            '=====================

        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptOregonCompl:Format")
        Finally
            ' Advancing in Finally moves past a grade even if its formatting threw. Setting
            ' StopReading here ends the report right after the last grade rather than on an extra
            ' pass.
            grdsIdx += 1
            If grdsIdx >= grds.Count Then Me.StopReading = True
        End Try

    End Sub
    '**********************************************************************
    '   End of Report
    '**********************************************************************
    Private Sub RptOregonCompl_ReportEnd(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.ReportEnd
        Dim fn As String = "", hdr As String = ""

        ' Follow-up reports run only when CollectData listed students in categories 1, 3, 4 or 7;
        ' otherwise the per-grade subreport is hidden.
        If ProbStuds.Count > 0 Then
            Dim imsub As New RptOregonComplSub3
            imsub.ReportData = New clsIOregonComplSub3
            imsub.ReportData.ActiveReport = imsub
            imsub.UserData = ReportData.KeyName
            Call MergeRptData(imsub.ReportData, ReportData)
            imsub.Data = ProbStuds
            ' Split_FnExt returns the file name in two parts in fn and hdr, and the problem-list
            ' output is named with a _B suffix joined before the second part.
            Call Split_FnExt(imsub.ReportData.FileName, fn, hdr)
            imsub.ReportData.FileName = fn & "_B." & hdr
            Call RunReport(imsub.ReportData, imsub.ReportData.callingForm, False, "")

            fn = ""
            ' Steps by four to pick the Student_Key entry of each record and builds a
            ' comma-separated key list; for example, 8 entries give the keys at indexes 0 and 4.
            For i As Integer = 0 To ProbStuds.Count - 4 Step 4
                If i > 0 Then
                    fn &= ", "
                End If
                fn &= ProbStuds(i)
            Next
            If fn.Length > 0 Then
                Dim imsub5 As New RptImmunz
                imsub5.As_of_Date = asofDate
                imsub5.UserData = ReportData.KeyName
                imsub5.ReportData = New clsIImmunz
                Call MergeRptData(imsub5.ReportData, ReportData)
                ' The key list becomes an IN filter on the Students table abbreviation, so the
                ' detail immunization report covers only the listed students.
                imsub5.ReportData.sqlStmt = Share_Rpts.Table_Abbr("Students") & ".Student_Key IN(" & fn & ")"
                imsub5.ReportData.sqlClause_Where = imsub5.ReportData.sqlStmt
                Call RunReport(imsub5.ReportData, imsub5.ReportData.callingForm, False, "")
            End If

            ReportData.ReportName = "OregonCompx"
        Else
            Me.SubRptORImm2.Visible = False
        End If

    End Sub
#End Region

#Region "User defined functions"
    '**********************************************************************
    '   Collect Data
    '**********************************************************************
    Public Sub CollectData()
        ' Reads every row of dr once and fills the per-grade tally arrays and the problem list.
        ' Each student is classified per vaccine slot twice: once by the CDC series check and once
        ' by the state category. Only then does it derive the student's primary category.
        Dim vacCode As Integer
        Dim i10 As Integer
        Dim i5 As Integer
        Dim exemp As String = ""
        Dim vacExemp As String
        Dim statCode As String
        Dim required() As String = Nothing
        Dim pro() As String = Nothing
        Dim i As Integer
        Dim i1 As Integer
        Dim immPolio As Integer
        Dim i3 As Integer
        Dim studKey As Integer
        Dim i6 As Integer
        Dim i8 As Integer
        Dim dotPos As Integer
        Dim GrdIndx As Integer

        Dim i9 As Integer
        Dim dob As Date
        Dim enrolled As Date
        Dim d12 As Date
        Dim ageMos As Integer
        Dim igrade As Integer
        Dim k As Integer
        Dim hasAll As Boolean
        Dim med As Boolean
        Dim medModule As Boolean
        Dim le20 As Boolean
        Dim imVacReqStatusCDC As Integer
        Dim imVacReqStatus As Integer
        Dim immunObj As Immunizations
        Dim ImmunsBelow20 As Immunizations
        Dim imObj As Immunization
        Dim values As Immunizations

        Try
            ' The arrays are reallocated, and so zeroed, on every call, so counts never carry over
            ' between runs.
            ReDim RptData(1869)
            ReDim RptDataCDC(186)
            ReDim RptDataByStud(118)
            ReDim totStuds(17)
            ReDim youngStuds(17)
            immunObj = New Immunizations
            ImmunsBelow20 = New Immunizations
            ProbStuds = New List(Of String)
            ' Index of the last sort key in pro, kept in step with ProbStuds.Count / 4 minus one.
            Dim probCt As Integer = -1

            pmed = 0
            ' With no rows, the arrays stay zero, ProbStuds stays empty, and grds later ends up
            ' empty.
            If Not dr.HasRows Then Exit Sub
            Dim sortByLstName As Boolean = True
            If sortByLstName Then
                'OrderBy
                required = Split(ReportData.OrderBy & ",", ",", , CompareMethod.Text)
                For i6 = 0 To required.GetUpperBound(0)
                    exemp = required(i6).Trim
                    If exemp.Length > 0 Then
                        dotPos = exemp.IndexOf("."c)
                        If dotPos > -1 Then
                            exemp = exemp.Substring(dotPos + 1)
                        End If
                        required(i6) = exemp.ToUpper
                    End If
                Next
            End If

            'Is Polio required?
            immPolio = 1014
            ' The polio slot uses the first required code among 1002, 1013 and 1014, and defaults
            ' to 1014 when none is required.
            For i = 0 To Immunz_All.Count - 1
                If Immunz_All(i).Required Then
                    Select Case Immunz_All(i).Immuniz_Code
                        Case 1002, 1013, 1014
                            immPolio = Immunz_All(i).Immuniz_Code
                            Exit For
                    End Select
                End If
            Next
            '=====================
            i9 = 0
            ' Each reader row is one student, and Progress reports the running row count.
            While dr.Read()
                i9 += 1
                ReportData.callingForm.Progress = i9
                med = False
                medModule = False
                enrolled = drDat(dr, "Enrolled")
                ' Students enrolled after the as-of date are skipped entirely and appear in no
                ' count.
                If enrolled <= asofDate Then
                    dob = drDat(dr, "Date_of_Birth")
                    ageMos = Calc_Age(dob, asofDate)
                    igrade = Calc_Grade(drShrt(dr, "Yr_Started_K"), asofDate)
                    ' A grade from Yr_Started_K outside -3 to 12 is recomputed from the birth
                    ' date. It is clamped to -3 at the low end and set to -9 (ungraded) above 12.
                    ' A birth date at or before the code's sentinel date counts as missing and
                    ' also gives -9.
                    If igrade < -3 OrElse 12 < igrade Then
                        If dob > #1/3/1900# Then
                            igrade = Calc_Grade(Calc_Yr_Started_K(dob))
                            If igrade < -3 Then
                                igrade = -3
                            ElseIf 12 < igrade Then
                                igrade = -9
                            End If
                        Else
                            igrade = -9
                        End If
                    End If

                    studKey = drInt(dr, "Student_Key")
                    i3 = immunObj.Get_Immuns(studKey)

                    'Remove Tdap/Td if after 20th unless Exemption then skip one year rule
                    'Moved the immuns from immunObj to ImmunsBelow20 here instead of in the loop
                    'that checks each requirement so it is moved once instead of for each req.
                    ImmunsBelow20.Clear()
                    ' The cutoff is four days before the first birthday, so a dose given five days
                    ' before that birthday is kept only with an exemption date or while ageMos is
                    ' under 20.
                    d12 = dob.AddYears(1) : d12 = d12.AddDays(-4)
                    For k = 0 To immunObj.Count - 1
                        imObj = immunObj.Copy(k)
                        Select Case imObj.Immuniz_Code
                            Case 1006, 1007, 1008, 1009, 1011, 1010
                                ' For codes 1006 to 1011, a dose given before the cutoff is
                                ' dropped unless it carries an exemption date or ageMos is under 20.
                                If d12 <= imObj.Immunized_On OrElse
                                   imObj.Exemption_Date > #1/3/1900# OrElse
                                   ageMos < 20 Then
                                    'Allow to pass on to Req status
                                    ImmunsBelow20.Add(imObj)
                                End If
                            Case Else
                                'Allow to pass on to Req status
                                ImmunsBelow20.Add(imObj)
                        End Select
                    Next

                    ' No records at an age of 2 months or more forces category 7 later, overriding the
                    ' computed category.
                    If i3 = 0 AndAlso ageMos >= 2 Then
                        statCode = "7"
                    Else
                        statCode = "0"
                    End If
                    ' Starts true per student; any slot that fails the CDC tally below, or is not
                    ' assessed because the child is under 19 months, clears it.
                    hasAll = True

                    ' Collects the ten state categories in slot order for OR_Category_Primary and
                    ' for the all-2-or-8 test.
                    Dim imStats As New List(Of Integer)
                    ' Ten fixed slots map to vaccine codes; slot 0 switches to 1019 above grade 6,
                    ' and slot 1 uses the polio code chosen above.
                    For i1 = 0 To 9
                        Select Case i1
                            Case 0
                                If igrade > 6 Then vacCode = 1019 Else vacCode = 1001
                            Case 1 : vacCode = immPolio
                            Case 2 : vacCode = 1006
                            Case 3 : vacCode = 1007
                            Case 4 : vacCode = 1008
                            Case 5 : vacCode = 1009
                            Case 6 : vacCode = 1005
                            Case 7 : vacCode = 1011
                            Case 8 : vacCode = 1010
                            Case 9 : vacCode = 1003
                        End Select
                        '! - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 
                        If i1 = 0 Then
                            ' Base offsets are set once at slot 0, and i6 then moves 10 per slot.
                            ' For example, grade 2 gives GrdIndx 5, i6 550 at slot 0 and 580 at
                            ' slot 3, i10 35 and i5 55.
                            If igrade < -3 OrElse 12 < igrade Then
                                GrdIndx = 16
                            Else
                                GrdIndx = igrade + 3
                            End If
                            i6 = GrdIndx * 110
                            '!--------------
                            i10 = GrdIndx * 7
                            i5 = GrdIndx * 11
                        Else
                            i6 += 10
                        End If

                        '! 1/7/2022: Changed to use ImmunsBelow20 collection instead of immunObj
                        vacExemp = ImmVaccine.Get_Exemption(immunObj, CShort(vacCode), asofDate).ToUpper

                        ' Under 19 months, the CDC check is skipped with marker 10, which later
                        ' clears hasAll and blocks any CDC count for the slot.
                        If ageMos < 19 Then
                            imVacReqStatusCDC = 10
                        Else
                            'Check for Hepatitis requirests.
                            If vacCode = 1007 OrElse vacCode = 1008 OrElse vacCode = 1009 OrElse vacCode = 1010 Then

                                ' Immunity, disease or medical exemption text on a hepatitis code
                                ' sets CDC status 6 and jumps straight to the state category,
                                ' skipping the series check.
                                If vacExemp.StartsWith("IMMUNITY") _
                                    OrElse vacExemp = "DISEASE" _
                                    OrElse vacExemp.Contains(" MED") Then
                                    imVacReqStatusCDC = 6
                                    GoTo BypassReqCheck
                                End If
                            End If
                            If vacCode = 1006 Then
                                ' Slot 1006 is judged against the 1007 series on the filtered
                                ' doses; results from -28 to -12, and those of -31 or lower,
                                ' collapse to 0.
                                imVacReqStatusCDC = ImmReqsCDC.Get_Reqs(1007).Check_ImmSeries(ImmunsBelow20, "M", dob, igrade, asofDate)
                                If (imVacReqStatusCDC < -11 AndAlso imVacReqStatusCDC > -29) _
                                    OrElse imVacReqStatusCDC <= -31 Then imVacReqStatusCDC = 0
                                ' When that result is 0 or 6, a 1008 result other than 0 or 6
                                ' replaces it, else a 1009 result other than 0 or 6 does; if both
                                ' are 0 or 6, the first result stands.
                                If imVacReqStatusCDC = 0 OrElse imVacReqStatusCDC = 6 Then
                                    '!  calc Hep A series, differs from standard series (2 doses, 6 mo. apart.
                                    i8 = ImmReqsCDC.Get_Reqs(1008).Check_ImmSeries(ImmunsBelow20, "M", dob, igrade, asofDate)
                                    If i8 = 0 OrElse i8 = 6 Then
                                        'Hep A not valid, see if Hep A alternate series rule applies.
                                        i8 = ImmReqsCDC.Get_Reqs(1009).Check_ImmSeries(ImmunsBelow20, "M", dob, igrade, asofDate)
                                        If Not (i8 = 0 Or i8 = 6) Then
                                            imVacReqStatusCDC = i8  'use Hep A alternate series
                                        End If
                                    Else
                                        imVacReqStatusCDC = i8  'use Hep A
                                    End If
                                End If

                            ElseIf vacCode = 1007 OrElse vacCode = 1011 OrElse vacCode = 1010 Then
                                imVacReqStatusCDC = ImmReqsCDC.Get_Reqs(vacCode).Check_ImmSeries(ImmunsBelow20, "M", dob, igrade, asofDate)
                                ' AndAlso binds tighter than OrElse, so the -28 to -12 collapse
                                ' applies only to 1007, while a result at or below -31 becomes 0
                                ' for all three codes.
                                If vacCode = 1007 AndAlso
                                    (imVacReqStatusCDC < -11 AndAlso imVacReqStatusCDC > -29) _
                                    OrElse imVacReqStatusCDC <= -31 Then
                                    imVacReqStatusCDC = 0
                                End If
                            Else
                                ' The remaining codes are checked against all doses, not the
                                ' filtered set.
                                imVacReqStatusCDC = ImmReqsCDC.Get_Reqs(vacCode).Check_ImmSeries(immunObj, "M", dob, igrade, asofDate)
                            End If
                        End If

BypassReqCheck:
                        ' The state category comes from the unfiltered doses and does not use the
                        ' CDC result computed above.
                        imVacReqStatus = State_ImmReqs.Det_OR_Imm_Category(immunObj, vacCode, dob, enrolled, igrade, ageMos, asofDate, exemp)
                        ' For slot 1006, unless its category is 7 or 8, the category is replaced
                        ' by that of 1008, or by that of 1009 when 1008's is 6.
                        If vacCode = 1006 AndAlso imVacReqStatus <> 7 AndAlso imVacReqStatus <> 8 Then  'load MMR
                            'Per CDC a valid MMR2 (8/1) or one age-appropriate Hep A (2/6) after 1st bday is acceptable as being complete.
                            imVacReqStatus = State_ImmReqs.Det_OR_Imm_Category(immunObj, 1008, dob, enrolled, igrade, ageMos, asofDate, exemp)
                            If imVacReqStatus = 6 Then
                                imVacReqStatus = State_ImmReqs.Det_OR_Imm_Category(immunObj, 1009, dob, enrolled, igrade, ageMos, asofDate, exemp)
                            End If
                        End If
                        imStats.Add(imVacReqStatus)

                        '! - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 
                        If ageMos > 18 Then
                            ' Per-vaccine state tallies are kept only when ageMos is above 18.
                            ' Statuses 3 to 7 map to offset status-1, and 9 maps to offset 7.
                            ' Status 2 maps to 9 for HCP or 8 for MODULE exemptions, except in
                            ' slot 9.
                            Select Case imVacReqStatus
                                Case 1 : RptData(i6) += 1
                                Case 2
                                    ' The exemption text comes from the vaccine's first sub-record
                                    ' and falls back to vacExemp when blank; med and medModule
                                    ' stay set for the rest of this student.
                                    values = immunObj.Get_SubRecs(CShort(vacCode))
                                    If values.Count > 0 OrElse vacExemp.Length > 0 Then
                                        If values.Count > 0 Then
                                            exemp = values(0).Exemption.ToUpper
                                        Else
                                            exemp = ""
                                        End If
                                        If exemp.Trim.Length = 0 Then exemp = vacExemp
                                        If Not i1 = 9 Then
                                            If exemp.Contains("HCP") Then
                                                med = True
                                                RptData(i6 + 9) += 1
                                            ElseIf exemp.Contains("MODULE") Then
                                                medModule = True
                                                RptData(i6 + 8) += 1
                                            End If
                                        End If
                                    End If
                                    values = Nothing

                                Case 3 : RptData(i6 + 2) += 1
                                Case 4 : RptData(i6 + 3) += 1
                                Case 5 : RptData(i6 + 4) += 1
                                Case 6 : RptData(i6 + 5) += 1
                                Case 7 : RptData(i6 + 6) += 1
                                Case 9 : RptData(i6 + 7) += 1
                                Case Else
                            End Select
                        End If
                        '! - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - - 
                        If imVacReqStatusCDC <> 10 Then
                            ' Once the state category is known, category 6 forces a CDC pass (0)
                            ' for any assessed slot.
                            If imVacReqStatus = 6 Then
                                imVacReqStatusCDC = 0

                            ElseIf i1 = 9 Then
                                'end of Immun Req checks
                                'Admin Override
                                If imVacReqStatusCDC = 0 Then
                                    ' In the last slot, a plain CDC pass becomes -11, so it
                                    ' neither counts nor keeps hasAll unless the state category is
                                    ' 6; a non-zero result with state category 8 becomes a pass.
                                    imVacReqStatusCDC = -11
                                ElseIf imVacReqStatus = 8 Then
                                    imVacReqStatusCDC = 0
                                End If

                            ElseIf i1 = 7 AndAlso imVacReqStatus = 8 Then
                                ' Slot 7 with state category 8 gets marker 9, which the tally
                                ' below leaves uncounted without clearing hasAll.
                                imVacReqStatusCDC = 9
                            Else

                            End If
                        End If

                        If imVacReqStatusCDC = 10 Then
                            hasAll = False

                        ElseIf imVacReqStatusCDC = 0 AndAlso imVacReqStatus <> 3 Then
                            ' State category 3 vetoes any CDC count and clears hasAll even when
                            ' the CDC check passed.
                            RptDataCDC(i5 + i1) += 1

                        ElseIf imVacReqStatusCDC = 6 AndAlso imVacReqStatus <> 3 AndAlso
                            (vacCode = 1007 OrElse vacCode = 1006 OrElse vacCode = 1011 OrElse vacCode = 1005) Then
                            'Valid because it is too early to give 2nd Dose.
                            RptDataCDC(i5 + i1) += 1

                        ElseIf imVacReqStatusCDC = 9 AndAlso imVacReqStatus = 8 Then
                            'Visn included above

                        Else
                            hasAll = False
                        End If

                        Do_Events()
                    Next i1 'check all vaccines for required/valid

                    If hasAll Then 'has All
                        RptDataCDC(i5 + 10) += 1
                        Share_Rpts.Put2LogFile("RptOregonCompl.CollectData: Has All vaccines: " & studKey.ToString & "; grade=" & igrade.ToString & "; count=" & RptDataCDC(i5 + 10).ToString)
                    End If
                    ' Offset 0 counts every student reaching here, and offset 1 counts those with
                    ' ageMos below 19.
                    RptDataByStud(i10) += 1
                    'For Immuns Summary
                    i1 = State_ImmReqs.OR_Category_Primary(imStats, exemp)

                    If ageMos < 19 Then RptDataByStud(i10 + 1) += 1
                    If statCode = "7" Then i1 = 7

                    ' Row 10 of the grade block (i5*10+100 equals GrdIndx*110+100) counts students
                    ' by primary category: 1 at +0, 3 to 7 at +2 to +6, and 9 at +7. For students
                    ' over 18 months, RptDataByStud gets +4 for 1 and 9, +3 for 2, +5 for 6 and +2
                    ' for 7.
                    Select Case i1
                        Case 1
                            If ageMos > 18 Then RptDataByStud(i10 + 4) += 1

                            RptData(i5 * 10 + 100 + 0) += 1

                        Case 2
                            If ageMos > 18 Then RptDataByStud(i10 + 3) += 1
                            If med OrElse medModule Then
                                RptData(i5 * 10 + 100 + 1) += 1 'employed by RptOregonComplSub1.vb
                                If medModule Then RptData(i5 * 10 + 100 + 8) += 1
                                If med Then RptData(i5 * 10 + 100 + 9) += 1
                            End If
                            ' RptDataByStud +6 counts category-2 students older than 18 months
                            ' whose every slot is category 2 or 8.
                            le20 = True
                            For k = 0 To imStats.Count - 1
                                If imStats(k) <> 2 AndAlso imStats(k) <> 8 _
                                Then le20 = False : Exit For
                            Next
                            If le20 AndAlso ageMos > 18 Then
                                RptDataByStud(i10 + 6) += 1
                            End If

                        Case 3
                            RptData(i5 * 10 + 100 + 2) += 1 'employed by RptOregonComplSub1.vb
                        Case 4
                            RptData(i5 * 10 + 100 + 3) += 1 'employed by RptOregonComplSub1.vb
                        Case 5
                            RptData(i5 * 10 + 100 + 4) += 1 'employed by RptOregonComplSub1.vb
                        Case 6
                            If ageMos > 18 Then RptDataByStud(i10 + 5) += 1
                            RptData(i5 * 10 + 100 + 5) += 1 'employed by RptOregonComplSub1.vb
                        Case 7
                            If ageMos > 18 Then RptDataByStud(i10 + 2) += 1

                            RptData(i5 * 10 + 100 + 6) += 1 'employed by RptOregonComplSub1.vb

                        Case 9
                            If ageMos > 18 Then RptDataByStud(i10 + 4) += 1
                            RptData(i5 * 10 + 100 + 7) += 1 'employed by RptOregonComplSub1.vb

                    End Select
                    ' Together with the category-2 branch, each student with an HCP or MODULE
                    ' exemption adds exactly one to +1, plus one each to +8 and +9 as flagged.
                    If i1 <> 2 AndAlso (med OrElse medModule) Then
                        RptData(i5 * 10 + 100 + 1) += 1
                        If medModule Then RptData(i5 * 10 + 100 + 8) += 1
                        If med Then RptData(i5 * 10 + 100 + 9) += 1
                    End If

                    ' Categories 1, 3, 4 and 7 go on the problem list as four entries. The status
                    ' code stays 7 for no-record students, becomes 9 for category 1, and is
                    ' otherwise the category number.
                    If i1 = 3 OrElse i1 = 4 OrElse i1 = 7 OrElse i1 = 1 Then
                        probCt += 1
                        ProbStuds.Add(drInt(dr, "Student_Key").ToString)
                        exemp = Bld_Name(drStr(dr, "Last_Name").Trim, drStr(dr, "First_Name").Trim, drStr(dr, "Middle_Initial").Trim)
                        ProbStuds.Add(exemp)
                        ProbStuds.Add(Convert_Grade(igrade) & CRLF & dob.ToString("MM/dd/yy"))
                        If statCode <> "7" Then
                            If i1 = 1 Then statCode = "9" Else statCode = i1.ToString
                        End If
                        ProbStuds.Add(statCode)
                        If sortByLstName Then
                            ' The sort key puts the status code before the name, so the list
                            ' groups by code, then by last, first and middle name.
                            exemp = statCode & drStr(dr, "Last_Name").Trim & drStr(dr, "First_Name").Trim & drStr(dr, "Middle_Initial").Trim
                            ReDim Preserve pro(probCt)
                            pro(probCt) = exemp
                        End If
                    End If

                    ' Only categories below 8 or equal to 9 add to totStuds and youngStuds, with
                    ' ungraded (-9) stored at index 16.
                    If i1 < 8 OrElse i1 = 9 Then
                        If i1 = 9 Then i1 = 8 ' template idx = 8
                        If igrade = -9 Then igrade = 13
                        i6 = (igrade + 3) * 110 + 100 + i1
                        totStuds(igrade + 3) += 1
                        If ageMos < 19 Then youngStuds(igrade + 3) += 1
                    End If
                End If
            End While

            If sortByLstName Then 'sorted by name
                If probCt >= 0 Then
                    'Sort students list by last name
                    Dim subs(probCt) As Integer
                    ' Sort_strs fills subs with an ordering of the keys in pro; each subs entry
                    ' times 4 is where that student's four entries start in ProbStuds.
                    Call Sort_strs(pro, subs)
                    Dim pro1 As New List(Of String)
                    For i6 = 0 To probCt
                        i1 = subs(i6) * 4
                        pro1.Add(ProbStuds(i1))
                        pro1.Add(ProbStuds(i1 + 1))
                        pro1.Add(ProbStuds(i1 + 2))
                        pro1.Add(ProbStuds(i1 + 3))
                    Next
                    ProbStuds = Nothing
                    ProbStuds = pro1
                    pro1 = Nothing
                End If
            End If

        Catch ex As Exception
            Err_Hndler(ex, ReportData.UserCancelled, "RptOregonCompl:CollectData")
        Finally
            ' The reader is closed whether or not collection succeeded, which is why
            ' DataInitialize retrieves data again afterwards.
            DB_Access.CloseDataReader(dr)
        End Try

    End Sub

#End Region

End Class
