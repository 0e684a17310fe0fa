' Classifies a student's immunization record against the "OR" requirement set, both one vaccine
' code at a time and overall. Det_OR_Overall_Cat calls Det_OR_Imm_Category for ten codes and folds
' the results with OR_Category_Primary. Det_OR_Imm_Category first asks OR_IsRequiredIn whether the
' dose record matters at all, then dispatches to a per-vaccine OR_Category_* function, and finally
' lets a recorded exemption override or relabel the result. Every per-vaccine function starts with
' OR_IsInsufficient and reads dose dates from the shared ImmReqs object, which Det_OR_Imm_Category
' creates on first use. Option Compare Text makes the = string comparisons in this module
' case-insensitive.
Option Compare Text
Imports System.Collections.ObjectModel

''' <summary>
''' The codes listed below are the imm_cod values the functions switch on. 1019 and 1012 are also
''' handled as members of the DTaP group, and 1009 is scored with the mumps rules.
''' </summary>
Public Module State_ImmReqs
    ' Module for processing Oregon requirements
    '============================================================================
    '   Hib:
    'imm_cod: 1003
    '============================================================================
    '   DTP:
    'imm_cod: 1002 Polio IPV, 1001 DTaP, 1013 Polio OPV, 1014 Polio IPV+OPV
    '============================================================================
    '   Hep A:
    'imm_cod: 1011
    '============================================================================
    '   Hep B:
    'imm_cod: 1005
    '============================================================================
    '   Measles:
    'imm_cod: 1006, 1007
    '============================================================================
    '   Mumps:
    'imm_cod: 1008
    '============================================================================
    '   Varicella:
    'imm_cod: 1010
    '============================================================================
    Public Function Det_OR_Imm_Category(ByVal Imms As NAV4_DBAcc.Immunizations, ByVal imm_cod As Short, ByVal dob As Date,
                                        ByVal enrld As Date, ByVal grd As Integer, ByVal age As Integer, ByVal As_of_Date As Date,
                                        ByRef full_explanation As String) As Integer
        ' Returns one category for a single vaccine code and leaves a readable reason in
        ' full_explanation. The steps run in a fixed order: load the requirements, normalize the
        ' grade, let OR_IsRequiredIn short-circuit, compute the dose-based category, then let an
        ' exemption override it. If an exception is caught, the status reached so far is returned,
        ' which is 0 if nothing was assigned yet.
        Const msgdummyTitle As String = "State_ImmReqs:Det_OR_Imm_Category"
        Dim status As Integer

        Try
            ' ImmReqs is created once and then reused. The OR_Category_* functions call
            ' ImmReqs.Get_Reqs without checking it, so they rely on this block having run at least
            ' once. When Get_ImmReqs_FN returns an empty name, the object is created but nothing
            ' is loaded into it.
            If ImmReqs Is Nothing Then
                ImmReqs = New NAV4_DBAcc.ImmRex
                Dim reqsFN As String = Share_Rpts.Get_ImmReqs_FN("OR")
                If reqsFN.Length > 0 Then ImmReqs.FromFile(reqsFN)
            End If

            ' Need to ensure the grade is correct
            If grd < -3 OrElse grd > 12 Then
                If dob > #1/3/1900# Then grd = NAV4_DBAcc.SharedFns.Calc_Grade(NAV4_DBAcc.SharedFns.Calc_Yr_Started_K(dob))
            End If

            ' OR_IsRequiredIn decides from code, age and grade alone. Any answer other than
            ' Not_Calculated is final and skips both the dose checks and the exemption logic
            ' below. Examples are Not_Reqd for Tdap in grade 6, or Up_To_Date for a measles code
            ' under 15 months.
            Dim catg As Integer = OR_IsRequiredIn(imm_cod, age, grd, As_of_Date, full_explanation)
            If catg <> NAV4_DBAcc.ImmVaccine.Category.Not_Calculated Then Return catg

            ' Codes are mapped onto the calculator for their series. 1001 and 1019 are both scored
            ' as the 1001 series, and all three polio codes go to the polio rules. 1006 is a
            ' combined check built from the 1007 measles series and the 1008 and 1009 mumps codes.
            ' A code with no Case here leaves status at 0.
            Select Case imm_cod
                Case 1001, 1019
                    status = OR_Category_DTP(Imms, CShort(1001), dob, enrld, grd, age, As_of_Date, full_explanation)
                Case 1002, 1013, 1014
                    status = OR_Category_Polio(Imms, imm_cod, dob, grd, age, As_of_Date, full_explanation)
                Case 1003
                    status = OR_Category_Hib(Imms, imm_cod, dob, grd, age, As_of_Date, full_explanation)
                Case 1011
                    status = OR_Category_HepA(Imms, imm_cod, dob, grd, age, As_of_Date, full_explanation)
                Case 1005
                    status = OR_Category_HepB(Imms, imm_cod, dob, grd, age, As_of_Date, full_explanation)
                Case 1006
                    status = OR_Category_Measles(Imms, CShort(1007), dob, grd, age, As_of_Date, full_explanation)
                    ' For 1006 the measles result stands unless it lies strictly between
                    ' Incomplete and Not_Reqd in the category numbering. Only then are the mumps
                    ' codes consulted, and the first mumps result outside that range replaces both
                    ' status and explanation. So a measles result in that range can be replaced by
                    ' 1008's result and, if 1008 also lands in the range, by 1009's.
                    If status > NAV4_DBAcc.ImmVaccine.Category.Incomplete AndAlso status < NAV4_DBAcc.ImmVaccine.Category.Not_Reqd Then
                        ' The mumps calls write into their own string, so the measles explanation
                        ' survives when mumps does not change the outcome.
                        Dim mumpFEx As String = ""
                        catg = OR_Category_Mumps(Imms, CShort(1008), dob, grd, age, As_of_Date, mumpFEx)
                        If catg > NAV4_DBAcc.ImmVaccine.Category.Incomplete AndAlso catg < NAV4_DBAcc.ImmVaccine.Category.Not_Reqd Then
                            catg = OR_Category_Mumps(Imms, CShort(1009), dob, grd, age, As_of_Date, mumpFEx)
                            If catg <= NAV4_DBAcc.ImmVaccine.Category.Incomplete OrElse catg >= NAV4_DBAcc.ImmVaccine.Category.Not_Reqd Then
                                status = catg
                                full_explanation = mumpFEx
                            End If
                        Else
                            status = catg
                            full_explanation = mumpFEx
                        End If
                    End If
                Case 1007
                    status = OR_Category_Measles(Imms, CShort(1007), dob, grd, age, As_of_Date, full_explanation)
                Case 1008, 1009
                    status = OR_Category_Mumps(Imms, imm_cod, dob, grd, age, As_of_Date, full_explanation)
                Case 1010
                    status = OR_Category_Varicella(Imms, imm_cod, dob, grd, age, As_of_Date, full_explanation)
            End Select

            ' Check for an exemption
            Dim exemp As String = NAV4_DBAcc.ImmVaccine.Get_Exemption(Imms, imm_cod, As_of_Date).ToUpper

            ' A result that is already Complete can only have its explanation relabeled as immune;
            ' its status is never changed in this branch.
            If status = NAV4_DBAcc.ImmVaccine.Category.Complete Then ' already complete
                If exemp.StartsWith("IMMUN") OrElse exemp.StartsWith("DISEASE") Then  ' immune
                    ' Documented disease does not relabel the DTaP and polio codes. Exit Try jumps
                    ' past End Try, keeping the dose-based explanation and status as they are.
                    If exemp.Contains("DOCUM") Then  ' documented disease -> special cases
                        Select Case imm_cod
                            Case 1001, 1019, 1002, 1013, 1014 ' DTaP (DTaP, Tdap), polio (IPV, OPV, IPV + OPV)
                                ' can't give up on category ...
                                Exit Try
                        End Select
                    End If
                    full_explanation = "Complete (Immune)"
                End If

            Else
                ' A combined 1006 request with no exemption of its own borrows the first non-empty
                ' exemption found on 1007, then 1009, then 1008.
                If exemp.Length = 0 AndAlso imm_cod = 1006 Then
                    Dim ex As Short = CShort(1007) ' get exemption info for each vaccine of the series
                    exemp = NAV4_DBAcc.ImmVaccine.Get_Exemption(Imms, ex, As_of_Date).ToUpper
                    If exemp.Length = 0 Then
                        ex = CShort(1009)
                        exemp = NAV4_DBAcc.ImmVaccine.Get_Exemption(Imms, ex, As_of_Date).ToUpper
                        If exemp.Length = 0 Then
                            ex = CShort(1008)
                            exemp = NAV4_DBAcc.ImmVaccine.Get_Exemption(Imms, ex, As_of_Date).ToUpper
                        End If
                    End If
                End If

                ' Exemption text is classified by keyword in this order: immune or disease
                ' history, grandfathered, non-medical, medical (temporary or permanent), then
                ' religious or conscientious. Because the tests are chained with ElseIf, text that
                ' matches an earlier test never reaches a later one.
                If exemp.StartsWith("IMMUN") OrElse exemp.StartsWith("DISEASE") Then  ' immune
                    ' The same documented-disease exception as in the Complete branch applies
                    ' here: DTaP and polio keep the category computed from their doses.
                    If exemp.Contains("DOCUM") Then  ' documented disease -> special cases
                        Select Case imm_cod
                            Case 1001, 1019, 1002, 1013, 1014 ' DTaP (DTaP, Tdap), polio (IPV, OPV, IPV + OPV)
                                ' can't give up on category ...
                                Exit Try
                        End Select
                    End If
                    ' Immunity or disease history turns any result that is not yet Complete into
                    ' Complete.
                    status = NAV4_DBAcc.ImmVaccine.Category.Complete
                    full_explanation = "Complete (Immune)"

                ElseIf exemp.StartsWith("GRANDF") Then
                    status = NAV4_DBAcc.ImmVaccine.Category.Complete
                    full_explanation = "Complete (Grandfathered)"

                ElseIf exemp.StartsWith("NONMED") Then
                    Dim dtex As Date = Get_Exemption_Date(Imms, imm_cod)
                    ' Only non-medical exemptions whose text names HCP or MODULE become Non_Med.
                    ' Any other non-medical text leaves the computed status and explanation
                    ' untouched.
                    If exemp.Contains("HCP") OrElse exemp.Contains("MODULE") Then ' HCP or Module is non-medical exemption
                        status = NAV4_DBAcc.ImmVaccine.Category.Non_Med
                        full_explanation = "Non Med Ex"
                    Else
                        ' only other option, currently (11/2016), is "Nonmed. Conv." (record cleaup to convert "Nonmedical" to "Non-medical (no info available)"
                    End If

                ElseIf exemp.Contains("MEDIC") OrElse exemp.Contains("MED.") Then
                    ' Medical exemptions are matched anywhere in the text, as MEDIC or MED.. TEMP
                    ' anywhere marks a temporary exemption; everything else is treated as
                    ' permanent.
                    If exemp.Contains("TEMP") Then
                        status = NAV4_DBAcc.ImmVaccine.Category.Temp_Ex
                        full_explanation = "Temp Med Ex"
                    Else
                        status = NAV4_DBAcc.ImmVaccine.Category.Perm_Med
                        full_explanation = "Perm Med Ex"
                    End If

                ElseIf exemp.StartsWith("RELIG") OrElse exemp.StartsWith("CONSC") Then
                    ' nothing yet needed
                ElseIf exemp = "DUMMY" Then
                    ' shouldn't happen (dummy record only created when there is no record)
                End If
            End If

        Catch ex As Exception
            ' Errors are reported through Err_Hndler and not rethrown, so the caller receives
            ' whatever status had been reached.
            Err_Hndler(ex, False, msgdummyTitle)
        End Try

        Return status
    End Function

    ''' <summary>
    ''' Computes one overall category for a student by scoring ten codes in a fixed order and
    ''' handing the list to OR_Category_Primary. Each Det_OR_Imm_Category call overwrites
    ''' full_explanation, so only the text set by OR_Category_Primary, or the No record text,
    ''' reaches the caller. After a caught exception the function ends without a Return and yields
    ''' Integer's default, 0.
    ''' </summary>
    Public Function Det_OR_Overall_Cat(ByVal Imms As NAV4_DBAcc.Immunizations, ByVal dob As Date, ByVal enrld As Date, ByVal grd As Integer,
                                       ByVal age As Integer, ByVal As_of_Date As Date, ByRef full_explanation As String) As Integer
        Const msgdummyTitle As String = "State_ImmReqs:Det_OR_Overall_Cat"

        Try
            Dim solo_cats As New List(Of Integer)
            ' Slots 0 to 9 hold the per-code results in call order, and solo_cats receives the
            ' same values for OR_Category_Primary.
            Dim ar_stat(11) As Integer

            ' An empty list is No_Record only from age 2 months upward. Younger children fall
            ' through and are scored normally, where the zero-dose branches treat an age under 2
            ' months as Up_To_Date.
            If Imms.Count = 0 AndAlso age >= 2 Then
                full_explanation = "No record"
                Return NAV4_DBAcc.ImmVaccine.Category.No_Record
            End If

            ' DTaP is scored as 1001. The 1019 and 1012 records are not scored on their own here,
            ' but OR_IsInsufficient groups them with 1001, and the loop below can use their
            ' exemptions.
            ar_stat(0) = Det_OR_Imm_Category(Imms, CShort(1001), dob, enrld, grd, age, As_of_Date, full_explanation)  ' combos Are checked separately
            ' When the DTaP series is Incomplete, a medical or non-medical exemption on a 1019 or
            ' 1012 record replaces that result, and the first such record in list order wins.
            ' Non-medical text containing CONVERT is ignored here. Only text that starts with
            ' MEDIC counts as medical, a narrower match than the Contains test in
            ' Det_OR_Imm_Category.
            If ar_stat(0) = NAV4_DBAcc.ImmVaccine.Category.Incomplete Then
                For i = 0 To Imms.Count - 1
                    With Imms.Item(i)
                        If .Immuniz_Code = 1019 OrElse .Immuniz_Code = 1012 Then
                            Dim exemp As String = NAV4_DBAcc.ImmVaccine.Get_Exemption(Imms, .Immuniz_Code, As_of_Date).ToUpper
                            If exemp.StartsWith("MEDIC") Then
                                If exemp.Contains("TEMP") Then
                                    ar_stat(0) = NAV4_DBAcc.ImmVaccine.Category.Temp_Ex
                                Else
                                    ar_stat(0) = NAV4_DBAcc.ImmVaccine.Category.Perm_Med
                                End If
                                Exit For
                            ElseIf exemp.StartsWith("NONMED") AndAlso Not exemp.Contains("CONVERT") Then
                                ar_stat(0) = NAV4_DBAcc.ImmVaccine.Category.Non_Med
                                Exit For
                            End If
                        End If
                    End With
                Next
            End If
            ' Index 0 may now hold an exemption category taken from a 1019 or 1012 record rather
            ' than the DTaP dose score.
            solo_cats.Add(ar_stat(0))

            ' Polio is scored once, through 1014, which OR_IsInsufficient groups with 1002 and
            ' 1013.
            ar_stat(1) = Det_OR_Imm_Category(Imms, CShort(1014), dob, enrld, grd, age, As_of_Date, full_explanation)
            solo_cats.Add(ar_stat(1))

            ar_stat(2) = Det_OR_Imm_Category(Imms, CShort(1003), dob, enrld, grd, age, As_of_Date, full_explanation)
            solo_cats.Add(ar_stat(2))

            ar_stat(3) = Det_OR_Imm_Category(Imms, CShort(1011), dob, enrld, grd, age, As_of_Date, full_explanation)
            solo_cats.Add(ar_stat(3))

            ar_stat(4) = Det_OR_Imm_Category(Imms, CShort(1005), dob, enrld, grd, age, As_of_Date, full_explanation)
            solo_cats.Add(ar_stat(4))

            ' 1006 yields the combined measles/mumps result, and 1007, 1008 and 1009 are then
            ' scored on their own as well. One weak series can therefore appear more than once in
            ' the list, but OR_Category_Primary tests membership or takes a minimum, so repeats do
            ' not change its answer.
            ar_stat(5) = Det_OR_Imm_Category(Imms, CShort(1006), dob, enrld, grd, age, As_of_Date, full_explanation)
            solo_cats.Add(ar_stat(5))

            ar_stat(6) = Det_OR_Imm_Category(Imms, CShort(1007), dob, enrld, grd, age, As_of_Date, full_explanation)
            solo_cats.Add(ar_stat(6))

            ar_stat(7) = Det_OR_Imm_Category(Imms, CShort(1008), dob, enrld, grd, age, As_of_Date, full_explanation)
            solo_cats.Add(ar_stat(7))

            ar_stat(8) = Det_OR_Imm_Category(Imms, CShort(1009), dob, enrld, grd, age, As_of_Date, full_explanation)
            solo_cats.Add(ar_stat(8))

            ar_stat(9) = Det_OR_Imm_Category(Imms, CShort(1010), dob, enrld, grd, age, As_of_Date, full_explanation)
            solo_cats.Add(ar_stat(9))

            Return OR_Category_Primary(solo_cats, full_explanation)

        Catch ex As Exception
            Err_Hndler(ex, False, msgdummyTitle)
        End Try
    End Function

    ''' <summary>
    ''' Prepares tmp_immunz for reporting against the requirement list Immunz_All. It first removes
    ''' rows that have no deferral date, no exemption and no immunization date. It then appends a
    ''' placeholder row for every required code left without a row, and finally sorts the list.
    ''' Placeholders have Treatment_No 0, so OR_IsInsufficient never counts them as doses.
    ''' </summary>
    Public Sub Fill_Reqs(ByRef Immunz_All As NAV4_DBAcc.St_Immunz, ByRef tmp_immunz As NAV4_DBAcc.Immunizations)
        Const msgdummyTitle As String = "State_ImmReqs:Fill_Reqs"
        Try
            Dim i As Integer
            Dim UB As Integer = tmp_immunz.Count
            Dim ReqCnt As Integer

            ' Get rid of any records (outdated blanks) we're NOT going to report on
            For j As Integer = UB - 1 To 0 Step -1
                With tmp_immunz.Item(j)
                    ' for current purposes these should have blank exemption to qualify as "blank"
                    '   We obviously don't want to report compleatly blank 2nd or 3rd shots
                    If .Deferral_Date < #1/3/1900# AndAlso .Exemption.Length = 0 AndAlso .Immunized_On < #1/3/1900# Then tmp_immunz.RemoveAt(j)
                End With
            Next

            UB = tmp_immunz.Count
            ReqCnt = Immunz_All.Count

            ' reqd_Status holds one flag character per requirement, indexed like Immunz_All. All
            ' flags start as N, and a Y is written at each index that some remaining record's code
            ' maps to; a negative index from Find_Index is skipped. For example, with three
            ' requirements and records only for the second, the string becomes NYN.
            Dim reqd_Status As String = New String("N"c, ReqCnt)
            For i = 0 To UB - 1
                Dim req_ind As Integer = Immunz_All.Find_Index(tmp_immunz.Item(i).Immuniz_Code)
                If req_ind > -1 Then reqd_Status = RepChar(reqd_Status, req_ind, "Y"c)
            Next

            ' Add a dummy record for each required immunization that is not in the list ...
            Dim s_key As Integer = If(UB <= 0, -1, tmp_immunz.Item(0).Student_Key)
            For i = 0 To ReqCnt - 1
                ' Only requirements still flagged N that are also marked Required get a
                ' placeholder; an optional code with no record stays absent.
                If "N" = reqd_Status.Substring(i, 1) AndAlso Immunz_All.Item(i).Required Then
                    Dim imm_to_add As New NAV4_DBAcc.Immunization

                    imm_to_add.Student_Key = s_key
                    imm_to_add.Immuniz_Code = Immunz_All.Item(i).Immuniz_Code
                    imm_to_add.Treatment_No = 0
                    imm_to_add.Exemption = "Dummy"
                    imm_to_add.Exemption_Date = Today

                    tmp_immunz.Add(imm_to_add)
                    UB += 1
                End If
            Next

            ' Sort places the appended placeholders among the real rows using the collection's own
            ' ordering.
            tmp_immunz.Sort()
        Catch ex As Exception
            Err_Hndler(ex, False, msgdummyTitle)
        End Try
    End Sub


    ''' <summary>
    ''' Compares a required minimum date with an actual dose date, allowing the dose to be up to 4
    ''' days early, because the limit is first moved back 4 days. Callers test the result with &lt;
    ''' 1, meaning the dose is on or after the shifted limit. Example: with the 1st birthday as the
    ''' limit, a dose 3 days before it gives -1 and counts, exactly 4 days before gives 0 and
    ''' counts, and 5 days before gives 1 and does not.
    ''' </summary>
    Private Function FuzzyDateCompare(ByVal limitDate As Date, ByVal actualDate As Date) As Integer

        limitDate = limitDate.AddDays(-4)   ' ONLY Exception to rule of even dates for Oregon

        If limitDate < actualDate Then
            Return -1
        ElseIf limitDate > actualDate Then
            Return 1
        Else
            Return 0
        End If

    End Function

    ''' <summary>
    ''' Returns the Exemption_Date of the first record in list order for immCod whose exemption text
    ''' is non-blank after trimming. When no such record exists, it returns the sentinel literal.
    ''' Only the exact code is searched; related codes are not.
    ''' </summary>
    Public Function Get_Exemption_Date(ByVal imms As NAV4_DBAcc.Immunizations, ByVal immCod As Short) As Date
        Dim ret_Exmp_Date As Date = #1/1/1900#

        For i = 0 To imms.Count - 1
            With imms.Item(i)
                If .Immuniz_Code = immCod Then
                    If .Exemption.Trim.Length > 0 Then
                        ret_Exmp_Date = .Exemption_Date
                        Exit For
                    End If
                End If
            End With
        Next

        Return ret_Exmp_Date
    End Function

    ''' <summary>
    ''' Scores the DTaP/Tdap series by counting dose dates and, for smaller counts, checking the
    ''' timing of the first and last doses against dob, grade, enrollment date and As_of_Date. It
    ''' returns Insufficient at once when OR_IsInsufficient rejects the record; otherwise the Select
    ''' chooses one category and explanation. Item(0) is treated as the first dose and the last item
    ''' as the most recent one.
    ''' </summary>
    Public Function OR_Category_DTP(ByVal Imms As NAV4_DBAcc.Immunizations, ByVal imm_cod As Short, ByVal dob As Date,
                    ByVal enrld As Date, ByVal grd As Integer, ByVal age As Integer,
                    ByVal As_of_Date As Date, ByRef full_explanation As String) As Integer
        Const msgdummyTitle As String = "State_ImmReqs:OR_Category_DTP"
        Dim ret_code As Integer
        Try
            If OR_IsInsufficient(Imms, imm_cod, dob, As_of_Date, full_explanation) Then
                Return NAV4_DBAcc.ImmVaccine.Category.Insufficient
            End If

            ' The dose dates come from ImmReqs' requirement entry for imm_cod, evaluated as of
            ' As_of_Date. The number of returned dates drives every branch below.
            Dim dtes As Collection(Of Date) = ImmReqs.Get_Reqs(imm_cod).Get_Dates(Imms, CShort(18), As_of_Date, dob)
            ' AGE7 is the 7th birthday. Through FuzzyDateCompare, a last dose given up to 4 days
            ' before it still counts as given at age 7 or older.
            Dim AGE7 As Date = dob.AddYears(7)

            Select Case dtes.Count
                ' Seven or more doses are Complete regardless of their timing.
                Case >= 7
                    ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                    full_explanation = "Complete (" & dtes.Count.ToString & " doses)"
                Case 5, 6
                    ' Below grade 7, five or six doses are enough. From grade 7 on, the last dose
                    ' must be at or after age 7; otherwise it must be less than 5 years before
                    ' As_of_Date to be Up_To_Date, or else a Tdap dose is due. Example: in grade
                    ' 8, a last dose at age 5 given 6 years ago gives Incomplete (Tdap due).
                    If grd < 7 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                        full_explanation = "Complete"
                    Else
                        ' 19 yr olds can be current without 5 yr booster
                        If FuzzyDateCompare(AGE7, dtes.Item(dtes.Count - 1)) < 1 Then
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                            full_explanation = "Complete (" & dtes.Count.ToString & " doses)"
                        ElseIf As_of_Date.AddYears(-5) < dtes.Item(dtes.Count - 1) Then
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                            full_explanation = "Up-to-date (< 5yrs after " & dtes.Count.ToString & "th)"
                        Else
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                            full_explanation = "Incomplete (Tdap due)"
                        End If
                    End If
                Case 4
                    ' With four doses, a last dose at age 7 or later is Complete at any grade, and
                    ' from grade 7 the 5-year window applies. Below grade 7, a 4th dose at or
                    ' after the 4th birthday is Complete, grades below 0 are Up_To_Date, and any
                    ' other grade needs a 5th dose.
                    If FuzzyDateCompare(AGE7, dtes.Item(dtes.Count - 1)) < 1 Then ' last dose after 7
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                        full_explanation = "Complete (" & dtes.Count.ToString & " doses)"
                    ElseIf grd > 6 Then
                        ' 19 yr olds can be current without 5 yr booster
                        If As_of_Date.AddYears(-5) < dtes.Item(dtes.Count - 1) Then
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                            full_explanation = "Up-to-date (< 5yrs after " & dtes.Count.ToString & "th)"
                        Else
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                            full_explanation = "Incomplete (Tdap due)"
                        End If

                    ElseIf FuzzyDateCompare(dob.AddYears(4), dtes.Item(3)) < 1 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                        full_explanation = "Complete"
                    ElseIf grd < 0 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                        full_explanation = "Up-to-date (4th, before K)"
                    Else
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                        full_explanation = "Incomplete (dose 5 due)"
                    End If
                Case 3
                    ' With three doses, a last dose at age 7 or later is Complete, and from grade
                    ' 7 the same 5-year window applies as for four doses.
                    If FuzzyDateCompare(AGE7, dtes.Item(dtes.Count - 1)) < 1 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                        full_explanation = "Complete (" & dtes.Count.ToString & " doses)"
                    ElseIf grd > 6 Then
                        ' 19 yr olds can be current without 5 yr booster
                        If As_of_Date.AddYears(-5) < dtes.Item(dtes.Count - 1) Then
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                            full_explanation = "Up-to-date (< 5yrs after 3rd)"
                        Else
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                            full_explanation = "Incomplete (Tdap due)"
                        End If

                    ElseIf FuzzyDateCompare(dob.AddYears(7), dtes.Item(2)) < 1 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                        full_explanation = "Complete"
                    ElseIf enrld < #1/1/1970# OrElse enrld > #8/1/1998# Then
                        ' On the current schedule, three doses are Up_To_Date when the 3rd dose is
                        ' under a year old. They also pass when the child is under 18 months, or
                        ' under 48 months with the 1st dose at or after the 1st birthday.
                        ' Otherwise the 4th dose is due. age is in months here, as the explanation
                        ' texts show.
                        If As_of_Date.AddYears(-1) < dtes.Item(2) Then
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                            full_explanation = "Up-to-date (3rd within 12mos)"
                        ElseIf age < 18 Then
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                            full_explanation = "Up-to-date (younger than 18mos)"
                        ElseIf age < 48 Then
                            If FuzzyDateCompare(dob.AddYears(1), dtes.Item(0)) < 1 Then
                                ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                                full_explanation = "Up-to-date (3rd given, 1st after 1)"
                            Else
                                ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                                full_explanation = "Incomplete (dose 4 due)"
                            End If
                        Else
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                            full_explanation = "Incomplete (dose 4 due)"
                        End If
                    Else
                        ' Grandfathered
                        If FuzzyDateCompare(dob.AddYears(4), dtes.Item(2)) < 1 AndAlso FuzzyDateCompare(dob.AddYears(1), dtes.Item(0)) < 1 Then
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                            full_explanation = "Complete (3rd after 4, 1st after 1)"
                        End If
                        If ret_code <> NAV4_DBAcc.ImmVaccine.Category.Complete Then
                            If As_of_Date.AddYears(-1) < dtes.Item(2) Then
                                ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                                full_explanation = "Up-to-date (3rd within 12mos)"
                            Else
                                ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                                full_explanation = "Incomplete (dose 4 due)"
                            End If
                        End If
                    End If
                Case 2
                    ' With two doses, if the 1st came at or after the 1st birthday, or the child
                    ' is at least 84 months old, the 2nd dose gets a 12-month window. Otherwise
                    ' the record stays Up_To_Date only while the 2nd dose is under 2 months old or
                    ' the child is under 6 months.
                    If FuzzyDateCompare(dob.AddYears(1), dtes.Item(0)) < 1 OrElse age >= 84 Then
                        If As_of_Date.AddYears(-1) < dtes.Item(1) Then
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                            full_explanation = "Up-to-date (2nd within 12mos)"
                        Else
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                            full_explanation = "Incomplete (dose 3 due)"
                        End If
                    ElseIf As_of_Date.AddMonths(-2) < dtes.Item(1) Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                        full_explanation = "Up-to-date (2nd within 2mos)"
                    ElseIf age < 6 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                        full_explanation = "Up-to-date (younger than 6mos)"
                    Else
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                        full_explanation = "Incomplete (dose 3 due)"
                    End If
                Case 1
                    ' One dose is Up_To_Date while it is under 2 months old or the child is under
                    ' 4 months. No doses is Up_To_Date only under 2 months.
                    If As_of_Date.AddMonths(-2) < dtes.Item(0) OrElse age < 4 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                        full_explanation = "Up-to-date (1st within 2mos)"
                    Else
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                        full_explanation = "Incomplete (dose 2 due)"
                    End If
                Case 0
                    If age < 2 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                        full_explanation = "Up-to-date (younger than 2mos)"
                    Else
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                        full_explanation = "Incomplete (dose 1 due)"
                    End If
            End Select
            Return ret_code

        Catch ex As Exception
            Err_Hndler(ex, False, msgdummyTitle)
        End Try
    End Function

    ''' <summary>
    ''' Scores the Hep A series. Three or more doses are Complete. Two are Complete when the first
    ''' came at or after the 1st birthday (with the 4-day allowance); otherwise the most recent dose
    ''' must be under a year old.
    ''' </summary>
    Public Function OR_Category_HepA(ByVal Imms As NAV4_DBAcc.Immunizations, ByVal imm_cod As Short, ByVal dob As Date,
                    ByVal grd As Integer, ByVal age As Integer,
                  ByVal As_of_Date As Date, ByRef full_explanation As String) As Integer
        Const msgdummyTitle As String = "State_ImmReqs:OR_Category_HepA"
        Dim ret_code As Integer
        Try
            If OR_IsInsufficient(Imms, imm_cod, dob, As_of_Date, full_explanation) Then
                Return NAV4_DBAcc.ImmVaccine.Category.Insufficient
            End If

            Dim dtes As Collection(Of Date) = ImmReqs.Get_Reqs(imm_cod).Get_Dates(Imms, CShort(18), As_of_Date, dob)

            Select Case dtes.Count
                Case >= 3
                    ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                    full_explanation = "Complete (" & dtes.Count.ToString & " doses)"
                Case 2
                    ' The cut-off is the 1st birthday less 4 days. Example: a first dose 2 days
                    ' before the 1st birthday passes, so two doses are Complete however soon the
                    ' second followed.
                    If FuzzyDateCompare(dob.AddYears(1), dtes.Item(0)) < 1 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                        full_explanation = "Complete (2 doses)"
                    ElseIf As_of_Date.AddYears(-1) < dtes.Item(1) Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                        full_explanation = "Up-to-date (2nd within 12mos)"
                    Else
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                        full_explanation = "Incomplete (dose 3 due)"
                    End If
                Case 1
                    ' One dose at or after age 1 is Up_To_Date only while it is under a year old.
                    ' One dose before age 1, or none at all, passes only under 18 months.
                    If FuzzyDateCompare(dob.AddYears(1), dtes.Item(0)) < 1 Then
                        If As_of_Date.AddYears(-1) < dtes.Item(0) Then
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                            full_explanation = "Up-to-date (1st within 12mos)"
                        Else
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                            full_explanation = "Incomplete (dose 2 due)"
                        End If
                    ElseIf age < 18 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                        full_explanation = "Up-to-date (younger than 18mos)"
                    Else
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                        full_explanation = "Incomplete (dose 2 due)"
                    End If
                Case 0
                    If age < 18 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                        full_explanation = "Up-to-date (younger than 18mos)"
                    Else
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                        full_explanation = "Incomplete (dose 1 due)"
                    End If
            End Select
            Return ret_code

        Catch ex As Exception
            Err_Hndler(ex, False, msgdummyTitle)
        End Try
    End Function

    ''' <summary>
    ''' Scores the Hep B series, with a separate schedule for series begun on or after the 11th
    ''' birthday (with the 4-day allowance). For those, two doses are Complete when the 2nd is at
    ''' least 4 months after the 1st, again with 4 days' allowance. Younger starts need three doses
    ''' for Complete and otherwise depend on how recent the last dose is or on age in months.
    ''' </summary>
    Public Function OR_Category_HepB(ByVal Imms As NAV4_DBAcc.Immunizations, ByVal imm_cod As Short, ByVal dob As Date,
                    ByVal grd As Integer, ByVal age As Integer,
                  ByVal As_of_Date As Date, ByRef full_explanation As String) As Integer
        Const msgdummyTitle As String = "State_ImmReqs:OR_Category_HepB"
        Dim ret_code As Integer
        Try
            If OR_IsInsufficient(Imms, imm_cod, dob, As_of_Date, full_explanation) Then
                Return NAV4_DBAcc.ImmVaccine.Category.Insufficient
            End If

            Dim dtes As Collection(Of Date) = ImmReqs.Get_Reqs(imm_cod).Get_Dates(Imms, CShort(18), As_of_Date, dob)

            Select Case dtes.Count
                Case >= 3
                    ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                    full_explanation = "Complete (" & dtes.Count.ToString & " doses)"
                Case 2
                    If FuzzyDateCompare(dob.AddYears(11), dtes.Item(0)) < 1 Then
                        ' gracePeriodEnd less 4 days is the earliest acceptable 2nd dose. Example:
                        ' with a 1st dose on the 10th of a month, any 2nd dose from the 6th of the
                        ' month four months later counts.
                        Dim gracePeriodEnd As Date = dtes.Item(0).AddMonths(4)
                        If gracePeriodEnd.AddDays(-4) <= dtes.Item(1) Then
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                            full_explanation = "Complete (1st after 11)"
                        ElseIf As_of_Date.AddMonths(-5) < dtes.Item(1) Then
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                            full_explanation = "Up-to-date (2nd within 5mos)"
                        Else
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                            full_explanation = "Incomplete (dose 3 due)"
                        End If
                    ElseIf As_of_Date.AddMonths(-5) < dtes.Item(1) Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                        full_explanation = "Up-to-date (2nd within 5mos)"
                    ElseIf age < 18 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                        full_explanation = "Up-to-date (younger than 18mos)"
                    Else
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                        full_explanation = "Incomplete (dose 3 due)"
                    End If
                Case 1
                    ' A single dose in an adolescent start has a 6-month window. A younger start
                    ' has a 2-month window, or passes while the child is under 4 months.
                    If FuzzyDateCompare(dob.AddYears(11), dtes.Item(0)) < 1 Then
                        If As_of_Date.AddMonths(-6) < dtes.Item(0) Then
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                            full_explanation = "Up-to-date (1st within 6mos)"
                        Else
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                            full_explanation = "Incomplete (dose 2 due)"
                        End If
                    Else
                        If As_of_Date.AddMonths(-2) < dtes.Item(0) Then
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                            full_explanation = "Up-to-date (within 2mos)"
                        ElseIf age < 4 Then
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                            full_explanation = "Up-to-date (younger than 4mos)"
                        Else
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                            full_explanation = "Incomplete (dose 2 due)"
                        End If
                    End If
                Case 0
                    If age < 2 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                        full_explanation = "Up-to-date (younger than 2mos)"
                    Else
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                        full_explanation = "Incomplete (dose 1 due)"
                    End If
            End Select
            Return ret_code

        Catch ex As Exception
            Err_Hndler(ex, False, msgdummyTitle)
        End Try
    End Function

    ''' <summary>
    ''' Scores Hib by age band in months. From 60 months it is Not_Reqd, and under 2 months it is
    ''' Up_To_Date, in both cases without reading doses. The bands from 18 months, from 12 to 17 and
    ''' from 2 to 11 each have their own table keyed on dose count. Det_OR_Imm_Category already
    ''' returns Not_Reqd above 59 months via OR_IsRequiredIn, so the 60-month branch matters only to
    ''' direct callers.
    ''' </summary>
    Public Function OR_Category_Hib(ByVal Imms As NAV4_DBAcc.Immunizations, ByVal imm_cod As Short, ByVal dob As Date,
                                    ByVal grd As Integer, ByVal age As Integer, ByVal As_of_Date As Date, ByRef full_explanation As String) As Integer
        Const msgdummyTitle As String = "State_ImmReqs:OR_Category_Hib"
        Dim ret_code As Integer
        Try
            If OR_IsInsufficient(Imms, imm_cod, dob, As_of_Date, full_explanation) Then
                Return NAV4_DBAcc.ImmVaccine.Category.Insufficient
            End If

            If 60 <= age OrElse age < 2 Then
                If 60 <= age Then
                    ret_code = NAV4_DBAcc.ImmVaccine.Category.Not_Reqd
                    full_explanation = "Not required (older than 59mos)"
                Else
                    ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                    full_explanation = "Up-to-date (younger than 2mos)"
                End If
            Else
                ' Dates are read only for ages 2 to 59 months, after the age checks above have
                ' handled everything else.
                Dim hib_dates As Collection(Of Date) = ImmReqs.Get_Reqs(imm_cod).Get_Dates(Imms, CShort(18), As_of_Date, dob)

                ' From 18 months, four doses are Complete, or three with the 3rd at or after age
                ' 1. Two are Complete when the 2nd came at or after 15 months or the 1st came
                ' after 12 months, and one is Complete when given at or after 15 months. Anything
                ' short of that is Incomplete, with no recency window.
                If 18 <= age Then
                    Select Case hib_dates.Count
                        Case >= 4
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                            full_explanation = "Complete (" & hib_dates.Count.ToString & " doses)"
                        Case 3
                            If FuzzyDateCompare(dob.AddYears(1), hib_dates.Item(2)) < 1 Then
                                ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                                full_explanation = "Complete (3rd after 1)"
                            Else
                                ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                                full_explanation = "Incomplete (dose 4 due)"
                            End If
                        Case 2
                            If FuzzyDateCompare(dob.AddMonths(15), hib_dates.Item(1)) < 1 Then
                                ' Grandfathered -- 2 doses after 15 mos of age, one after 12 mos
                                ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                                full_explanation = "Complete (2nd after 15mos)"
                            ElseIf dob.AddMonths(12) < hib_dates.Item(0) Then
                                ' Grandfathered -- 2 doses after 15 mos of age, one after 12 mos
                                ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                                full_explanation = "Complete (1st after 12mos)"
                            Else
                                ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                                full_explanation = "Incomplete (dose 3 due)"
                            End If
                        Case 1
                            If FuzzyDateCompare(dob.AddMonths(15), hib_dates.Item(0)) < 1 Then
                                ' Grandfathered -- a single dose after 15 mos of age
                                ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                                full_explanation = "Complete (1st after 15mos)"
                            Else
                                ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                                full_explanation = "Incomplete (dose 2 due)"
                            End If
                        Case 0
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                            full_explanation = "Incomplete (dose 1 due)"
                    End Select

                ElseIf 12 <= age Then
                    Select Case hib_dates.Count
                        Case >= 4
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                            full_explanation = "Complete (" & hib_dates.Count.ToString & " doses)"
                        Case 3
                            If FuzzyDateCompare(dob.AddYears(1), hib_dates.Item(2)) < 1 Then
                                ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                                full_explanation = "Complete (3rd after 1)"
                            Else
                                ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                                full_explanation = "Up-to-date (3 doses)"
                            End If
                        Case 2
                            If FuzzyDateCompare(dob.AddMonths(15), hib_dates.Item(1)) < 1 Then
                                ' Grandfathered -- 2 doses after 15 mos of age, one after 12 mos
                                ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                                full_explanation = "Complete (2nd after 15mos)"
                            ElseIf FuzzyDateCompare(dob.AddMonths(12), hib_dates.Item(0)) < 1 Then
                                ' Grandfathered -- 2 doses after 15 mos of age, one after 12 mos
                                ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                                full_explanation = "Complete (1st after 12mos)"
                            Else
                                ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                                full_explanation = "Up-to-date (2 doses)"
                            End If
                        Case 1
                            If FuzzyDateCompare(dob.AddMonths(15), hib_dates.Item(0)) < 1 Then
                                ' Grandfathered -- a single dose after 15 mos of age
                                ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                                full_explanation = "Complete (1st after 15mos)"
                            ElseIf As_of_Date.AddMonths(-2) < hib_dates.Item(0) Then
                                ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                                full_explanation = "Up-to-date (within 2mos)"
                            Else
                                ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                                full_explanation = "Incomplete (dose 2 due)"
                            End If
                        Case 0
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                            full_explanation = "Incomplete (dose 1 due)"
                    End Select

                ElseIf 2 <= age Then

                    ' From 2 to 11 months, two or three doses are always Up_To_Date. A single dose
                    ' must be under 2 months old, or the child under 4 months; no dose is
                    ' Incomplete.
                    Select Case hib_dates.Count
                        Case >= 4
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                            full_explanation = "Complete (" & hib_dates.Count.ToString & " doses)"
                        Case 3
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                            full_explanation = "Up-to-date (3 doses)"
                        Case 2
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                            full_explanation = "Up-to-date (2 doses)"
                        Case 1
                            If As_of_Date.AddMonths(-2) < hib_dates.Item(0) Then
                                ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                                full_explanation = "Up-to-date (within 2mos)"
                            ElseIf age < 4 Then
                                ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                                full_explanation = "Up-to-date (younger than 4mos)"
                            Else
                                ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                                full_explanation = "Incomplete (dose 2 due)"
                            End If
                        Case 0
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                            full_explanation = "Incomplete (dose 1 due)"
                    End Select
                End If
            End If
            Return ret_code

        Catch ex As Exception
            Err_Hndler(ex, False, msgdummyTitle)
        End Try
    End Function

    ''' <summary>
    ''' Scores the measles series; Det_OR_Imm_Category always calls it with 1007. The deciding
    ''' question is whether the 1st dose came at or after the 1st birthday (with the 4-day
    ''' allowance). Grades below 0 get Up_To_Date in several branches where school grades must pass
    ''' the spacing or recency tests. Zero doses are Incomplete here, while children under 15 months
    ''' are answered earlier by OR_IsRequiredIn.
    ''' </summary>
    Public Function OR_Category_Measles(ByVal Imms As NAV4_DBAcc.Immunizations, ByVal imm_cod As Short, ByVal dob As Date,
                    ByVal grd As Integer, ByVal age As Integer,
                  ByVal As_of_Date As Date, ByRef full_explanation As String) As Integer
        Const msgdummyTitle As String = "State_ImmReqs:OR_Category_Measles"
        Dim ret_code As Integer
        Try
            If OR_IsInsufficient(Imms, imm_cod, dob, As_of_Date, full_explanation) Then
                Return NAV4_DBAcc.ImmVaccine.Category.Insufficient
            End If

            Dim dtes As Collection(Of Date) = ImmReqs.Get_Reqs(imm_cod).Get_Dates(Imms, CShort(18), As_of_Date, dob)
            Dim year_after_birth As Date = dob.AddYears(1)
            Dim doseCnt As Integer = dtes.Count

            Select Case doseCnt
                Case >= 3
                    ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                    full_explanation = "Complete (" & doseCnt.ToString & " doses)"

                Case 2
                    If FuzzyDateCompare(year_after_birth, dtes.Item(0)) < 1 Then
                        ' 1st about or after 12mos
                        If dtes.Item(0).AddDays(24) <= dtes.Item(1) Then
                            ' 2nd at least 28 dys after 1st
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                            full_explanation = "Complete (" & doseCnt.ToString & " doses)"
                        ElseIf grd < 0 Then
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                            full_explanation = "Up-to-date (before K)"
                        ElseIf As_of_Date.AddMonths(-2) < dtes.Item(1) Then
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                            full_explanation = "Up-to-date (2nd within 2mos)"
                        Else
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                            full_explanation = "Incomplete (dose 3 due)"
                        End If
                    Else ' 1st before 12mos
                        ' When the 1st dose came too early but the 2nd came at or after the 1st
                        ' birthday, grades below 0 are Up_To_Date. School grades pass only while
                        ' that 2nd dose is under 2 months old. If both doses came early, the child
                        ' passes only under 15 months.
                        If FuzzyDateCompare(year_after_birth, dtes.Item(1)) < 1 Then
                            If grd < 0 Then
                                ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                                full_explanation = "Up-to-date (before K)"
                            Else
                                Dim SecondDashDate As Date = As_of_Date.AddMonths(-2)
                                If SecondDashDate < dtes.Item(1) Then
                                    ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                                    full_explanation = "Up-to-date (2nd within 2mos)"
                                Else
                                    ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                                    full_explanation = "Incomplete (1st before 12mos)"
                                End If
                            End If
                        ElseIf age < 15 Then
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                            full_explanation = "Up-to-date (younger than 15mos)"
                        Else
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                            full_explanation = "Incomplete (dose 3 due)"
                        End If
                    End If

                Case 1
                    ' A single dose at or after age 1 is enough for grades below 0. In school
                    ' grades it passes only while the dose is under 2 months old. A single early
                    ' dose passes only under 15 months.
                    If FuzzyDateCompare(year_after_birth, dtes.Item(0)) < 1 Then ' 1st about or after 12mos
                        If grd < 0 Then
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                            full_explanation = "Up-to-date (1st before K)"
                        ElseIf As_of_Date.AddMonths(-2) < dtes.Item(0) Then
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                            full_explanation = "Up-to-date (1st within 2mos)"
                        Else
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                            full_explanation = "Incomplete (dose 2 due)"
                        End If
                    ElseIf age < 15 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                        full_explanation = "Up-to-date (younger than 15mos)"
                    Else
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                        full_explanation = "Incomplete (before 12mos)"
                    End If
                Case 0
                    ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                    full_explanation = "Incomplete (dose 1 due)"
            End Select
            Return ret_code

        Catch ex As Exception
            Err_Hndler(ex, False, msgdummyTitle)
        End Try
    End Function

    ''' <summary>
    ''' Scores a mumps code (1008 or 1009). Doses before the cut-off are discarded except the most
    ''' recent one. Two or more remaining doses are then Complete, and one is Complete only if it
    ''' falls on or after the cut-off; otherwise the child passes while under 15 months.
    ''' </summary>
    Public Function OR_Category_Mumps(ByVal Imms As NAV4_DBAcc.Immunizations, ByVal imm_cod As Short, ByVal dob As Date,
                    ByVal grd As Integer, ByVal age As Integer,
                  ByVal As_of_Date As Date, ByRef full_explanation As String) As Integer
        Const msgdummyTitle As String = "State_ImmReqs:OR_Category_Mumps"
        Dim ret_code As Integer
        Try
            If OR_IsInsufficient(Imms, imm_cod, dob, As_of_Date, full_explanation) Then
                Return NAV4_DBAcc.ImmVaccine.Category.Insufficient
            End If

            Dim dtes As Collection(Of Date) = ImmReqs.Get_Reqs(imm_cod).Get_Dates(Imms, CShort(18), As_of_Date, dob)
            Dim total_cnt As Integer = dtes.Count
            ' The cut-off is the 1st birthday less 4 days, so the plain comparison further down
            ' already includes the allowance that FuzzyDateCompare gives elsewhere.
            Dim cut_off As Date = dob.AddYears(1)
            cut_off = cut_off.AddDays(-4)

            ' The loop starts at the second-to-last date, so the last date is never removed even
            ' when it is early; going backwards keeps the indexes not yet visited stable. Example,
            ' with dates ascending: doses at 10, 13 and 14 months lose the first and leave two,
            ' which is Complete. Doses at 10 and 11 months keep only the 11-month dose, which is
            ' still before the cut-off.
            If 1 < total_cnt Then
                For i = total_cnt - 2 To 0 Step -1
                    If dtes.Item(i) < cut_off Then
                        dtes.RemoveAt(i)
                    End If
                Next
            End If
            Dim doseCnt As Integer = dtes.Count

            Select Case doseCnt
                Case >= 2
                    ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                    full_explanation = "Complete (" & doseCnt.ToString & " doses)"
                Case 1
                    If cut_off <= dtes.Item(0) Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                        full_explanation = "Complete (1 dose)"
                    ElseIf age < 15 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                        full_explanation = "Up-to-Date (younger than 15mos)"
                    Else
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                        full_explanation = "Incomplete"
                    End If
                Case 0
                    If age < 15 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                        full_explanation = "Up-to-Date (younger than 15mos)"
                    Else
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                        full_explanation = "Incomplete (dose 1 due)"
                    End If
            End Select
            Return ret_code

        Catch ex As Exception
            Err_Hndler(ex, False, msgdummyTitle)
        End Try
    End Function

    ''' <summary>
    ''' Scores the polio series for any of the three polio codes. The 216-month branch returns
    ''' Not_Reqd, but through Det_OR_Imm_Category that age has already been answered Complete by
    ''' OR_IsRequiredIn. Four doses are always Complete, and three are Complete with the 3rd at or
    ''' after the 4th birthday. Fewer doses depend on grade, age in months or how recent the last
    ''' dose is.
    ''' </summary>
    Public Function OR_Category_Polio(ByVal Imms As NAV4_DBAcc.Immunizations, ByVal imm_cod As Short, ByVal dob As Date,
                                      ByVal grd As Integer, ByVal age As Integer, ByVal As_of_Date As Date, ByRef full_explanation As String) As Integer
        Const msgdummyTitle As String = "State_ImmReqs:OR_Category_Polio"
        Dim ret_code As Integer
        Try
            If OR_IsInsufficient(Imms, imm_cod, dob, As_of_Date, full_explanation) Then
                Return NAV4_DBAcc.ImmVaccine.Category.Insufficient
            End If

            If 216 <= age Then
                full_explanation = "Not required (over 18)"
                Return NAV4_DBAcc.ImmVaccine.Category.Not_Reqd
            End If

            Dim dtes As Collection(Of Date) = ImmReqs.Get_Reqs(imm_cod).Get_Dates(Imms, CShort(18), As_of_Date, dob)

            Select Case dtes.Count
                Case >= 4
                    ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                    full_explanation = "Complete (" & dtes.Count.ToString & " doses)"
                Case 3
                    ' Three doses with the last before age 4 pass for grades below 0, or within a
                    ' year of that dose; otherwise a 4th dose is due.
                    If FuzzyDateCompare(dob.AddYears(4), dtes.Item(2)) < 1 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                        full_explanation = "Complete (3rd after 4)"
                    ElseIf grd < 0 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                        full_explanation = "Up-to-date (before K)"
                    ElseIf As_of_Date.AddYears(-1) < dtes.Item(2) Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                        full_explanation = "Up-to-date (3rd within 12mos)"
                    Else
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                        full_explanation = "Incomplete (dose 4 due)"
                    End If
                Case 2
                    ' Two doses pass under 18 months, or while the 2nd is under a year old. One
                    ' dose passes under 4 months or while it is under 2 months old. No dose passes
                    ' only under 2 months.
                    If age < 18 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                        full_explanation = "Up-to-date (younger than 18mos)"
                    ElseIf As_of_Date.AddYears(-1) < dtes.Item(1) Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                        full_explanation = "Up-to-date (2nd within 12mos)"
                    Else
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                        full_explanation = "Incomplete (dose 3 due)"
                    End If
                Case 1
                    If As_of_Date.AddMonths(-2) < dtes.Item(0) Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                        full_explanation = "Up-to-date (1st within 2mos)"
                    ElseIf age < 4 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                        full_explanation = "Up-to-date (younger than 4mos)"
                    Else
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                        full_explanation = "Incomplete (dose 2 due)"
                    End If
                Case 0
                    If age < 2 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                        full_explanation = "Up-to-date (younger than 2mos)"
                    Else
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                        full_explanation = "Incomplete (dose 1 due)"
                    End If
            End Select
            Return ret_code

        Catch ex As Exception
            Err_Hndler(ex, False, msgdummyTitle)
        End Try
    End Function

    ''' <summary>
    ''' Folds per-code categories into one by priority: Perm_Med, then Temp_Ex, Insufficient,
    ''' Incomplete, a non-medical marker, No_Record, Up_To_Date and finally Complete. The named
    ''' branches only test membership, so order and repeats in tcol do not matter to them. Lists
    ''' that match none of those branches go to a last-digit fallback loop, and an empty list ends
    ''' as Not_Reqd.
    ''' </summary>
    Public Function OR_Category_Primary(ByRef tcol As List(Of Integer), ByRef full_explanation As String) As Integer
        ' determine which of the category codes has priority
        '   Since we don't use store codes > 9 to report complete, don't check for them
        Dim caseNum As Integer
        ' nonMedEx is true when any entry equals 2, 12 or 22. These literal values share their
        ' last digit with the value noted for Non_Med below.
        Dim nonMedEx As Boolean = tcol.Contains(2) OrElse tcol.Contains(12) OrElse tcol.Contains(22)

        ' Not_Reqd is the starting value, and it is kept when the fallback loop finds nothing to
        ' replace it, as with an empty list.
        caseNum = NAV4_DBAcc.ImmVaccine.Category.Not_Reqd
        If tcol.Contains(NAV4_DBAcc.ImmVaccine.Category.Perm_Med) Then ' 9
            caseNum = NAV4_DBAcc.ImmVaccine.Category.Perm_Med
        ElseIf tcol.Contains(NAV4_DBAcc.ImmVaccine.Category.Temp_Ex) Then ' 1
            caseNum = NAV4_DBAcc.ImmVaccine.Category.Temp_Ex
        ElseIf tcol.Contains(NAV4_DBAcc.ImmVaccine.Category.Insufficient) Then
            caseNum = NAV4_DBAcc.ImmVaccine.Category.Insufficient
        ElseIf tcol.Contains(NAV4_DBAcc.ImmVaccine.Category.Incomplete) Then
            caseNum = NAV4_DBAcc.ImmVaccine.Category.Incomplete
        ElseIf nonMedEx AndAlso (Not tcol.Contains(NAV4_DBAcc.ImmVaccine.Category.Insufficient)) AndAlso (Not tcol.Contains(NAV4_DBAcc.ImmVaccine.Category.Incomplete)) Then
            caseNum = NAV4_DBAcc.ImmVaccine.Category.Non_Med '2
        ElseIf tcol.Contains(NAV4_DBAcc.ImmVaccine.Category.No_Record) AndAlso (Not nonMedEx) AndAlso (Not tcol.Contains(NAV4_DBAcc.ImmVaccine.Category.Insufficient)) AndAlso (Not tcol.Contains(NAV4_DBAcc.ImmVaccine.Category.Incomplete)) AndAlso (Not tcol.Contains(NAV4_DBAcc.ImmVaccine.Category.Up_To_Date)) AndAlso (Not tcol.Contains(NAV4_DBAcc.ImmVaccine.Category.Complete)) Then
            caseNum = NAV4_DBAcc.ImmVaccine.Category.No_Record
        ElseIf tcol.Contains(NAV4_DBAcc.ImmVaccine.Category.Up_To_Date) AndAlso (Not nonMedEx) AndAlso (Not tcol.Contains(NAV4_DBAcc.ImmVaccine.Category.Insufficient)) AndAlso (Not tcol.Contains(NAV4_DBAcc.ImmVaccine.Category.Incomplete)) AndAlso (Not tcol.Contains(NAV4_DBAcc.ImmVaccine.Category.No_Record)) Then
            caseNum = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
        ElseIf tcol.Contains(NAV4_DBAcc.ImmVaccine.Category.Complete) AndAlso (Not nonMedEx) AndAlso (Not tcol.Contains(NAV4_DBAcc.ImmVaccine.Category.Insufficient)) AndAlso (Not tcol.Contains(NAV4_DBAcc.ImmVaccine.Category.Incomplete)) AndAlso (Not tcol.Contains(NAV4_DBAcc.ImmVaccine.Category.No_Record)) Then
            caseNum = NAV4_DBAcc.ImmVaccine.Category.Complete
        Else
            ' Fallback: each entry is reduced to its last digit. A 0 is skipped, and a 1 or 9 is
            ' taken at once and ends the loop. Any other digit replaces caseNum when it is
            ' smaller, stopping early on 1. When the digit equals No_Record while caseNum is 5 or
            ' 6, the result becomes Incomplete instead.
            For Each catg As Integer In tcol
                Dim catg0 As Integer = catg Mod 10
                Select Case catg0
                    Case 0 ' no record
                        Exit Select
                    Case 1, 9 ' exempt
                        caseNum = catg0
                        Exit For
                    Case Else
                        If caseNum > catg0 Then
                            caseNum = catg0
                            If caseNum = 1 Then Exit For
                        ElseIf catg0 = NAV4_DBAcc.ImmVaccine.Category.No_Record And caseNum > 4 And caseNum < 7 Then
                            caseNum = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                        End If
                End Select
            Next
        End If

        ' Categories not listed here, such as Not_Calculated, leave full_explanation holding
        ' whatever text was last stored in it.
        Select Case caseNum
            Case NAV4_DBAcc.ImmVaccine.Category.Temp_Ex
                full_explanation = "Temp Med Ex"
            Case NAV4_DBAcc.ImmVaccine.Category.Non_Med
                full_explanation = "Non Med Ex"
            Case NAV4_DBAcc.ImmVaccine.Category.Insufficient
                full_explanation = "Insufficient"
            Case NAV4_DBAcc.ImmVaccine.Category.Incomplete
                full_explanation = "Incomplete"
            Case NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                full_explanation = "Up-to-date"
            Case NAV4_DBAcc.ImmVaccine.Category.Complete
                full_explanation = "Complete"
            Case NAV4_DBAcc.ImmVaccine.Category.No_Record
                full_explanation = "No record"
            Case NAV4_DBAcc.ImmVaccine.Category.Not_Reqd
                full_explanation = "Not required"
            Case NAV4_DBAcc.ImmVaccine.Category.Perm_Med
                full_explanation = "Perm Med Ex"
        End Select

        Return caseNum
    End Function

    ''' <summary>
    ''' Scores varicella. Doses before license_date are dropped first; if that removes every dose,
    ''' the record is Insufficient. A list that was empty from the start falls through to the normal
    ''' rules instead. With exactly two doses where the first came before the 1st birthday (4-day
    ''' allowance), that first dose is discarded, and the remaining dose is judged by the one-dose
    ''' rules.
    ''' </summary>
    Public Function OR_Category_Varicella(ByVal Imms As NAV4_DBAcc.Immunizations, ByVal imm_cod As Short, ByVal dob As Date, ByVal grd As Integer,
                                          ByVal age As Integer, ByVal As_of_Date As Date, ByRef full_explanation As String) As Integer
        Const msgdummyTitle As String = "State_ImmReqs:OR_Category_Varicella"
        Dim ret_code As Integer
        Dim records_removed As Boolean
        Const license_date As Date = #3/1/1995#

        Try
            If OR_IsInsufficient(Imms, imm_cod, dob, As_of_Date, full_explanation) Then
                Return NAV4_DBAcc.ImmVaccine.Category.Insufficient
            End If

            Dim dtes As Collection(Of Date) = ImmReqs.Get_Reqs(imm_cod).Get_Dates(Imms, CShort(18), As_of_Date, dob)

            ' Removal runs backwards so that deleting a date does not skip the next one.
            ' records_removed notes whether any date was dropped.
            For i = dtes.Count - 1 To 0 Step -1
                If dtes.Item(i) < license_date Then
                    dtes.RemoveAt(i)
                    records_removed = True
                End If
            Next

            If dtes.Count = 0 Then
                If records_removed Then
                    full_explanation = "Insufficient (before license date)"
                    Return NAV4_DBAcc.ImmVaccine.Category.Insufficient
                Else ' no records before license date but there were none so not that
                    ' Do NOTHING ... let the normal code handle it
                End If
            End If
            Dim after1st_bday As Date = dob.AddYears(1)
            ' Example: doses at 11 and 14 months become a single 14-month dose. Case 1 then scores
            ' it Complete because it falls between the 1st and 13th birthdays.
            If dtes.Count = 2 AndAlso dtes.Item(0) < after1st_bday.AddDays(-4) Then dtes.RemoveAt(0)

            Select Case dtes.Count

                Case Is >= 3
                    ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                    full_explanation = "Complete (3 doses)"

                Case 2
                    ' A series begun at or after the 13th birthday (4-day allowance) needs two
                    ' doses at least 24 days apart, or a 2nd dose under 2 months old. A younger
                    ' start is Complete once the 2nd dose is at or after the 1st birthday;
                    ' otherwise it passes only under 18 months.
                    If FuzzyDateCompare(dob.AddYears(13), dtes.Item(0)) < 1 Then
                        If dtes.Item(0).AddDays(24) <= dtes.Item(1) Then
                            ' 2nd at least 28 dys after 1st
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                            full_explanation = "Complete"
                        ElseIf As_of_Date.AddMonths(-2) < dtes.Item(1) Then
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                            full_explanation = "Up-to-date (2nd within 2mos)"
                        Else
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                            full_explanation = "Incomplete (dose 3 due)"
                        End If
                    ElseIf FuzzyDateCompare(after1st_bday, dtes.Item(1)) < 1 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                        full_explanation = "Complete (2 doses)"
                    ElseIf age < 18 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                        full_explanation = "Up-to-date (younger than 18mos)"
                    Else
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                        full_explanation = "Incomplete (dose 3 due)"
                    End If

                Case 1
                    ' One dose given at 13 or older keeps the record Up_To_Date for only 2 months.
                    ' One dose between the 1st and 13th birthdays is Complete.
                    If FuzzyDateCompare(dob.AddYears(13), dtes.Item(0)) < 1 Then
                        If As_of_Date.AddMonths(-2) < dtes.Item(0) Then
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                            full_explanation = "Up-to-date (1st within 2mos)"
                        Else
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                            full_explanation = "Incomplete (dose 2 due)"
                        End If
                    ElseIf FuzzyDateCompare(after1st_bday, dtes.Item(0)) < 1 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                        full_explanation = "Complete (1 dose)"
                    ElseIf age < 18 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                        full_explanation = "Up-to-date (younger than 18mos)"
                    Else
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                        full_explanation = "Incomplete (before 12mos)"
                    End If

                Case 0
                    If age < 18 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                        full_explanation = "Up-to-Date (younger than 18mos)"
                    Else
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Incomplete
                        full_explanation = "Incomplete (dose 1 due)"
                    End If
            End Select
            Return ret_code

        Catch ex As Exception
            Err_Hndler(ex, False, msgdummyTitle)
        End Try
    End Function

    ''' <summary>
    ''' Decides from code, age in months, grade and As_of_Date alone whether a vaccine's dose record
    ''' needs examining. Not_Calculated means the doses should be scored next. Any other value is a
    ''' final answer and comes with an explanation.
    ''' </summary>
    Public Function OR_IsRequiredIn(ByVal imm_cod As Short, ByVal age As Integer, ByVal grd As Integer,
                                    ByVal As_of_Date As Date, ByRef full_explanation As String) As Integer
        ' Determine If vaccine is required now, later, not at all, regardless of vaccination record

        Const msgdummyTitle As String = "State_ImmReqs:OR_IsRequiredIn"
        Dim ret_code As Integer = NAV4_DBAcc.ImmVaccine.Category.Not_Calculated

        Try
            Select Case imm_cod
                Case 1001 ' dtap
                    ret_code = NAV4_DBAcc.ImmVaccine.Category.Not_Calculated ' Always needed
                Case 1019 ' tdap
                    ' Tdap not required for grade 6 or below
                    If grd > 6 Then
                        If As_of_Date < #8/1/2013# AndAlso grd > 11 Then
                            full_explanation = "Not required"
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Not_Reqd
                        Else
                            ' grd 7 yr olds will be calculated to determine vacc not needed
                            ret_code = NAV4_DBAcc.ImmVaccine.Category.Not_Calculated
                        End If
                    Else
                        full_explanation = "Not required"
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Not_Reqd
                    End If

                Case 1002, 1013, 1014
                    ' Polio at 216 months or more is reported Complete outright, so
                    ' OR_Category_Polio's own Not_Reqd branch for that age is not reached through
                    ' Det_OR_Imm_Category.
                    If 216 <= age Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Complete
                        full_explanation = "Complete (over 18)"
                    Else
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Not_Calculated
                    End If

                Case 1003 ' Hib
                    ' Hib is scored up to 59 months; from 60 it is Not_Reqd.
                    If age <= 59 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Not_Calculated
                    Else
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Not_Reqd
                        full_explanation = "Not required"
                    End If
                Case 1011
                    ' Hep A is scored only for grades below 13.
                    If grd < 13 Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Not_Calculated
                    Else
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Not_Reqd
                        full_explanation = "Not required"
                    End If


                Case 1005 ' hepB
                    ret_code = NAV4_DBAcc.ImmVaccine.Category.Not_Calculated ' Always needed

                Case 1006, 1007, 1008, 1009 ' Measles, Rubella, Mumps
                    ' Measles and mumps codes are Up_To_Date below 15 months without any look at
                    ' the doses.
                    If 15 <= age Then
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Not_Calculated
                    Else
                        ret_code = NAV4_DBAcc.ImmVaccine.Category.Up_To_Date
                        full_explanation = "Up to date"
                    End If

                Case 1010 ' varicella
                    ret_code = NAV4_DBAcc.ImmVaccine.Category.Not_Calculated ' Always needed

                    ' INDEPENDENT OF VACCINATION RECORDS
                Case Else
                    ' Any code outside the known set, including 1012, is Not_Reqd.
                    ret_code = NAV4_DBAcc.ImmVaccine.Category.Not_Reqd
                    full_explanation = "Not required"
            End Select

            Return ret_code

        Catch ex As Exception
            Err_Hndler(ex, False, msgdummyTitle)
        End Try
    End Function

    ''' <summary>
    ''' Returns True, with a reason in full_explanation, when the dose list for imm_cod and its
    ''' related codes fails a check. The checks cover a missing dob, an Unsigned exemption, a dose
    ''' before birth or in the future, numbering that does not start at 1, duplicate dates, dose
    ''' numbers out of sequence by date, or three doses in one calendar month. full_explanation is
    ''' cleared first, so a per-vaccine caller's explanation starts out empty.
    ''' </summary>
    Public Function OR_IsInsufficient(ByVal Imms As NAV4_DBAcc.Immunizations, ByVal imm_cod As Short, ByVal dob As Date, ByVal As_of_Date As Date, ByRef full_explanation As String) As Boolean
        ' sets full_Explanation if the immunization record is insufficient
        Const msgdummyTitle As String = "State_ImmReqs:OR_IsInsufficient"

        Try
            full_explanation = ""
            ' A dob before the literal is treated as no birth date at all.
            If dob < #1/1/1970# Then
                full_explanation = "Insufficient (no D-O-B)"
                Return True
            End If

            Dim exempt As String
            Dim dates As New List(Of Date)
            Dim doses As New List(Of Short)
            Dim last_d As Integer
            Dim tcnt As Integer = 0
            Dim this_one As Boolean
            Dim last_date As Date = #1/1/1970#
            Dim good_flag As Boolean = True
            Dim j As Integer

            For i = 0 To Imms.Count - 1

                With Imms.Item(i)
                    ' Related codes are pulled in with the target. 1001, 1012 and 1019 form one
                    ' group, and the three polio codes form another. The combined 1006 is included
                    ' for each of 1007, 1008 and 1009. Every other code, and 1006 itself, matches
                    ' only its own code.
                    this_one = (.Immuniz_Code = imm_cod)
                    If Not this_one Then
                        Select Case imm_cod
                            Case 1001
                                this_one = (.Immuniz_Code = 1012) OrElse (.Immuniz_Code = 1019)
                            Case 1012
                                this_one = (.Immuniz_Code = 1001) OrElse (.Immuniz_Code = 1019)
                            Case 1002
                                this_one = (.Immuniz_Code = 1013) OrElse (.Immuniz_Code = 1014)
                            Case 1013
                                this_one = (.Immuniz_Code = 1002) OrElse (.Immuniz_Code = 1014)
                            Case 1014
                                this_one = (.Immuniz_Code = 1002) OrElse (.Immuniz_Code = 1013)
                            Case 1007
                                this_one = (.Immuniz_Code = 1006)
                            Case 1008
                                this_one = (.Immuniz_Code = 1006)
                            Case 1009
                                this_one = (.Immuniz_Code = 1006)
                        End Select
                    End If

                    If this_one Then ' selected types
                        exempt = NAV4_DBAcc.ImmVaccine.Get_Exemption(Imms, .Immuniz_Code, As_of_Date)
                        ' The ignoreCase argument matches Unsigned in any letter case. One such
                        ' record on any code of the group rejects the whole set.
                        If String.Compare(exempt, "Unsigned", True) = 0 Then
                            full_explanation = "Insufficient (Unsigned record)"
                            Return True
                        End If

                        ' Only records with a date after the early literal and a positive dose
                        ' number count as doses, so Fill_Reqs placeholders with Treatment_No 0 are
                        ' skipped. And does not short-circuit, so both sides are evaluated.
                        If .Immunized_On > #1/1/1950# And .Treatment_No > 0 Then
                            If dob > .Immunized_On Then  ' record dose before birth!!!
                                full_explanation = "Insufficient (dose before birth)"
                                Return True
                            End If

                            If .Immunized_On > As_of_Date Then  ' future immunization date
                                full_explanation = "Insufficient (future date)"
                                Return True
                            End If

                            ' The first counted record, in list order, must be dose 1. A list
                            ' whose first counted record is dose 2 is rejected at once.
                            If tcnt = 0 AndAlso .Treatment_No > 1 Then  ' should start with dose 1
                                full_explanation = "Insufficient (1st dose missing)"
                                Return True
                            End If

                            ' Dose numbers from the target code are stored positive and those from
                            ' related codes negative. This lets the sequence checks tell them
                            ' apart while keeping each number paired with its date by index.
                            If .Immuniz_Code = imm_cod Then 'same imm_cod type as being determined
                                doses.Add(.Treatment_No)
                            Else ' include just to see if record complete
                                doses.Add(-.Treatment_No)
                            End If
                            dates.Add(.Immunized_On)

                            tcnt += 1

                            ' good_flag stays True only while each counted record's Treatment_No
                            ' equals its position among the counted records and comes at least 28
                            ' days after the previous one, both in list order. Example: doses 1,
                            ' 2, 3 listed in order a month apart keep it True. Listing them as 1,
                            ' 3, 2, or placing two doses 20 days apart, clears it.
                            If good_flag AndAlso tcnt = .Treatment_No Then
                                last_date = last_date.AddDays(28)
                                If last_date > .Immunized_On Then good_flag = False
                                last_date = .Immunized_On
                            Else
                                good_flag = False
                            End If
                        End If
                    End If
                End With
            Next

            ' A record already in numbered, well-spaced order, or one with no counted doses, is
            ' accepted without the slower checks below.
            If good_flag OrElse dates.Count = 0 Then Return False

            ' Only the listed codes go on to the date-order checks; 1010, 1006 and any other code
            ' are accepted at this point.
            Select Case imm_cod
                Case 1001, 1012, 1019,
                     1003, 1011,
                     1005, 1007,
                     1008, 1009,
                     1002, 1013, 1014
                    ' must be in order - only these timewise must be in order and >= 1
                Case Else
                    'Skip test for varicella
                    Return False
            End Select

            ' apply sorting. multiple doses on same dates will follow order in DB
            Dim tDates As New List(Of Date)
            ' Builds tDates and tDoses as a date-sorted copy by insertion, where each date goes
            ' before the first strictly later date already present. Because a repeated date is
            ' rejected before insertion, the order is well defined. Example: dates listed as
            ' March, January, February end up as January, February, March, with their dose numbers
            ' moved alongside.
            Dim tDoses As New List(Of Short)

            For j0 = 0 To dates.Count - 1
                Dim tdte As Date = dates.Item(j0)

                ' Two counted doses on the same day, even across related codes, make the record
                ' Insufficient.
                If tDates.Contains(tdte) Then   ' already an entry for this date.
                    full_explanation = "Insufficient (duplicate date)"
                    Return True
                End If

                Dim c0 As Integer = tDates.Count - 1

                ' j is declared at method level, so its value survives the loop. It ends at
                ' tDates.Count when no later date exists, which selects the append branch.
                For j = 0 To c0
                    If tdte < tDates.Item(j) Then Exit For
                Next
                If j >= tDates.Count Then ' add to end of list
                    tDoses.Add(doses.Item(j0))
                    tDates.Add(tdte)
                Else ' insert in the list
                    tDoses.Insert(j, doses.Item(j0))
                    tDates.Insert(j, tdte)
                End If
            Next

            ' When the target is 1007 and both 1006 and 1007 have records, each code's doses are
            ' checked separately in date order. The first must be dose 1, and each later one may
            ' rise by at most one. Here the negative entries are the 1006 records, so itp 1006
            ' picks those and itp 1007 picks the positive ones; a code with fewer than two records
            ' is skipped.
            If 0 < Imms.Count(1007) AndAlso 0 < Imms.Count(1006) AndAlso imm_cod = 1007 Then
                ' check the 1006 doses and the 1007 doses each on their own
                For itp As Integer = 1006 To 1007
                    last_d = 0
                    If 1 < Imms.Count(CShort(itp)) Then
                        For j = 0 To tDates.Count - 1
                            If (itp = 1006 AndAlso tDoses.Item(j) < 0) OrElse (itp = 1007 AndAlso tDoses.Item(j) > 0) Then
                                last_d += 1
                                If last_d = 1 Then
                                    If Math.Abs(tDoses.Item(j)) > 1 Then
                                        full_explanation = "Insufficient (dates not sequential)"
                                        Return True
                                    End If
                                    ' tcnt is reused from the first loop as the last dose number
                                    ' seen for the code being checked.
                                    tcnt = 1
                                Else
                                    If Math.Abs(tDoses.Item(j)) > tcnt + 1 Then
                                        full_explanation = "Insufficient (dates not sequential)"
                                        Return True
                                    End If
                                    tcnt = Math.Abs(tDoses.Item(j))
                                End If
                            End If
                        Next
                    End If
                Next
            Else
                ' Checks the merged, date-sorted doses. Related-code entries only advance the
                ' running count, while each target-code dose must be no lower than the count and
                ' at most one above it. Example: target doses 1, 2, 3 by date pass. A target dose
                ' 1 followed by 3 is out of order. A target dose 2 after three related doses
                ' (count 3) is not sequential.
                For j = 0 To tDates.Count - 1
                    If j = 0 Then
                        If tDoses.Item(j) < 0 Then
                            tcnt = 1
                        ElseIf 1 < tDoses.Item(j) Then
                            full_explanation = "Insufficient (out of order)"
                            Return True
                        Else
                            tcnt = 1
                        End If
                    Else
                        If tDoses.Item(j) < 0 Then
                            tcnt += 1
                        ElseIf tDoses.Item(j) < tcnt Then
                            full_explanation = "Insufficient (dates not sequential)"
                            Return True
                        ElseIf tDoses.Item(j) > tcnt + 1 Then
                            full_explanation = "Insufficient (out of order)"
                            Return True
                        Else
                            tcnt = tDoses.Item(j)
                        End If
                    End If
                Next
            End If

            ' For 1007 the sequence checks are the last test, and the same-month check below does
            ' not apply.
            If imm_cod = 1007 Then ' measles
                ' only need first two
                ' MOVED to OK if first 2 shots were given as well, since we're using them
                Return False
            End If

            ' Each date becomes a year-month key, 100 × year + month, so year Y and month 3 give
            ' 100·Y + 3. The walk over the sorted dates keeps the two previous keys. Three
            ' consecutive doses sharing one key make the record Insufficient, while only two in a
            ' month pass.
            If tDates.Count > 2 Then
                Dim tmonth As Integer = 100 * tDates.Item(1).Year + tDates.Item(1).Month
                Dim last_imm As Integer = 100 * tDates.Item(0).Year + tDates.Item(0).Month
                Dim this_imm As Integer

                For i = 2 To tDates.Count - 1
                    this_imm = 100 * tDates.Item(i).Year + tDates.Item(i).Month
                    If tmonth = last_imm AndAlso tmonth = this_imm Then
                        full_explanation = "Insufficient (3 doses in month)"
                        Return True
                    End If
                    last_imm = tmonth
                    tmonth = this_imm
                Next
            End If

        Catch ex As Exception
            Err_Hndler(ex, False, msgdummyTitle)
        End Try

        ' When every check passes, or after a caught exception, the record counts as sufficient.
        Return False
    End Function
End Module
